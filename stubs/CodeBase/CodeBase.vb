' Stand-in for CodeBase (c4dll.dll, a native xBase engine): only the calls PictureDBLibrary makes.
' It keeps the table itself, without Mono.Data.Sqlite: an xBase .dbf file (FoxPro layout) with the
' memo fields in a .fpt file beside it. Tag definitions go in <name>.tags (one "name;field;unique"
' a line); each tag's index is built in memory when the table opens. A tag expression is one field
' name; unique tags are kept like the others. Record locks are byte-range locks on the .dbf, taken
' past its end at 1,000,000,000 + record number.

Public Structure FIELD4INFO
    Public fName As String
    Public ftype As String
    Public flength As Integer
    Public fdecimals As Integer
End Structure

Public Structure TAG4INFO
    Public name As String
    Public expression As String
    Public unique As Integer
End Structure

Public Module CodeBase4

    Private Const r4success As Short = 0, r4after As Short = 2, r4eof As Short = 3, r4locked As Short = 50
    Private Const LockBase As Long = 1000000000, MemoBlock As Integer = 64
    Private ReadOnly Enc As Encoding = Encoding.GetEncoding("iso-8859-1")
    Private ReadOnly Objects As New List(Of Object) ' handle n is Objects(n - 1)

    Private Class Code4
        ''' <summary>
        ''' Safety starts at 0 in this stub, so d4create overwrites an existing table unless
        ''' code4safety is called first; CodeBase's safety flag defaults to true, which makes
        ''' d4create refuse to overwrite an existing file.
        ''' </summary>
        Public AccessMode, Safety As Short
        Public LockAttempts As Short = -1 ' WAIT4EVER
    End Class

    Private Class Field4
        Public Data As Data4, Name, Type As String, Offset, Length As Integer
    End Class

    Private Structure Entry
        Public Key As String, RecNo As Integer
    End Structure

    Private Class Tag4
        Public Field As Field4, Name As String
        Public Entries As New List(Of Entry) ' in key order, then record order
    End Class

    Private Class Data4
        Public C4 As Code4, Dbf, Fpt As FileStream
        Public Fields As New List(Of Field4), FieldHandles As New List(Of Integer)
        Public Tags As New List(Of Tag4), TagHandles As New List(Of Integer), SelTag As Tag4
        Public HeaderLen, RecLen, RecCount, CurRec, MemoSize As Integer
        Public Buf() As Byte
        Public Changed, Appending As Boolean
        Public Locks As New List(Of Integer)
        Public Memos As New Dictionary(Of Field4, Byte()) ' memo values assigned, stored with the record
    End Class

    Private Function NewHandle(o As Object) As Integer
        Objects.Add(o)
        Return Objects.Count
    End Function

    Private Function Cb(c4 As Integer) As Code4
        Return DirectCast(Objects(c4 - 1), Code4)
    End Function

    Private Function Dat(d4 As Integer) As Data4
        Return DirectCast(Objects(d4 - 1), Data4)
    End Function

    Private Function Fld(f4 As Integer) As Field4
        Return DirectCast(Objects(f4 - 1), Field4)
    End Function

    Public Function code4init() As Integer
        Return NewHandle(New Code4)
    End Function

    ' The three settings return their previous value.
    Public Function code4accessMode(c4 As Integer, mode As Short) As Short
        code4accessMode = Cb(c4).AccessMode
        Cb(c4).AccessMode = mode
    End Function

    Public Function code4safety(c4 As Integer, safety As Short) As Short
        code4safety = Cb(c4).Safety
        Cb(c4).Safety = safety
    End Function

    Public Function code4lockAttempts(c4 As Integer, attempts As Short) As Short
        code4lockAttempts = Cb(c4).LockAttempts
        Cb(c4).LockAttempts = attempts
    End Function

    ' Both arrays end at their first blank element. Returns the new table opened, or 0.
    Public Function d4create(c4 As Integer, name As String, fieldInfo() As FIELD4INFO, tagInfo() As TAG4INFO) As Integer
        If Cb(c4).Safety <> 0 AndAlso File.Exists(name & ".dbf") Then Return 0
        Dim n = 0, recLen = 1, hasMemo = False
        While n <= UBound(fieldInfo) AndAlso Not String.IsNullOrEmpty(fieldInfo(n).fName)
            recLen += fieldInfo(n).flength
            hasMemo = hasMemo Or UCase(fieldInfo(n).ftype) = "M"
            n += 1
        End While
        Dim hdr(32 + 32 * n) As Byte
        hdr(0) = If(hasMemo, &HF5, 3)
        hdr(1) = Date.Today.Year - 1900 : hdr(2) = Date.Today.Month : hdr(3) = Date.Today.Day
        BitConverter.GetBytes(CShort(hdr.Length)).CopyTo(hdr, 8)
        BitConverter.GetBytes(CShort(recLen)).CopyTo(hdr, 10)
        Dim off = 1
        For i = 0 To n - 1
            Dim p = 32 + 32 * i
            Enc.GetBytes(Left(UCase(fieldInfo(i).fName), 10)).CopyTo(hdr, p)
            hdr(p + 11) = AscW(UCase(fieldInfo(i).ftype))
            BitConverter.GetBytes(off).CopyTo(hdr, p + 12)
            hdr(p + 16) = fieldInfo(i).flength : hdr(p + 17) = fieldInfo(i).fdecimals
            off += fieldInfo(i).flength
        Next
        hdr(hdr.Length - 1) = &HD
        Using fs As New FileStream(name & ".dbf", FileMode.Create)
            fs.Write(hdr, 0, hdr.Length)
            fs.WriteByte(&H1A)
        End Using
        If hasMemo Then
            Dim mh(511) As Byte
            ToBE(512 \ MemoBlock).CopyTo(mh, 0)
            mh(7) = MemoBlock
            File.WriteAllBytes(name & ".fpt", mh)
        End If
        Dim tags As New StringBuilder
        For i = 0 To UBound(tagInfo)
            If String.IsNullOrEmpty(tagInfo(i).name) Then Exit For
            tags.AppendLine(tagInfo(i).name & ";" & tagInfo(i).expression & ";" & tagInfo(i).unique)
        Next
        File.WriteAllText(name & ".tags", tags.ToString())
        Return d4open(c4, name)
    End Function

    ' name has no extension. The access mode set by code4accessMode becomes the file's sharing.
    Public Function d4open(c4 As Integer, name As String) As Integer
        Dim d As New Data4 With {.C4 = Cb(c4)}
        Dim share = If(d.C4.AccessMode = 1, FileShare.None, If(d.C4.AccessMode = 2, FileShare.Read, FileShare.ReadWrite))
        Try
            d.Dbf = New FileStream(name & ".dbf", FileMode.Open, FileAccess.ReadWrite, share)
        Catch
            Return 0
        End Try
        Dim hdr(31) As Byte
        d.Dbf.Read(hdr, 0, 32)
        d.RecCount = BitConverter.ToInt32(hdr, 4)
        d.HeaderLen = BitConverter.ToInt16(hdr, 8)
        d.RecLen = BitConverter.ToInt16(hdr, 10)
        Dim fd(d.HeaderLen - 33) As Byte, off = 1
        d.Dbf.Read(fd, 0, fd.Length)
        For p = 0 To fd.Length - 32 Step 32
            If fd(p) = &HD Then Exit For
            Dim x As New Field4 With {.Data = d, .Name = Enc.GetString(fd, p, 11).TrimEnd(ChrW(0)), .Type = ChrW(fd(p + 11)), .Offset = off, .Length = fd(p + 16)}
            off += x.Length
            d.Fields.Add(x)
            d.FieldHandles.Add(NewHandle(x))
        Next
        If d.Fields.Exists(Function(x) x.Type = "M") Then
            d.Fpt = New FileStream(name & ".fpt", FileMode.Open, FileAccess.ReadWrite, share)
            d.Fpt.Read(hdr, 0, 8)
            d.MemoSize = hdr(6) * 256 + hdr(7)
        End If
        If File.Exists(name & ".tags") Then
            For Each line In File.ReadAllLines(name & ".tags")
                Dim parts = line.Split(";"c)
                Dim t As New Tag4 With {.Name = parts(0), .Field = d.Fields.Find(Function(x) x.Name.Equals(parts(1), StringComparison.OrdinalIgnoreCase))}
                d.Tags.Add(t)
                d.TagHandles.Add(NewHandle(t))
            Next
        End If
        d.Buf = Blank(d)
        For r = 1 To d.RecCount
            ReadRecord(d, r)
            For Each t In d.Tags : t.Entries.Add(New Entry With {.Key = KeyOf(t, d.Buf), .RecNo = r}) : Next
        Next
        For Each t In d.Tags : t.Entries.Sort(AddressOf Compare) : Next
        d.Buf = Blank(d)
        Return NewHandle(d)
    End Function

    ' Writes a changed record and releases the locks first.
    Public Function d4close(d4 As Integer) As Short
        Dim d = Dat(d4)
        d4unlock(d4)
        d.Dbf.Close()
        If d.Fpt IsNot Nothing Then d.Fpt.Close()
        Objects(d4 - 1) = Nothing
        Return r4success
    End Function

    Public Function d4tag(d4 As Integer, name As String) As Integer
        Dim d = Dat(d4)
        Dim i = d.Tags.FindIndex(Function(t) t.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
        Return If(i < 0, 0, d.TagHandles(i))
    End Function

    ' Tag 0 selects none; seeks then use the first tag.
    Public Sub d4tagSelect(d4 As Integer, tag As Integer)
        Dat(d4).SelTag = If(tag = 0, Nothing, DirectCast(Objects(tag - 1), Tag4))
    End Sub

    ' 0 when the first key in index order starts with key; r4after on the next key, r4eof past the end.
    Public Function d4seek(d4 As Integer, key As String) As Short
        Dim d = Dat(d4), t = If(d.SelTag, d.Tags(0))
        Flush(d)
        Return SeekAt(d, t, key, LowerBound(t, key, 0))
    End Function

    ' 0 when the record after the current one in index order has the same key.
    Public Function d4seekNext(d4 As Integer, key As String) As Short
        Dim d = Dat(d4), t = If(d.SelTag, d.Tags(0))
        Flush(d)
        If d.CurRec >= 1 AndAlso d.CurRec <= d.RecCount AndAlso KeyOf(t, d.Buf).StartsWith(key, StringComparison.Ordinal) Then
            Return SeekAt(d, t, key, LowerBound(t, KeyOf(t, d.Buf), d.CurRec) + 1)
        End If
        Return SeekAt(d, t, key, LowerBound(t, key, 0))
    End Function

    Public Function d4recCount(d4 As Integer) As Integer
        Return Dat(d4).RecCount
    End Function

    Public Function d4recNo(d4 As Integer) As Integer
        Return Dat(d4).CurRec
    End Function

    ' Tries code4lockAttempts times (-1: until it succeeds), a tenth of a second apart.
    Public Function d4lock(d4 As Integer, recNo As Integer) As Short
        Dim d = Dat(d4), tries = 0
        If d.Locks.Contains(recNo) Then Return r4success
        Do
            Try
                d.Dbf.Lock(LockBase + recNo, 1)
                d.Locks.Add(recNo)
                Return r4success
            Catch ex As IOException
                tries += 1
                If d.C4.LockAttempts <> -1 AndAlso tries >= d.C4.LockAttempts Then Return r4locked
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Function

    Public Function d4unlock(d4 As Integer) As Short
        Dim d = Dat(d4)
        Flush(d)
        For Each r In d.Locks : d.Dbf.Unlock(LockBase + r, 1) : Next
        d.Locks.Clear()
        Return r4success
    End Function

    ' The record buffer keeps its contents for the new record; memo fields too unless useMemoEntries is 0.
    Public Function d4appendStart(d4 As Integer, useMemoEntries As Short) As Short
        Dim d = Dat(d4)
        Flush(d)
        d.Appending = True
        If useMemoEntries = 0 Then
            d.Memos.Clear()
            For Each x In d.Fields
                If x.Type = "M" Then Enc.GetBytes(Space(x.Length)).CopyTo(d.Buf, x.Offset)
            Next
        End If
        Return r4success
    End Function

    Public Sub d4blank(d4 As Integer)
        Dim d = Dat(d4)
        d.Buf = Blank(d)
        d.Memos.Clear()
        d.Changed = True
    End Sub

    Public Function d4append(d4 As Integer) As Short
        Dim d = Dat(d4)
        WriteRecord(d, d.RecCount + 1)
        d.CurRec = d.RecCount
        d.Appending = False
        Return r4success
    End Function

    Public Function d4field(d4 As Integer, name As String) As Integer
        Dim d = Dat(d4)
        Dim i = d.Fields.FindIndex(Function(x) x.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
        Return If(i < 0, 0, d.FieldHandles(i))
    End Function

    ' Blank-padded to the field's width.
    Public Function f4str(f4 As Integer) As String
        Dim x = Fld(f4)
        Return Enc.GetString(x.Data.Buf, x.Offset, x.Length)
    End Function

    Public Function f4long(f4 As Integer) As Integer
        Return CInt(Val(f4str(f4)))
    End Function

    Public Function f4int(f4 As Integer) As Integer
        Return CInt(Val(f4str(f4)))
    End Function

    Public Function f4memoStr(f4 As Integer) As String
        Dim b = f4memoBinary(f4)
        Return If(b Is Nothing, "", Enc.GetString(b))
    End Function

    ' Nothing when the record has no memo entry.
    Public Function f4memoBinary(f4 As Integer) As Byte()
        Dim x = Fld(f4), d = x.Data
        If d.Memos.ContainsKey(x) Then Return d.Memos(x)
        Dim blk = CInt(Val(Enc.GetString(d.Buf, x.Offset, x.Length)))
        If blk = 0 Then Return Nothing
        Dim h(7) As Byte
        d.Fpt.Seek(CLng(blk) * d.MemoSize, SeekOrigin.Begin)
        d.Fpt.Read(h, 0, 8)
        Dim b(FromBE(h, 4) - 1) As Byte
        d.Fpt.Read(b, 0, b.Length)
        Return b
    End Function

    ' Numeric fields are right-justified, others padded on the right; too long a value is cut.
    Public Sub f4assign(f4 As Integer, value As String)
        Dim x = Fld(f4), s = If(value, "")
        s = If(x.Type = "N", s.PadLeft(x.Length), s.PadRight(x.Length))
        Enc.GetBytes(Left(s, x.Length)).CopyTo(x.Data.Buf, x.Offset)
        x.Data.Changed = True
    End Sub

    Public Sub f4assignLong(f4 As Integer, value As Integer)
        f4assign(f4, value.ToString())
    End Sub

    Public Sub f4memoAssign(f4 As Integer, value As String)
        f4memoAssignBinary(f4, Enc.GetBytes(If(value, "")))
    End Sub

    Public Sub f4memoAssignBinary(f4 As Integer, value() As Byte)
        Dim x = Fld(f4)
        x.Data.Memos(x) = value
        x.Data.Changed = True
    End Sub

    Private Function Blank(d As Data4) As Byte()
        Dim b(d.RecLen - 1) As Byte
        For i = 0 To b.Length - 1 : b(i) = 32 : Next
        Return b
    End Function

    Private Function KeyOf(t As Tag4, buf() As Byte) As String
        Return Enc.GetString(buf, t.Field.Offset, t.Field.Length)
    End Function

    Private Function Compare(a As Entry, b As Entry) As Integer
        Dim c = String.CompareOrdinal(a.Key, b.Key)
        Return If(c <> 0, c, a.RecNo.CompareTo(b.RecNo))
    End Function

    ' First index entry not below (key, recNo).
    Private Function LowerBound(t As Tag4, key As String, recNo As Integer) As Integer
        Dim lo = 0, hi = t.Entries.Count, e As New Entry With {.Key = key, .RecNo = recNo}
        While lo < hi
            Dim m = (lo + hi) \ 2
            If Compare(t.Entries(m), e) < 0 Then lo = m + 1 Else hi = m
        End While
        Return lo
    End Function

    Private Function SeekAt(d As Data4, t As Tag4, key As String, i As Integer) As Short
        If i >= t.Entries.Count Then
            Position(d, d.RecCount + 1)
            Return r4eof
        End If
        Position(d, t.Entries(i).RecNo)
        Return If(t.Entries(i).Key.StartsWith(key, StringComparison.Ordinal), r4success, r4after)
    End Function

    ' Moves the record pointer; past the last record the buffer is blank.
    Private Sub Position(d As Data4, r As Integer)
        Flush(d)
        d.CurRec = r : d.Appending = False : d.Changed = False
        d.Memos.Clear()
        If r <= d.RecCount Then ReadRecord(d, r) Else d.Buf = Blank(d)
    End Sub

    Private Sub ReadRecord(d As Data4, r As Integer)
        d.Dbf.Seek(d.HeaderLen + CLng(r - 1) * d.RecLen, SeekOrigin.Begin)
        d.Dbf.Read(d.Buf, 0, d.RecLen)
    End Sub

    Private Sub Flush(d As Data4)
        If d.Changed AndAlso Not d.Appending AndAlso d.CurRec >= 1 AndAlso d.CurRec <= d.RecCount Then WriteRecord(d, d.CurRec)
    End Sub

    ' Writes the buffer as record r (r = RecCount + 1 appends), its memos first, and keeps the tags in step.
    Private Sub WriteRecord(d As Data4, r As Integer)
        For Each m In d.Memos
            Dim blk = If(m.Value Is Nothing OrElse m.Value.Length = 0, "", WriteMemo(d, m.Value).ToString())
            Enc.GetBytes(blk.PadLeft(m.Key.Length)).CopyTo(d.Buf, m.Key.Offset)
        Next
        d.Memos.Clear()
        For Each t In d.Tags
            If r <= d.RecCount Then t.Entries.RemoveAt(t.Entries.FindIndex(Function(e) e.RecNo = r))
            Dim k = KeyOf(t, d.Buf)
            t.Entries.Insert(LowerBound(t, k, r), New Entry With {.Key = k, .RecNo = r})
        Next
        d.Dbf.Seek(d.HeaderLen + CLng(r - 1) * d.RecLen, SeekOrigin.Begin)
        d.Dbf.Write(d.Buf, 0, d.RecLen)
        If r > d.RecCount Then
            d.Dbf.WriteByte(&H1A)
            d.RecCount = r
            d.Dbf.Seek(4, SeekOrigin.Begin)
            d.Dbf.Write(BitConverter.GetBytes(r), 0, 4)
        End If
        d.Dbf.Flush()
        d.Changed = False
    End Sub

    ' Appends a text block (type 1) at the memo file's next free block and returns its number.
    Private Function WriteMemo(d As Data4, data() As Byte) As Integer
        Dim h(3) As Byte
        d.Fpt.Seek(0, SeekOrigin.Begin)
        d.Fpt.Read(h, 0, 4)
        Dim blk = FromBE(h, 0)
        d.Fpt.Seek(CLng(blk) * d.MemoSize, SeekOrigin.Begin)
        d.Fpt.Write(ToBE(1), 0, 4)
        d.Fpt.Write(ToBE(data.Length), 0, 4)
        d.Fpt.Write(data, 0, data.Length)
        d.Fpt.Seek(0, SeekOrigin.Begin)
        d.Fpt.Write(ToBE(blk + (8 + data.Length + d.MemoSize - 1) \ d.MemoSize), 0, 4)
        d.Fpt.Flush()
        Return blk
    End Function

    Private Function ToBE(v As Integer) As Byte()
        Return {CByte((v >> 24) And 255), CByte((v >> 16) And 255), CByte((v >> 8) And 255), CByte(v And 255)}
    End Function

    Private Function FromBE(b() As Byte, i As Integer) As Integer
        Return (CInt(b(i)) << 24) Or (CInt(b(i + 1)) << 16) Or (CInt(b(i + 2)) << 8) Or b(i + 3)
    End Function

End Module
