''' <summary>
''' Lets the user pick an export format, offering every format configured in the user settings when
''' constructed for vector data and only raster formats otherwise. On load, FillFormatListFromINI
''' turns each numbered setting entry into an ExportTypesItem and remembers the index matching
''' gVars.LastExportType. Two configuration values then fill the height and line-width boxes, and
''' that index is selected. Selecting an item builds the target file name and enables the settings
''' group only when vector data is exported to a raster format. OK and Cancel set DialogResult and
''' hide the form instead of closing it.
''' </summary>
Public Class ExportForm
    Private mIsVector As Boolean
    Private UseThisListIndex As Int32 = 0

    Public Sub New(ByVal IsVector As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mIsVector = IsVector
    End Sub

    ''' <summary>
    ''' Reads keys export1, export2 and so on up to export200, stopping at the first empty value.
    ''' Entries without exactly three comma-separated fields are skipped, so "PNG
    ''' image,toraster,.png" is kept but "PNG image,.png" is not.
    ''' </summary>
    Private Sub FillFormatListFromINI(ByRef ThisList As ListBox)
        ThisList.Items.Clear()

        For i As Int32 = 1 To 200
            Dim val As String = FLUser.ReadString("export" & i, "")
            If val = "" Then Exit For

            Dim values As String() = val.Split(","c)
            'values(0) = on screen name
            'values(1) = raster/vector 
            'values(2) = desired extension

            If UBound(values) = 2 Then
                ' The raster/vector tag is compared case-insensitively, so "ToRaster" also counts
                ' as raster.
                If mIsVector Then
                    ThisList.Items.Add(New ExportTypesItem(values(0), values(1), values(2)))
                Else
                    If LCase$(values(1)) = "toraster" Then
                        ThisList.Items.Add(New ExportTypesItem(values(0), values(1), values(2)))
                    End If
                End If

                'is this item the last export item we did?
                If LCase$(values(2)) = gVars.LastExportType AndAlso (mIsVector OrElse LCase$(values(1)) = "toraster") Then
                    ' The condition repeats the mode filter so the index only points at an item
                    ' that was actually added. If several entries match, the last one wins, and if
                    ' none match the index stays 0.
                    UseThisListIndex = ThisList.Items.Count - 1
                End If
            End If
        Next

    End Sub

    Private Sub ExportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor

        Me.Text = "Select Export Type"
        Dim Setting As New System.Text.StringBuilder(50)
        Dim SettingIntVal As Int32

        Try
            ' The ".bmp" default gives a first-time user a match, provided a configured extension
            ' is exactly ".bmp" in lower case.
            If gVars.LastExportType = "" Then gVars.LastExportType = ".bmp"

            FillFormatListFromINI(lstFormat)
            'if we did not add any items to the list box then tell 
            'the user and exit
            If lstFormat.Items.Count = 0 Then
                ' Hiding here leaves DialogResult unset, and the configuration reads and the
                ' initial selection are skipped.
                MsgboxA("There were no Export entries in your user settings!")
                btnOK.Enabled = False
                Me.Hide()
                Exit Sub
            End If

            ' Only the integer result is used, and the same variable is reused for item 49.
            DBMS_Main.FLAPI.GetFLConfig(gChannel, 48, SettingIntVal, Setting)
            txtHeight.Text = SettingIntVal.ToString

            DBMS_Main.FLAPI.GetFLConfig(gChannel, 49, SettingIntVal, Setting)
            txtLineWidth.Text = SettingIntVal.ToString

            ' Setting the index raises SelectedIndexChanged, which fills txtTo before the user
            ' does anything.
            lstFormat.SelectedIndex = UseThisListIndex
        Catch ex As Exception
            HandleError(True, ex, "", "ExportForm_Load")
        End Try
    End Sub

    Private Sub lstFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFormat.SelectedIndexChanged
        Dim ObjListBox As ListBox = CType(sender, ListBox)
        If ObjListBox.SelectedIndex <= -1 Then Exit Sub

        Dim LBItem As ExportTypesItem = CType(ObjListBox.SelectedItem, ExportTypesItem)
        ' Cuts the last four characters of the source name and appends the extension, so
        ' "site.dwg" with ".png" becomes "site.png". This is right only for a dot plus a
        ' three-letter extension.
        txtTo.Text = Strings.Left(txtFrom.Text, Len(txtFrom.Text) - 4) & LBItem.Ext

        If mIsVector = True And LBItem.IsRaster = True Then
            grpSettings.Enabled = True
        Else
            grpSettings.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub GroupPanel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupPanel1.Paint
        'dotnetbar group panel doesn't like this Listbox it seems
        Using borderPen As New Pen(Color.CornflowerBlue)
            ' Drawn one pixel outside the list box on every side.
            e.Graphics.DrawRectangle(borderPen, lstFormat.Left - 1, lstFormat.Top - 1, lstFormat.Width + 1, lstFormat.Height + 1)
        End Using
    End Sub
End Class

''' <summary>
''' ToString returns the display name, which is the text the ListBox shows for each entry.
''' </summary>
Public Class ExportTypesItem
    Private mDisplayStr As String
    Private mExt As String
    Private mFilter As String
    ''' <summary>
    ''' Filter comes before Ext, matching the field order in the settings entry.
    ''' </summary>
    Public Sub New(ByVal DisplayStr As String, ByVal Filter As String, ByVal Ext As String)
        mDisplayStr = DisplayStr
        mExt = Ext
        mFilter = Filter
    End Sub

    Public Property DisplayStr() As String
        Get
            Return mDisplayStr
        End Get
        Set(ByVal Value As String)
            mDisplayStr = Value
        End Set
    End Property

    Public Property Ext() As String
        Get
            Return mExt
        End Get
        Set(ByVal Value As String)
            mExt = Value
        End Set
    End Property

    Public ReadOnly Property IsRaster() As Boolean
        Get
            ' Any tag other than toraster or tovector makes both IsRaster and IsVector False.
            If LCase$(mFilter) = "toraster" Then Return True Else Return False
        End Get
    End Property

    Public ReadOnly Property IsVector() As Boolean
        Get
            If LCase$(mFilter) = "tovector" Then Return True Else Return False
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return mDisplayStr
    End Function
End Class
