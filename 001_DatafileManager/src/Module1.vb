' Shared state and helpers for a tool that edits the structure of .mdb database files through DAO,
' with the open Database (CurDb) and the current table name (CurTableName) held in module fields
' that many routines read. ParseCommandLine reads a single |-separated argument to set the log
' folder, the demo and debug flags and the file to open, then hands off to Form1.OpenThisDB or
' CreateDBFromTemplate. Field deletes and renames are checked first and then carried into a
' separate lookup database (LookupFile), into the View_Map table of the current database and into
' the indexes that name the field. Save-as copies the file, compacts it into a temporary name and
' copies it back. Errors go through HandleError, which appends to a size-capped log under
' LogFolder and can show a message; DebugOutput writes a progress log only while IsDebug is set.
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DAO
Imports DAO.DataTypeEnum

Module Module1

    ''' <summary>
    ''' Win32 ANSI INI reader: the value for a section and key of the given INI file is copied into
    ''' Answer, which must already hold at least Size characters; the return is the count copied,
    ''' and DefaultStr is copied when the key is missing.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultStr As String, ByVal Answer As String, ByVal Size As Integer, ByVal UserIni As String) As Integer
    ''' <summary>
    ''' Name of the table being worked on in CurDb; the index, View_Map and lookup routines all
    ''' scope their work by it, and the lookup tables in LookupFile are named from it with "_U" and
    ''' "_L" suffixes.
    ''' </summary>
    Public CurTableName As String
    ''' <summary>
    ''' The open DAO database; SaveDBAsDialog closes it and sets it to Nothing before copying the
    ''' file, and IndexExists and GetIndexesForThisField treat Nothing as having no database to
    ''' search.
    ''' </summary>
    Public CurDb As Database = Nothing
    ''' <summary>
    ''' DAO engine used to open LookupFile and to compact files; it must be assigned before
    ''' OkToDeleteField, the lookup routines or UpdateDatafile run.
    ''' </summary>
    Public dbEng As DBEngine
    Public FormBackgroundColor As Color = Color.FromArgb(240, 244, 243) ' form background
    ''' <summary>
    ''' Folder, ending in a backslash, where HandleError and DebugOutput write their logs; file
    ''' names are appended to it directly, and an empty value makes HandleError skip both logging
    ''' and its message box.
    ''' </summary>
    Public LogFolder As String
    Public AppTitle As String
    Public AppPath As String
    Public AppSettingsFolder As String
    ''' <summary>
    ''' Path of a separate database holding lookup values and attribute links; the routines that use
    ''' it leave it alone when the file does not exist.
    ''' </summary>
    Public LookupFile As String
    Public IsDebug As Boolean
    ''' <summary>
    ''' Set by the DEMO command-line flag; CreateDBFromTemplate and SaveDBAsDialog refuse to run
    ''' while it is True.
    ''' </summary>
    Public IsDemo As Boolean
    Public debugRev As Integer
    ''' <summary>
    ''' Combo index of the auto-incrementing Long entry added by FillDataTypeCombo; it keeps its
    ''' previous value when a combo is filled without that entry.
    ''' </summary>
    Public AutoNumberComboIndex As Integer

    ''' <summary>
    ''' Sets fixed titles and flags; AppPath becomes the folder of the running assembly, which
    ''' CreateDBFromTemplate uses to find the template file, so this must run before it.
    ''' </summary>
    Public Sub SetGlobalVars()
        AppTitle = "DBMS DataFile Manager"
        IsDebug = False
        debugRev = 1
        AppPath = System.Reflection.Assembly.GetExecutingAssembly().Location
        AppPath = Path.GetDirectoryName(AppPath)
    End Sub

    ''' <summary>
    ''' Copies the template file from the application folder to a path the user picks and opens the
    ''' copy through Form1.OpenThisDB; every failure is reported through HandleError and ends the
    ''' routine.
    ''' </summary>
    Public Sub CreateDBFromTemplate()
        Dim TemplatePath As String
        Dim SaveFileDlg As New SaveFileDialog
        Dim ThisDB As Database
        Dim fileReadOnly As Boolean = False

        Try
            If IsDemo Then
                MsgboxA("This function is not allowed for a demo!")
                Exit Sub
            End If

            TemplatePath = AppPath & "\template.fl"
            If Not File.Exists(TemplatePath) Then
                HandleError(True, Nothing, "Database template could not be found!", "CreateDBFromTemplate")
                Exit Sub
            End If
            SaveFileDlg.Title = "Save new database as: "
            SaveFileDlg.Filter = "Access Data File (*.mdb)|*.mdb"
            SaveFileDlg.FilterIndex = 0
            SaveFileDlg.CheckPathExists = True
            SaveFileDlg.AddExtension = True
            SaveFileDlg.DefaultExt = "mdb"
            ' OverwritePrompt makes the dialog ask before an existing file is chosen, so that file
            ' is deleted below without a second question; File.Copy as called here does not
            ' overwrite and would throw if the file stayed.
            SaveFileDlg.OverwritePrompt = True
            If SaveFileDlg.ShowDialog(Form1) = DialogResult.OK Then
                If File.Exists(SaveFileDlg.FileName) Then
                    File.Delete(SaveFileDlg.FileName)
                End If
                Try
                    File.Copy(TemplatePath, SaveFileDlg.FileName)
                Catch ex As Exception
                    HandleError(True, Nothing, "Database template could not be copied!", "CreateDBFromTemplate")
                    Exit Sub
                End Try

                ' A copy keeps the template's read-only attribute, so it is cleared here;
                ' fileReadOnly goes back to False only when SetAttributes succeeds, and a failure
                ' falls through to the abort below.
                If ((File.GetAttributes(SaveFileDlg.FileName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                    fileReadOnly = True
                    Try
                        File.SetAttributes(SaveFileDlg.FileName, FileAttributes.Normal)
                        fileReadOnly = False
                    Catch
                    End Try
                End If
                If fileReadOnly Then
                    HandleError(True, Nothing, "New Database is read-only, so no changes may be made!", "CreateDBFromTemplate")
                    Exit Sub
                End If

                Form1.OpenThisDB(SaveFileDlg.FileName, "", "")
            End If

        Catch ex As Exception
            HandleError(True, ex, , "CreateDBFromTemplate")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the open database under a new name: after the user picks a path and confirms any
    ''' overwrite, CurDb is closed, UpdateDatafile copies and compacts the file to the new path, and
    ''' the new file is opened in place of the old one with the same table selected.
    ''' </summary>
    Public Sub SaveDBAsDialog()
        Dim SaveFileDlg As New SaveFileDialog
        Dim baseFilter As String
        Dim dbVers As Integer
        Dim newFile As String
        Dim curFile As String
        Dim defExt, tmpStr As String
        Dim FileOverwrite As Boolean = False

        If CurDb Is Nothing Then Exit Sub

        If IsDemo Then
            MsgboxA("This function is not allowed for a demo!")
            Exit Sub
        End If

        ' The dialog starts in the folder of the open file, since CurDb.Name is its full path.
        SaveFileDlg.InitialDirectory = Path.GetDirectoryName(CurDb.Name)

        ' The DAO version of the open file picks the filter text; for a version without a case
        ' here no filter is set.
        dbVers = CurDb.Version
        defExt = ".mdb"
        Select Case dbVers
            Case 3
                SaveFileDlg.Filter = "Access 95/97 Database file(.mdb)|*.mdb"
                SaveFileDlg.FilterIndex = 1
            Case 4
                SaveFileDlg.Filter = "Access 2000 Database file(.mdb)|*.mdb"
                SaveFileDlg.FilterIndex = 1
        End Select
        SaveFileDlg.FileName = ""
        SaveFileDlg.Title = "Save Database As"
        SaveFileDlg.OverwritePrompt = False
        If SaveFileDlg.ShowDialog(Form1) = DialogResult.OK Then
            newFile = SaveFileDlg.FileName

            ' The comparison ignores case as Windows paths do; saving over the open file would
            ' make the source and destination of the copy the same file.
            If LCase(CurDb.Name) = LCase(newFile) Then
                MsgBox("You cannot overwrite the current opened datafile with the new one!", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            Dim FilterIdx As Integer
            ' Every branch below leaves FilterIdx at 0, so UpdateDatafile is always asked to
            ' compact without changing the file format.
            FilterIdx = 0
            Select Case dbVers
                Case 3
                    Select Case SaveFileDlg.FilterIndex
                        Case 1
                            FilterIdx = 0
                    End Select
                Case 4
                    Select Case SaveFileDlg.FilterIndex
                        Case 1
                            FilterIdx = 0
                    End Select
                Case 12
                    FilterIdx = 0
            End Select

            ' OverwritePrompt is off, so this is the only overwrite check; FileOverwrite then
            ' makes UpdateDatafile keep a .bak copy of the file being replaced.
            If File.Exists(newFile) Then
                FileOverwrite = True
                tmpStr = "File: " & UCase(newFile) & " already exists!"
                tmpStr = tmpStr & vbCrLf
                tmpStr = tmpStr & "Do you wish to overwrite it with the new file?"
                If MsgBox(tmpStr, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "File Exists") <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            ' The path is kept before CurDb is closed and set to Nothing, because the file has to
            ' be released before it is copied and compacted and the name is needed afterwards.
            curFile = CurDb.Name
            CurDb.Close()
            CurDb = Nothing

            Try
                ' UpdateDatafile catches and reports its own errors without rethrowing, so the
                ' Catch below reopens the original file only when an exception escapes these
                ' calls.
                UpdateDatafile(curFile, newFile, FilterIdx, FileOverwrite)
                Form1.OpenThisDB(newFile, CurTableName, "")
            Catch ex As Exception
                HandleError(True, ex, , "SaveDBAsDialog")
                Form1.OpenThisDB(curFile, CurTableName, "")
            Finally

            End Try


        End If
    End Sub

    ''' <summary>
    ''' Replaces DestFileName with a compacted copy of SourceFile: the source is copied over the
    ''' destination, compacted by DAO into a temporary file beside it, and the temporary file is
    ''' copied back and deleted. With DoBackup the existing destination is first copied to a .bak
    ''' name. ToVersion 0 compacts in the file's current format; any other value is passed to
    ''' CompactDatabase as the target version together with a fixed locale string.
    ''' </summary>
    Public Sub UpdateDatafile(ByVal SourceFile As String, ByVal DestFileName As String, ByVal ToVersion As Integer, ByVal DoBackup As Boolean)
        Dim TmpDb As String
        Dim BackupFileName As String

        ' Both names are built from DestFileName so the temporary and backup files land in the
        ' destination folder; GetTempFileName only returns names not yet on disk, and
        ' CompactDatabase requires its output file not to exist.
        TmpDb = GetTempFileName(DestFileName, ".tmp")
        BackupFileName = GetTempFileName(DestFileName, ".bak")
        ' GetTempFileName returns an empty string once all its numbered candidates are taken.
        If TmpDb = "" Or BackupFileName = "" Then
            MsgBox("Could not get temp name!  Conversion aborted.")
            Exit Sub
        End If
        Try
            If DoBackup Then
                File.Copy(DestFileName, BackupFileName, True)
            End If
            File.Copy(SourceFile, DestFileName, True)
            If ToVersion = 0 Then
                dbEng.CompactDatabase(DestFileName, TmpDb)
            Else
                dbEng.CompactDatabase(DestFileName, TmpDb, ";LANGID=0x0409;CP=1252;COUNTRY=0", ToVersion)
            End If
            File.Copy(TmpDb, DestFileName, True)
            File.Delete(TmpDb)
        Catch ex As Exception
            ' Only the temporary file is removed on failure; the destination may already hold the
            ' uncompacted copy, and any .bak file stays in place.
            HandleError(True, ex, , "UpdateDatafile")
            If File.Exists(TmpDb) Then
                File.Delete(TmpDb)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a free file name in BaseFile's folder from its base name and BaseExt. For BaseFile
    ''' parts.mdb in folder D and BaseExt "tmp", the candidates are D\parts.tmp, then D\parts.tmp1
    ''' through D\parts.tmp1000, with the counter after the extension; the first one missing on disk
    ''' is returned, and an empty string if all 1001 exist. An empty BaseExt becomes ".BAK" and a
    ''' missing leading dot is added.
    ''' </summary>
    Public Function GetTempFileName(ByVal BaseFile As String, ByVal BaseExt As String) As String
        Dim tmpStr, pathOnly, filename As String
        Dim counter As Long

        GetTempFileName = ""
        If BaseExt = "" Then
            BaseExt = ".BAK"
        ElseIf (Left(BaseExt, 1) <> ".") Then
            BaseExt = "." & BaseExt
        End If

        pathOnly = Path.GetDirectoryName(BaseFile)
        filename = Path.GetFileNameWithoutExtension(BaseFile)
        tmpStr = pathOnly & "\" & filename
        If Not File.Exists(tmpStr & BaseExt) Then
            Return tmpStr & BaseExt
        End If

        ' Each candidate is checked once; the name is free only at the moment of the check, so the
        ' caller creates the file later.
        For counter = 1 To 1000
            If Not File.Exists(tmpStr & BaseExt & counter) Then
                Return tmpStr & BaseExt & counter
            End If
        Next
    End Function

    ''' <summary>
    ''' Reads one argument of |-separated items, each either KEY=value (DB, TBL, ASF) or a bare flag
    ''' (CreateDB, IsAdmin, DEBUG, DEMO). For example
    ''' "ASF=C:\Settings|DB=parts.mdb|TBL=Items|IsAdmin" sets the settings and log folders, then
    ''' opens parts.mdb on table Items. Without IsAdmin the process ends; with it, DB takes
    ''' precedence over CreateDB, and with neither nothing is opened.
    ''' </summary>
    Public Sub ParseCommandLine()
        Dim argArray() As String
        Dim args() As String
        Dim cmdLine As String
        Dim item As String
        Dim createDb As Boolean = False
        Dim dbFile As String = ""
        Dim tblName As String = ""
        Dim isAdmin As Boolean = False

        cmdLine = ""
        args = Environment.GetCommandLineArgs
        ' args(0) is the executable, so exactly one more argument is accepted; with none or
        ' several, cmdLine stays empty.
        If args.Length = 2 Then
            cmdLine = args(1)
        End If
        If cmdLine = "" Then
            ' IsDebug here holds its value from before parsing, since the DEBUG flag is only read
            ' from the argument; in debug the routine sets a log folder under the common
            ' application data folder and returns without opening anything.
            If IsDebug Then
                LogFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
                LogFolder = LogFolder & "\Dordevel Software\FastLook DBMS 5\Logs\"
                Exit Sub
            Else
                ' End stops the process at once, so nothing after this runs.
                MsgboxA("You can not run this application standalone!")
                End
            End If
        End If
        argArray = cmdLine.Split(New Char() {"|"c})
        For Each item In argArray
            args = item.Split(New Char() {"="c})
            ' An item with more than one "=" splits into three or more parts and is then checked
            ' against the flag names, which it never matches, so a value containing "=" is
            ' ignored.
            If (args.Length = 2) Then
                Select Case args(0)
                    Case "DB"
                        dbFile = args(1)
                    Case "TBL"
                        tblName = args(1)
                    Case "ASF"
                        AppSettingsFolder = args(1)
                        ' A trailing backslash is ensured because log file names are appended
                        ' directly to LogFolder; without an ASF item this parsing leaves LogFolder
                        ' unassigned.
                        If Not AppSettingsFolder.EndsWith("\") Then AppSettingsFolder &= "\"
                        LogFolder = AppSettingsFolder & "Logs\"
                End Select
            Else
                Select Case item
                    Case "CreateDB"
                        createDb = True
                    Case "IsAdmin"
                        isAdmin = True
                    Case "DEBUG"
                        IsDebug = True
                    Case "DEMO"
                        IsDemo = True
                End Select
            End If
        Next
        ' The admin check runs after all items are read, so IsAdmin may appear anywhere in the
        ' list.
        If isAdmin = False Then
            MsgboxA("You must be an admin to run this application!")
            End
        Else
            If dbFile <> "" Then
                Form1.OpenThisDB(dbFile, tblName, "")
            ElseIf createDb Then
                CreateDBFromTemplate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills thisCombo with DATA_TYPE_ITEM entries in a fixed order, Text at index 0 through Memo
    ''' at index 7, each shown by its ToString text. With AllowAutoNumber a ninth entry, a Long
    ''' flagged AutoNumber, lands at index 8 and that index is stored in AutoNumberComboIndex so
    ''' callers can tell it apart from the plain Long at index 3.
    ''' </summary>
    Public Sub FillDataTypeCombo(ByVal thisCombo As ComboBox, ByVal AllowAutoNumber As Boolean)
        ' Clearing first keeps the same indexes on every refill.
        thisCombo.Items.Clear()
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbText))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbDate))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbInteger))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbLong))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbSingle))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbDouble))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbBoolean))
        thisCombo.Items.Add(New DATA_TYPE_ITEM(dbMemo))
        If AllowAutoNumber Then
            Dim TmpItem As DATA_TYPE_ITEM
            TmpItem = New DATA_TYPE_ITEM(dbLong)
            TmpItem.AutoNumber = True
            AutoNumberComboIndex = thisCombo.Items.Add(TmpItem)
        End If

    End Sub

    ''' <summary>
    ''' Combo entry pairing a DAO field type with an auto-increment flag; the flag only changes the
    ''' displayed text for dbLong.
    ''' </summary>
    Public Class DATA_TYPE_ITEM
        Private mFieldType As DataTypeEnum
        Private mAutoNumber As Boolean

        Public Sub New(ByVal FieldType As DataTypeEnum)
            mFieldType = FieldType
        End Sub
        Public Property FieldType() As DataTypeEnum
            Get
                Return mFieldType
            End Get
            Set(ByVal Value As DataTypeEnum)
                mFieldType = Value
            End Set
        End Property
        Public Property AutoNumber() As Boolean
            Get
                Return mAutoNumber
            End Get
            Set(ByVal Value As Boolean)
                mAutoNumber = Value
            End Set
        End Property
        ''' <summary>
        ''' The ComboBox shows this text; a type without a case here, dbDecimal for one, shows as an
        ''' empty entry.
        ''' </summary>
        Public Overrides Function ToString() As String
            Select Case mFieldType
                Case dbBinary
                    Return "Binary"
                Case dbBoolean
                    Return "Boolean"
                Case dbByte
                    Return "Byte"
                Case dbDate
                    Return "Date"
                Case dbDouble
                    Return "Double"
                Case dbInteger
                    Return "Integer"
                Case dbLong
                    If mAutoNumber Then
                        Return "Long (Auto Incrementing)"
                    Else
                        Return "Long"
                    End If
                Case dbMemo
                    Return "Memo"
                Case dbSingle
                    Return "Single"
                Case dbText
                    Return "Text"
                Case Else
                    Return ""
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Bit values meant to be combined; a rename plus a type change is 1 Or 4 = 5.
    ''' </summary>
    Public Enum ChangeType As Byte
        NameChanged = 1
        SizeChanged = 2
        TypeChanged = 4
    End Enum
    ''' <summary>
    ''' Results of ValueIsOK; Failure means the check itself raised an exception.
    ''' </summary>
    Public Enum ValueCheck As Integer
        OK
        NotDate
        NotCorrectNumeric
        TooLong
        Failure
    End Enum
    ''' <summary>
    ''' Asks the user to confirm deleting FldName from CurTableName, then asks again when the field
    ''' backs the View_Map image settings, has rows in the table's "_U" lookup table or links in
    ''' Attr_Map within LookupFile, or appears in indexes. Any No returns False, and so does an
    ''' error; True means every question asked was answered Yes. Nothing is deleted here.
    ''' </summary>
    Public Function OkToDeleteField(ByVal FldName As String) As Boolean
        Dim tmpDb As Database = Nothing
        Dim LookupTable As String
        Dim criteria As String
        Dim tmpTbl As TableDef
        Dim retVal1 As Boolean
        Dim tmpIdxStr As String
        Dim AryCount As Integer
        Dim tmpIndex As Index
        Dim fldIndx As Field

        Dim ErrorMsg As String = "Are you sure you wish to delete the " & FldName & " field?"
        If MsgBox(ErrorMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Field") <> MsgBoxResult.Yes Then
            Return False
        End If

        Try
            If FieldIsUsedInViewMap(FldName) Then
                ErrorMsg = FldName & " field is used for viewing your images!!"
                ErrorMsg = ErrorMsg & vbCrLf & "Are you sure you wish to continue?"
                If MsgBox(ErrorMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Field") <> MsgBoxResult.Yes Then
                    Return False
                End If
            End If

            ' The lookup checks are skipped when the lookup file is absent; the index check below
            ' still runs.
            If File.Exists(LookupFile) Then
                tmpDb = dbEng.OpenDatabase(LookupFile)


                LookupTable = CurTableName & "_U"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    ' Single quotes are doubled so a name such as Part's stays inside the SQL
                    ' string literal.
                    criteria = "Select * From [" & LookupTable & "] Where [FieldName] = '" & Replace(FldName, "'", "''") & "'"
                    Dim LookupRs1 As Recordset = tmpDb.OpenRecordset(criteria, RecordsetTypeEnum.dbOpenDynaset)
                    If LookupRs1.RecordCount > 0 Then
                        ErrorMsg = FldName & " field has Lookup data associated with it!"
                        ErrorMsg = ErrorMsg & vbCrLf & "Do you wish to delete Lookup data and continue?"
                        If MsgBox(ErrorMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Field") <> MsgBoxResult.Yes Then
                            Return False
                        End If
                    End If
                    LookupRs1.Close()
                End If

                LookupTable = "Attr_Map"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    ' Like is used for both names; each matching row is then read for its FileType
                    ' to choose the warning text.
                    criteria = "Select * From [" & LookupTable & "] Where [Table_Name] Like '" & Replace(CurTableName, "'", "''") & "' And [Field_Name] Like '" & Replace(FldName, "'", "''") & "'"
                    Dim LookupRs2 As Recordset = tmpDb.OpenRecordset(criteria, RecordsetTypeEnum.dbOpenDynaset)
                    Dim FoundDWG As Boolean = False
                    Dim FoundIDW As Boolean = False
                    If LookupRs2.RecordCount > 0 Then
                        LookupRs2.MoveFirst()
                        While Not LookupRs2.EOF
                            ' "DWG" and "IDW" are tracked separately so the message can say
                            ' whether block attribute data, file attribute data or both are
                            ' linked.
                            If LookupRs2.Fields.Item("FileType").Value = "DWG" Then
                                FoundDWG = True
                            ElseIf LookupRs2.Fields.Item("FileType").Value = "IDW" Then
                                FoundIDW = True
                            End If
                            LookupRs2.MoveNext()
                        End While
                        LookupRs2.Close()
                        If FoundDWG Or FoundIDW Then
                            If FoundDWG And FoundIDW Then
                                ErrorMsg = FldName & " field has been linked to block attribute and file attribute data!!"
                                ErrorMsg = ErrorMsg & vbCrLf & "Deleting this field will remove the link to AutoCAD and Inventor data."
                                ErrorMsg = ErrorMsg & vbCrLf & "Are you sure you wish to continue?"
                            ElseIf FoundDWG Then
                                ErrorMsg = FldName & " field has been linked to block attribute data!!"
                                ErrorMsg = ErrorMsg & vbCrLf & "Deleting this field will remove the link to AutoCAD data."
                                ErrorMsg = ErrorMsg & vbCrLf & "Are you sure you wish to continue?"
                            ElseIf FoundIDW Then
                                ErrorMsg = FldName & " field has been linked to file attribute data!!"
                                ErrorMsg = ErrorMsg & vbCrLf & vbCrLf & "Deleting this field will remove the link to Inventor data."
                                ErrorMsg = ErrorMsg & vbCrLf & vbCrLf & "Are you sure you wish to continue?"
                            End If
                            If MsgBox(ErrorMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Field") <> MsgBoxResult.Yes Then
                                Return False
                            End If
                        End If
                    End If
                End If


                ' Closing and clearing tmpDb here keeps the Finally block from closing it again;
                ' on the early Return False paths above, Finally is what closes it.
                tmpDb.Close()
                tmpDb = Nothing
            End If

            'make sure we are not being used in an index

            tmpTbl = CurDb.TableDefs(CurTableName)
            ' Counts each index column named FldName, ignoring case, so for indexes that list the
            ' field once the count is the number of indexes using it.
            For Each tmpIndex In tmpTbl.Indexes
                For Each fldIndx In tmpIndex.Fields
                    If LCase(fldIndx.Name) = LCase(FldName) Then
                        AryCount += 1
                    End If
                Next
            Next

            If AryCount > 0 Then
                ErrorMsg = FldName & " field is used in " & AryCount & " index/indexes which must be deleted!!"
                ErrorMsg = ErrorMsg & vbCrLf & "Do you wish to delete the index/indexes and continue?"
                ' A Yes answer only returns True; removing the indexes is left to the caller.
                If MsgBox(ErrorMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Field") <> MsgBoxResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If

            Return True

        Catch ex As Exception
            HandleError(True, ex, , "OkToDeleteField")
            Return False
        Finally
            If Not (tmpDb Is Nothing) Then tmpDb.Close()
        End Try

    End Function

    ''' <summary>
    ''' Checks whether the text FieldValue could be stored in a field of DataType by parsing it with
    ''' the matching .NET type under the current culture. dbInteger is checked as a 16-bit Short and
    ''' dbLong as a 32-bit Integer, so "40000" is NotCorrectNumeric for dbInteger but OK for dbLong.
    ''' </summary>
    Public Function ValueIsOK(ByVal FieldValue As String, ByVal DataType As DataTypeEnum, ByVal MaxLength As Integer) As ValueCheck
        Dim LookupOk As Boolean = True
        Dim iVal As Integer
        Dim bVal As Byte
        Dim sVal As Short
        Dim fVal As Single
        Dim dblVal As Double
        Dim decVal As Decimal

        Try
            Select Case DataType
                Case dbDate
                    If (IsDate(FieldValue)) Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotDate
                    End If

                ' Only "true" or "false" in any letter case pass; "1", "yes" and "" fail, and the
                ' result is NotCorrectNumeric because there is no separate Boolean code.
                Case dbBoolean
                    Select Case FieldValue.ToLower
                        Case "true", "false"
                            Return ValueCheck.OK
                        Case Else
                            Return ValueCheck.NotCorrectNumeric
                    End Select

                Case dbLong
                    LookupOk = Integer.TryParse(FieldValue, iVal)
                    If LookupOk Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotCorrectNumeric
                    End If

                Case dbByte
                    LookupOk = Byte.TryParse(FieldValue, bVal)
                    If LookupOk Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotCorrectNumeric
                    End If


                Case dbInteger
                    LookupOk = Short.TryParse(FieldValue, sVal)
                    If LookupOk Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotCorrectNumeric
                    End If

                Case dbSingle
                    LookupOk = Single.TryParse(FieldValue, fVal)
                    If LookupOk Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotCorrectNumeric
                    End If

                Case dbDecimal
                    LookupOk = Decimal.TryParse(FieldValue, decVal)
                    If LookupOk Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotCorrectNumeric
                    End If

                Case dbDouble
                    LookupOk = Double.TryParse(FieldValue, dblVal)
                    If LookupOk Then
                        Return ValueCheck.OK
                    Else
                        Return ValueCheck.NotCorrectNumeric
                    End If

                Case dbMemo
                    Return ValueCheck.OK

                Case dbText
                    ' MaxLength 0 or less means no limit; with MaxLength 5, "abcdef" at 6
                    ' characters is TooLong.
                    If MaxLength > 0 Then
                        If (Len(FieldValue) > MaxLength) Then
                            Return ValueCheck.TooLong
                        Else
                            Return ValueCheck.OK
                        End If

                    Else
                        Return ValueCheck.OK
                    End If

                ' Types without a rule here, dbBinary for one, are accepted as they are.
                Case Else
                    Return ValueCheck.OK

            End Select


        Catch ex As Exception
            ' Passing False keeps HandleError from showing a box, so the caller sees only the
            ' Failure result.
            HandleError(False, ex, , "ValueIsOK")
            Return ValueCheck.Failure
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive search for an index of CurTableName; a Nothing CurDb, a missing table or
    ''' any other error gives False.
    ''' </summary>
    Public Function IndexExists(ByVal NameOfIndex As String)
        Dim fld As Index

        Try
            If (CurDb Is Nothing) Then Return False
            For Each fld In CurDb.TableDefs(CurTableName).Indexes
                If (LCase(fld.Name) = LCase(NameOfIndex)) Then Return True
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive search for a field of CurTableName; a Nothing CurDb or a missing table
    ''' raises inside the Try and so also gives False.
    ''' </summary>
    Public Function FieldExists(ByVal NameOfField As String)
        Dim fld As Field

        Try

            For Each fld In CurDb.TableDefs(CurTableName).Fields
                If (LCase(fld.Name) = LCase(NameOfField)) Then Return True
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the description of each index of CurTableName that includes OldFieldName into new,
    ''' unappended DAO Index objects with that field renamed to NewFieldName, then deletes those
    ''' indexes from the table. The result is empty when CurDb is Nothing or no index uses the
    ''' field.
    ''' </summary>
    Public Function GetIndexesForThisField(ByVal OldFieldName As String, ByVal NewFieldName As String) As Index()
        Dim tmpIndx As Index
        Dim AryCount As Integer
        Dim TmpField As Field
        Dim NewField As Field
        Dim useIndex As Boolean = False
        Dim arrIndexes(-1) As Index
        Dim delNames(-1) As String

        ' The return value is set to the empty array first so Exit Function still hands back an
        ' array rather than Nothing.
        GetIndexesForThisField = arrIndexes
        If CurDb Is Nothing Then Exit Function

        For Each tmpIndx In CurDb.TableDefs(CurTableName).Indexes
            useIndex = False
            ' Every index that names the old field is removed from the table once all are collected.
            ' The returned descriptions are the only record of them, so the caller must append
            ' them again after the rename.
            For Each TmpField In tmpIndx.Fields
                If LCase(TmpField.Name) = LCase(OldFieldName) Then
                    useIndex = True
                    Exit For
                End If
            Next
            If useIndex Then
                ' UBound of the empty arrIndexes(-1) is -1, so the first match goes to slot 0 and
                ' each later one to the next slot.
                AryCount = UBound(arrIndexes) + 1
                ReDim Preserve arrIndexes(AryCount)
                arrIndexes(AryCount) = New IndexClass

                ' An index named after the field is renamed with it: index "PartNo" over field
                ' PartNo becomes "Code" when the field becomes Code, while an index "ByDate" keeps
                ' its name.
                If LCase(tmpIndx.Name) = LCase(OldFieldName) Then
                    arrIndexes(AryCount).Name = NewFieldName
                Else
                    arrIndexes(AryCount).Name = tmpIndx.Name
                End If

                arrIndexes(AryCount).Primary = tmpIndx.Primary
                arrIndexes(AryCount).Required = tmpIndx.Required
                arrIndexes(AryCount).Unique = tmpIndx.Unique

                For Each TmpField In tmpIndx.Fields
                    NewField = New FieldClass
                    If LCase(TmpField.Name) = LCase(OldFieldName) Then
                        NewField.Name = NewFieldName
                    Else
                        NewField.Name = TmpField.Name
                    End If
                    arrIndexes(AryCount).Fields.append(NewField)
                Next
                ' delNames grows in step with arrIndexes, so slot n of each refers to the same
                ' index.
                ReDim Preserve delNames(AryCount)
                delNames(AryCount) = tmpIndx.Name
            End If
        Next
        ' Deletion waits until the enumeration ends so the Indexes collection is not changed while
        ' For Each walks it.
        For Each delName As String In delNames
            CurDb.TableDefs(CurTableName).Indexes.Delete(delName)
        Next

        Return arrIndexes
    End Function


    ''' <summary>
    ''' Returns whether the lookup values stored for FieldName in the "_L" table of LookupFile fit
    ''' NewType and NewSize, asking the user when they do not. Each kind of mismatch (size, date or
    ''' numeric) raises its question at most once however many rows fail; a No returns False at
    ''' once. A missing lookup file or table, no mismatches, or Yes to every question returns True,
    ''' and an error returns False.
    ''' </summary>
    Public Function LookupCanHandleNewProperties(ByVal FieldName As String, ByVal WhatChanged As Integer, ByVal OldType As DataTypeEnum, ByVal NewType As DataTypeEnum, ByVal OldSize As Integer, ByVal NewSize As Integer) As Boolean
        Dim tmpDb As Database = Nothing
        Dim LookupCheck As Boolean
        Dim ErrorMsg As String
        Dim tmpValue As String
        Dim lengthBad, dateBad, numericBad As Boolean
        Dim checkRs As Recordset = Nothing
        Dim LookupName As String
        Dim tmpStr As String

        DebugOutput("In LookupCanHandleNewProperties")
        Try
            If File.Exists(LookupFile) Then
                DebugOutput("LookupCanHandleNewProperties: Opening Database")
                tmpDb = dbEng.OpenDatabase(LookupFile)
                DebugOutput("LookupCanHandleNewProperties: Database open")
                LookupName = CurTableName & "_L"

                If TableExistsInThisDB(tmpDb, LookupName) Then
                    DebugOutput("LookupCanHandleNewProperties: Opening Table: " & LookupName)
                    tmpStr = "SELECT * From [" & LookupName & "] Where [FieldName] = '" & Replace(FieldName, "'", "''") & "'"
                    DebugOutput("LookupCanHandleNewProperties: SQL: " & tmpStr)
                    ' A snapshot is enough because the rows are only read.
                    checkRs = tmpDb.OpenRecordset(tmpStr, RecordsetTypeEnum.dbOpenSnapshot)
                    DebugOutput("LookupCanHandleNewProperties: Table open, records: " & checkRs.RecordCount)
                    If checkRs.RecordCount > 0 Then
                        checkRs.MoveFirst()
                        LookupCheck = False

                        ' The three Set flags record that a question was already asked, so a table
                        ' with 100 oversized values still prompts only once.
                        Dim numIsOk, dtIsOk, sizeIsOk As Boolean
                        Dim numIsOkSet, dtIsOkSet, sizeIsOkSet As Boolean
                        numIsOkSet = False
                        dtIsOkSet = False
                        sizeIsOkSet = False
                        While Not checkRs.EOF
                            numIsOk = True
                            sizeIsOk = True
                            dtIsOk = True
                            tmpValue = checkRs.Fields("Value").Value
                            Select Case NewType
                                Case dbBoolean
                                    ' Text that is not true or false counts as a numeric mismatch
                                    ' and shares the numeric question.
                                    Select Case tmpValue.ToLower
                                        Case "true", "false"
                                            'Good
                                        Case Else
                                            numIsOk = False
                                    End Select
                                Case dbByte
                                    ' Passing Nothing as the output discards the parsed value;
                                    ' only whether parsing succeeds matters.
                                    numIsOk = Byte.TryParse(tmpValue, Nothing)

                                Case dbDate
                                    If Not IsDate(tmpValue) Then
                                        dtIsOk = False
                                    End If

                                Case dbDouble
                                    numIsOk = Double.TryParse(tmpValue, Nothing)

                                Case dbInteger
                                    numIsOk = Short.TryParse(tmpValue, Nothing)

                                Case dbLong
                                    numIsOk = Integer.TryParse(tmpValue, Nothing)

                                Case dbSingle
                                    numIsOk = Single.TryParse(tmpValue, Nothing)

                                Case dbDecimal
                                    numIsOk = Decimal.TryParse(tmpValue, Nothing)

                                Case dbText
                                    ' Length is compared with NewSize whatever changed; with
                                    ' NewSize 10, a 12-character value fails.
                                    If tmpValue.Length > NewSize Then sizeIsOk = False

                                Case Else
                                    'leave alone
                            End Select
                            DebugOutput("LookupCanHandleNewProperties: Check Complete on FieldValue: " & tmpValue)
                            If Not (sizeIsOk) Then
                                If sizeIsOkSet = False Then
                                    ErrorMsg = "The new field size is smaller than some of your Look up values!"
                                    ErrorMsg = ErrorMsg & vbCrLf & vbCrLf & "Are you sure you want to change this field's properties?"
                                    sizeIsOkSet = True
                                    If MsgBox(ErrorMsg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Field Properties Error") <> MsgBoxResult.Yes Then
                                        Return False
                                    End If
                                End If
                            End If

                            If Not (dtIsOk) Then
                                If dtIsOkSet = False Then
                                    ErrorMsg = "Some of your lookup values for this field are not Dates and"
                                    ErrorMsg = ErrorMsg & vbCrLf & " will not be valid if you continue with this change!"
                                    ErrorMsg = ErrorMsg & vbCrLf & vbCrLf & "Are you sure you want to change this field's properties?"
                                    dtIsOkSet = True
                                    If MsgBox(ErrorMsg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Field Properties Error") <> MsgBoxResult.Yes Then
                                        Return False
                                    End If
                                End If
                            End If

                            If Not (numIsOk) Then
                                If numIsOkSet = False Then
                                    ErrorMsg = "Some of your lookup values for this field do not match the new numeric"
                                    ErrorMsg = ErrorMsg & vbCrLf & " type and will not be valid if you continue with this change!"
                                    ErrorMsg = ErrorMsg & vbCrLf & vbCrLf & "Are you sure you want to change this field's properties?"
                                    numIsOkSet = True
                                    If MsgBox(ErrorMsg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Field Properties Error") <> MsgBoxResult.Yes Then
                                        Return False
                                    End If
                                End If
                            End If
                            checkRs.MoveNext()
                        End While
                    End If
                    checkRs.Close()
                    checkRs = Nothing
                End If
                ' Closing and clearing both objects here leaves Finally nothing to close on the
                ' normal path; Finally closes them when a Return False or an exception leaves
                ' early.
                tmpDb.Close()
                tmpDb = Nothing
            End If

            DebugOutput("Finished LookupCanHandleNewProperties")
            Return True


        Catch ex As Exception
            HandleError(True, ex, , "LookupCanHandleNewProperties")
            Return False
        Finally
            If checkRs IsNot Nothing Then checkRs.Close()
            If tmpDb IsNot Nothing Then tmpDb.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds each index of CurTableName that lists OldFieldName, compared case-sensitively, so
    ''' that it lists NewFieldName instead. The existing index is renamed "OldIndex" plus its
    ''' position, and a new index is created under the original name (or under NewFieldName when the
    ''' index was named after the field) with the same fields, Primary, Required and Unique
    ''' settings, then appended; the renamed originals are deleted at the end.
    ''' </summary>
    Public Sub ModifyFieldsInIndex(ByVal OldFieldName As String, ByVal NewFieldName As String)
        Dim tmpTbl As TableDef
        Dim tmpFld As Field
        Dim x, y As Integer
        Dim tmpIdxName, NewIndexName As String
        Dim fld As Field
        Dim idx As Index
        Dim TmpIdxList() As String
        Dim newIdxName As String

        tmpTbl = CurDb.TableDefs.Item(CurTableName)
        With tmpTbl
            If .Indexes.Count > 0 Then
                ReDim TmpIdxList(-1)
                ' The loop bound is evaluated once at the start, so indexes appended during the
                ' loop are not counted in it.
                For x = 0 To .Indexes.Count - 1
                    For y = 0 To .Indexes.Item(x).Fields.Count - 1
                        If .Indexes.Item(x).Fields(y).Name = OldFieldName Then
                            Try
                                newIdxName = .Indexes.Item(x).Name
                                If (newIdxName = OldFieldName) Then
                                    newIdxName = NewFieldName
                                End If
                                ' Renaming first frees the original name so the new index can take
                                ' it while the old one still exists; for the index at position 2
                                ' the temporary name is "OldIndex2".
                                .Indexes.Item(x).Name = "OldIndex" & x
                                idx = .CreateIndex(newIdxName)
                                ' .Indexes(x) still refers to the renamed original here; its field
                                ' list is copied into idx with the old field swapped for the new
                                ' one.
                                For Each fld In .Indexes(x).Fields
                                    If fld.Name = OldFieldName Then
                                        tmpFld = idx.CreateField(NewFieldName)
                                    Else
                                        tmpFld = idx.CreateField(fld.Name)
                                    End If
                                    idx.Fields.Append(tmpFld)
                                Next
                                idx.Primary = .Indexes.Item(x).Primary
                                idx.Required = .Indexes.Item(x).Required
                                idx.Unique = .Indexes.Item(x).Unique
                                .Indexes.Append(idx)
                                ReDim Preserve TmpIdxList(UBound(TmpIdxList) + 1)
                                TmpIdxList(UBound(TmpIdxList)) = "OldIndex" & x
                            Catch ex As Exception
                                MsgBox("Problems")
                            End Try
                        End If
                    Next
                Next

                ' Deletion runs after the scan so index positions do not shift during it; a failed
                ' delete is reported and the rest still go ahead.
                For Each tmpIdxName In TmpIdxList
                    If Not tmpIdxName = "" Then
                        Try
                            .Indexes.Delete(tmpIdxName)
                        Catch ex As Exception
                            MsgBox("Could not delete index: " & tmpIdxName)
                        End Try
                    End If
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Follows the same rename, recreate and delete steps as ModifyFieldsInIndex, except that the
    ''' index field it matches and replaces is the one literally named "OldField", OldFieldName only
    ''' decides whether the index name changes, and Unique is not copied to the new index.
    ''' </summary>
    Public Sub ModifyFieldsInIndex_Old(ByVal OldFieldName As String, ByVal NewFieldName As String)
        Dim tmpTbl As TableDef
        Dim tmpFld As Field
        Dim x, y As Integer
        Dim tmpIdxName, NewIndexName As String
        Dim fld As Field
        Dim idx As Index
        Dim TmpIdxList() As String
        Dim newIdxName As String

        tmpTbl = CurDb.TableDefs.Item(CurTableName)
        With tmpTbl
            If .Indexes.Count > 0 Then
                ReDim TmpIdxList(-1)
                For x = 0 To .Indexes.Count - 1
                    For y = 0 To .Indexes.Item(x).Fields.Count - 1
                        If .Indexes.Item(x).Fields(y).Name = "OldField" Then
                            Try
                                newIdxName = .Indexes.Item(x).Name
                                If (newIdxName = OldFieldName) Then
                                    newIdxName = NewFieldName
                                End If
                                .Indexes.Item(x).Name = "OldIndex" & x
                                idx = .CreateIndex(newIdxName)
                                For Each fld In .Indexes(x).Fields
                                    If fld.Name = "OldField" Then
                                        tmpFld = idx.CreateField(NewFieldName)
                                    Else
                                        tmpFld = idx.CreateField(fld.Name)
                                    End If
                                    idx.Fields.Append(tmpFld)
                                Next
                                idx.Primary = .Indexes.Item(x).Primary
                                idx.Required = .Indexes.Item(x).Required
                                .Indexes.Append(idx)
                                ReDim Preserve TmpIdxList(UBound(TmpIdxList) + 1)
                                TmpIdxList(UBound(TmpIdxList)) = "OldIndex" & x
                            Catch ex As Exception
                                MsgBox("Problems")
                            End Try
                        End If
                    Next
                Next

                For Each tmpIdxName In TmpIdxList
                    If Not tmpIdxName = "" Then
                        Try
                            .Indexes.Delete(tmpIdxName)
                        Catch ex As Exception
                            MsgBox("Could not delete index: " & tmpIdxName)
                        End Try
                    End If
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' True when FieldName, ignoring case, equals one of three column values (FileNmeFld,
    ''' Path_Field, Reserved1) in the first View_Map row for CurTableName. No View_Map table, no
    ''' matching row, or any error gives False.
    ''' </summary>
    Public Function FieldIsUsedInViewMap(ByVal FieldName As String) As Boolean
        Dim tmpRs As Recordset = Nothing
        Dim tmpStr As String
        Dim FileNameFld, PathField, Reserved1Field As String
        Dim retVal As Boolean

        FileNameFld = ""
        PathField = ""
        Reserved1Field = ""

        Try
            If TableExistsInThisDB(CurDb, "View_Map") = False Then
                Return False
            End If
            tmpStr = "Select * From [View_Map] Where [TableName] Like '" & Replace(CurTableName, "'", "''") & "'"
            tmpRs = CurDb.OpenRecordset(tmpStr, RecordsetTypeEnum.dbOpenDynaset)
            If (tmpRs.RecordCount > 0) Then
                tmpRs.MoveFirst()
                ' Null columns stay as empty strings so they can be compared without raising.
                If tmpRs.Fields("FileNmeFld").Value IsNot DBNull.Value Then
                    FileNameFld = tmpRs.Fields("FileNmeFld").Value
                End If
                If tmpRs.Fields("Path_Field").Value IsNot DBNull.Value Then
                    PathField = tmpRs.Fields("Path_Field").Value
                End If
                If tmpRs.Fields("Reserved1").Value IsNot DBNull.Value Then
                    Reserved1Field = tmpRs.Fields("Reserved1").Value
                End If

                ' Select Case tries the cases in order against the lowered FieldName and returns
                ' on the first equal one.
                Select Case LCase(FieldName)
                    Case LCase(FileNameFld)
                        Return True
                    Case LCase(PathField)
                        Return True
                    Case LCase(Reserved1Field)
                        Return True
                End Select
            End If

            Return False

        Catch ex As Exception
            Return False
        Finally
            If tmpRs IsNot Nothing Then tmpRs.Close()
        End Try

    End Function

    ''' <summary>
    ''' Points the first View_Map row for CurTableName at NewFieldName where that row names
    ''' OldFldName. The comparison is case-sensitive, and Select Case stops at the first match, so
    ''' if FileNmeFld and Path_Field both hold the old name only FileNmeFld is changed.
    ''' </summary>
    Public Sub FixViewMapForField(ByVal OldFldName As String, ByVal NewFieldName As String)
        Dim tmpRs As Recordset = Nothing
        Dim tmpStr As String
        Dim FileNameFld, PathField, Reserved1Field As String

        FileNameFld = ""
        PathField = ""
        Reserved1Field = ""
        Try

            If TableExistsInThisDB(CurDb, "View_Map") = False Then
                Exit Sub
            End If

            tmpStr = "Select * From [View_Map] Where [TableName] Like '" & Replace(CurTableName, "'", "''") & "'"
            tmpRs = CurDb.OpenRecordset(tmpStr, RecordsetTypeEnum.dbOpenDynaset)
            If (tmpRs.RecordCount > 0) Then
                tmpRs.MoveFirst()
                If tmpRs.Fields("FileNmeFld").Value IsNot DBNull.Value Then
                    FileNameFld = tmpRs.Fields("FileNmeFld").Value
                End If
                If tmpRs.Fields("Path_Field").Value IsNot DBNull.Value Then
                    PathField = tmpRs.Fields("Path_Field").Value
                End If
                If tmpRs.Fields("Reserved1").Value IsNot DBNull.Value Then
                    Reserved1Field = tmpRs.Fields("Reserved1").Value
                End If
                Select Case OldFldName
                    Case FileNameFld
                        tmpRs.Edit()
                        tmpRs.Fields.Item("FileNmeFld").Value = NewFieldName
                        tmpRs.Update()
                        FileNameFld = NewFieldName
                    Case PathField
                        tmpRs.Edit()
                        tmpRs.Fields.Item("Path_Field").Value = NewFieldName
                        tmpRs.Update()
                        PathField = NewFieldName
                    Case Reserved1Field
                        tmpRs.Edit()
                        tmpRs.Fields.Item("Reserved1").Value = NewFieldName
                        tmpRs.Update()
                        Reserved1Field = NewFieldName
                End Select

            End If
            tmpRs.Close()
            tmpRs = Nothing

        Catch ex As Exception
            HandleError(True, ex, , "FixViewMapForField")
            If Not tmpRs Is Nothing Then tmpRs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Moves the first View_Map row for OldTableName over to NewTableName; any other matching rows
    ''' are left as they are.
    ''' </summary>
    Public Sub FixViewMapForTable(ByVal OldTableName As String, ByVal NewTableName As String)
        Dim tmpRs As Recordset = Nothing
        Dim tmpStr As String
        Dim FileNameFld, PathField As String

        FileNameFld = ""
        PathField = ""
        Try

            If TableExistsInThisDB(CurDb, "View_Map") = False Then
                Exit Sub
            End If

            tmpStr = "Select * From [View_Map] Where [TableName] Like '" & Replace(OldTableName, "'", "''") & "'"
            tmpRs = CurDb.OpenRecordset(tmpStr, RecordsetTypeEnum.dbOpenDynaset)
            If (tmpRs.RecordCount > 0) Then
                tmpRs.MoveFirst()
                tmpRs.Edit()
                tmpRs.Fields.Item("TableName").Value = NewTableName
                tmpRs.Update()

            End If
            tmpRs.Close()
            tmpRs = Nothing

        Catch ex As Exception
            HandleError(True, ex, , "FixViewMapForTable")
            If Not tmpRs Is Nothing Then tmpRs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Carries a field rename into LookupFile: rows of CurTableName's "_U" and "_L" tables and of
    ''' Attr_Map that name OldFldName are rewritten to NewFieldName, so CurTableName must still name
    ''' the table that owns the field.
    ''' </summary>
    Public Sub FixLookupAndAttributeData(ByVal OldFldName As String, ByVal NewFieldName As String)
        Dim tmpDb As Database = Nothing
        Dim LookupTable As String
        Dim criteria As String
        Dim Lookup1Rs, Lookup2Rs As Recordset

        Try

            If File.Exists(LookupFile) Then
                tmpDb = dbEng.OpenDatabase(LookupFile)

                LookupTable = CurTableName & "_U"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    ' In the "_U" table only the first matching row is changed; the "_L" and
                    ' Attr_Map loops below change every matching row.
                    criteria = "Select * From [" & LookupTable & "] Where [FieldName] Like '" & Replace(OldFldName, "'", "''") & "'"
                    Lookup1Rs = tmpDb.OpenRecordset(criteria, RecordsetTypeEnum.dbOpenDynaset)
                    If Lookup1Rs.RecordCount > 0 Then
                        Lookup1Rs.MoveFirst()
                        Lookup1Rs.Edit()
                        Lookup1Rs.Fields.Item("FieldName").Value = NewFieldName
                        Lookup1Rs.Update()
                    End If
                    Lookup1Rs.Close()
                End If
                LookupTable = CurTableName & "_L"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    criteria = "Select * From [" & LookupTable & "] Where [FieldName] Like '" & Replace(OldFldName, "'", "''") & "'"
                    Lookup1Rs = tmpDb.OpenRecordset(criteria, RecordsetTypeEnum.dbOpenDynaset)
                    If Lookup1Rs.RecordCount > 0 Then
                        Lookup1Rs.MoveFirst()
                        While Not Lookup1Rs.EOF
                            ' Each row needs Edit before the assignment and Update after it;
                            ' MoveNext then carries on through the same dynaset.
                            Lookup1Rs.Edit()
                            Lookup1Rs.Fields.Item("FieldName").Value = NewFieldName
                            Lookup1Rs.Update()
                            Lookup1Rs.MoveNext()
                        End While
                    End If
                    Lookup1Rs.Close()
                End If

                LookupTable = "Attr_Map"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    criteria = "Select * From [Attr_Map] Where [Table_Name] Like '" & Replace(CurTableName, "'", "''") & "' And [Field_Name] Like '" & Replace(OldFldName, "'", "''") & "'"
                    Lookup2Rs = tmpDb.OpenRecordset(criteria, RecordsetTypeEnum.dbOpenDynaset)
                    If Lookup2Rs.RecordCount > 0 Then
                        Lookup2Rs.MoveFirst()
                        While Not Lookup2Rs.EOF
                            Lookup2Rs.Edit()
                            Lookup2Rs.Fields.Item("Field_Name").Value = NewFieldName
                            Lookup2Rs.Update()
                            Lookup2Rs.MoveNext()
                        End While
                    End If
                    Lookup2Rs.Close()
                End If

            End If
        Catch ex As Exception
            HandleError(True, ex, , "FixLookupData")
        Finally
            If Not tmpDb Is Nothing Then tmpDb.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Carries a table rename into LookupFile by renaming the "_U" and "_L" lookup tables and
    ''' updating Table_Name in every Attr_Map row for OldTableName.
    ''' </summary>
    Public Sub FixLookupAndAttributeDataForTable(ByVal OldTableName As String, ByVal NewTableName As String)
        Dim tmpDb As Database = Nothing
        Dim LookupTable As String
        Dim criteria As String
        Dim Lookup1Rs, Lookup2Rs As Recordset

        Try

            If File.Exists(LookupFile) Then
                tmpDb = dbEng.OpenDatabase(LookupFile)

                LookupTable = OldTableName & "_U"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    ' Setting a TableDef's Name renames the table inside the lookup file directly.
                    tmpDb.TableDefs.Item(LookupTable).Name = NewTableName & "_U"
                End If
                LookupTable = CurTableName & "_L"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    tmpDb.TableDefs.Item(LookupTable).Name = NewTableName & "_L"
                End If

                LookupTable = "Attr_Map"
                If TableExistsInThisDB(tmpDb, LookupTable) Then
                    criteria = "Select * From [Attr_Map] Where [Table_Name] Like '" & Replace(OldTableName, "'", "''") & "'"
                    Lookup2Rs = tmpDb.OpenRecordset(criteria, RecordsetTypeEnum.dbOpenDynaset)
                    If Lookup2Rs.RecordCount > 0 Then
                        Lookup2Rs.MoveFirst()
                        While Not Lookup2Rs.EOF
                            Lookup2Rs.Edit()
                            Lookup2Rs.Fields.Item("Table_Name").Value = NewTableName
                            Lookup2Rs.Update()
                            Lookup2Rs.MoveNext()
                        End While
                    End If
                    Lookup2Rs.Close()
                End If

            End If
        Catch ex As Exception
            HandleError(True, ex, , "FixLookupData")
        Finally
            If Not tmpDb Is Nothing Then tmpDb.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Renames to NewFieldName each index of CurTableName that contains a field named OldFieldName
    ''' and is itself named OldFieldName; matching is case-sensitive and the fields inside the index
    ''' are not touched.
    ''' </summary>
    Public Sub ModifyIndexName(ByVal OldFieldName As String, ByVal NewFieldName As String)
        Dim tmpTbl As TableDef
        Dim x, y As Integer
        Dim newName As String

        tmpTbl = CurDb.TableDefs.Item(CurTableName)
        With tmpTbl
            If .Indexes.Count > 0 Then
                For x = 0 To .Indexes.Count - 1
                    For y = 0 To .Indexes.Item(x).Fields.Count - 1
                        If .Indexes.Item(x).Fields(y).Name = OldFieldName Then

                            newName = .Indexes.Item(x).Name
                            If newName = OldFieldName Then
                                .Indexes.Item(x).Name = NewFieldName
                            End If
                        End If
                    Next
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Case-insensitive test for a user table; system tables are skipped by their dbSystemObject
    ''' attribute bit, so asking for "MSysObjects" gives False. A Nothing database or any other
    ''' error also gives False.
    ''' </summary>
    Public Function TableExistsInThisDB(ThisDB As Database, NameOfTable As String) As Boolean
        Dim tmpTbl As TableDef

        Try
            For Each tmpTbl In ThisDB.TableDefs
                If (tmpTbl.Attributes And TableDefAttributeEnum.dbSystemObject) = 0 Then
                    If LCase(tmpTbl.Name) = LCase(NameOfTable) Then Return True
                End If
            Next
            DebugOutput("finished TableExistsInThisDB: " & CStr(TableExistsInThisDB))
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a timestamped entry to DBMS_DM_Error.log in LogFolder and, when DisplayMsg is True,
    ''' shows a message box. ErrorStr wins over the exception message for the logged Error text and
    ''' for the user message, and the full exception text is logged whenever there is one; in debug
    ''' mode the box shows that full text instead.
    ''' </summary>
    Public Sub HandleError(ByVal DisplayMsg As Boolean, ByVal exObj As Exception, Optional ByVal ErrorStr As String = "", Optional ByVal Procedure As String = "")
        Dim logFile, MsgStr, userMessage As String
        Dim errFS As FileStream
        Dim sw As StreamWriter

        userMessage = ""
        Try
            ' This Exit Sub leaves the whole routine, so without a log folder no message box
            ' appears either.
            If LogFolder = "" Then
                Exit Sub
            End If
            logFile = LogFolder & "DBMS_DM_Error.log"
            errFS = New System.IO.FileStream(logFile, System.IO.FileMode.OpenOrCreate)
            ' A file over 200000 bytes is deleted and started again so the log stays bounded.
            If errFS.Length > 200000 Then
                Try
                    errFS.Close()
                    File.Delete(logFile)
                    errFS = New System.IO.FileStream(logFile, System.IO.FileMode.OpenOrCreate)
                Catch ex As Exception
                    'File could not be deleted, maybe someone is reading it
                End Try
            End If

            MsgStr = Now.ToShortDateString & " " & Now.ToShortTimeString
            If Not Procedure = "" Then
                MsgStr = MsgStr & " Procedure: " & Procedure
            End If
            If Not ErrorStr = "" Then
                userMessage = ErrorStr
                MsgStr = MsgStr & " Error: " & ErrorStr
            ElseIf Not exObj Is Nothing Then
                MsgStr = MsgStr & " Error: " & exObj.Message
                userMessage = exObj.Message
            End If
            If Not exObj Is Nothing Then
                MsgStr = MsgStr & vbCrLf & " Debug: " & exObj.ToString
            End If
            MsgStr = MsgStr & vbCrLf

            sw = New StreamWriter(errFS)
            ' OpenOrCreate leaves the position at the start, so seeking to the end makes the write
            ' an append.
            errFS.Seek(0, SeekOrigin.End)
            sw.WriteLine(MsgStr)
            sw.Close()
            errFS.Close()
            If IsDebug Then
                If Not ErrorStr = "" Then
                    userMessage = "Error: " & ErrorStr
                ElseIf Not exObj Is Nothing Then
                    userMessage = "Error: " & exObj.Message
                End If
                DebugOutput(userMessage)
            End If

        Catch sx As System.Security.SecurityException
            ' Logging problems get their own box, and the display step below still runs.
            MsgboxA("No permission to write to error log file!")
        Catch ex As Exception
            MsgboxA("No permission to write to error log file!, " & ex.ToString)
        End Try

        Try
            If DisplayMsg Then
                If IsDebug Then
                    If Not exObj Is Nothing Then
                        userMessage = exObj.ToString
                    Else
                        userMessage = ErrorStr
                    End If
                Else
                    If Not ErrorStr = "" Then
                        userMessage = ErrorStr
                    ElseIf Not exObj Is Nothing Then
                        userMessage = exObj.Message
                    End If
                End If
                MsgboxA(userMessage)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Appends OutputStr to DBMS_DM_Progress.log in LogFolder, and only while IsDebug is True. The
    ''' text "clear", in any letter case, deletes the log and writes a header of timestamp, product
    ''' version, executable path and debugRev instead.
    ''' </summary>
    Public Sub DebugOutput(ByVal OutputStr As String)
        Dim logOut As FileStream
        Dim logFile As String
        Dim sw As StreamWriter

        Try
            If Not IsDebug Then Exit Sub
            logFile = LogFolder & "DBMS_DM_Progress.log"
            If LCase(OutputStr) = "clear" Then
                If File.Exists(logFile) Then Kill(logFile)
                OutputStr = Now
                OutputStr = OutputStr & vbCrLf & "Version: " & Application.ProductVersion
                OutputStr = OutputStr & vbCrLf & "EXE: " & Application.ExecutablePath
                OutputStr = OutputStr & vbCrLf & "DebugRev: " & debugRev
            Else
                OutputStr = OutputStr
            End If
            logOut = New System.IO.FileStream(logFile, System.IO.FileMode.OpenOrCreate)
            sw = New StreamWriter(logOut)
            logOut.Seek(0, SeekOrigin.End)
            sw.WriteLine(OutputStr)
            sw.Close()
            logOut.Close()

        Catch ex1 As System.Security.SecurityException
            ' A SecurityException turns debug mode off, so later calls stop trying to write.
            IsDebug = False
            'Can't write to file, set debug to false
        Catch ex As Exception
            'Some other error trying to write to file
        End Try
    End Sub

    ''' <summary>
    ''' Every box shown through this has AppTitle as its caption and a single OK button.
    ''' </summary>
    Public Sub MsgboxA(ByVal Msg As String)
        MsgBox(Msg, MsgBoxStyle.OkOnly, AppTitle)
    End Sub

    ''' <summary>
    ''' Plain holder for an index description as names and flags, with field names kept in the order
    ''' they were added.
    ''' </summary>
    Public Class Index_Structure
        Public IndexName As String
        Public FieldNames() As String
        Public Primary As Boolean
        Public Required As Boolean
        Public Unique As Boolean

        Public Sub New()
            ' ReDim to -1 gives an empty array with UBound -1, so the first AddField call fills
            ' slot 0.
            ReDim FieldNames(-1)
        End Sub

        Public Sub AddField(ByVal FieldName As String)
            ' Each call grows the array by one, copying the names already there.
            ReDim Preserve FieldNames(UBound(FieldNames) + 1)
            FieldNames(UBound(FieldNames)) = FieldName
        End Sub
    End Class

End Module
