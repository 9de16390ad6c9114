''' <summary>
''' Dialog for editing report header and footer text, where each group of buttons appends a
''' bracketed placeholder token to its text box. The OK and Cancel buttons only set the dialog
''' result and hide the form, so the instance and its text boxes stay available to whatever code
''' showed it.
''' </summary>
Public Class DBMS_ReportProperties
   Inherits System.Windows.Forms.Form

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

   End Sub

   ''' <summary>
   ''' Takes its icon from the main form and the shared background colour, matching the rest of the
   ''' application.
   ''' </summary>
   Private Sub DBMS_ReportProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

      Me.Icon = Module1.frmMain.Icon
      Me.BackColor = FormBackgroundColor

   End Sub


   ''' <summary>
   ''' The token is chosen by the sender's Name, so an unmatched name leaves str empty and appends
   ''' nothing. Text always goes at the end, e.g. "Page " plus btnH_PageNumber gives "Page
   ''' [PageNumber]".
   ''' </summary>
   Private Sub btnH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnH_Date.Click, btnH_Filter.Click, btnH_FLuser.Click, btnH_PageNumber.Click, btnH_Time.Click, btnH_WinUser.Click
      Dim btn As DevComponents.DotNetBar.ButtonItem = CType(sender, DevComponents.DotNetBar.ButtonItem)
      Dim str As String = ""

      Select Case btn.Name
         Case "btnH_Date"
            str = "[Date]"
         Case "btnH_Filter"
            str = "[Filter]"
         Case "btnH_FLuser"
            str = "[FLUserName]"
         Case "btnH_PageNumber"
            str = "[PageNumber]"
         Case "btnH_Time"
            str = "[Time]"
         Case "btnH_WinUser"
            str = "[WinUserName]"
      End Select

      txtHeader.AppendText(str)

   End Sub

   ''' <summary>
   ''' Mirrors btnH_Click for the footer, and its tokens must stay identical to the header's.
   ''' </summary>
   Private Sub btnF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF_Date.Click, btnF_Filter.Click, btnF_FLuser.Click, btnF_PageNumber.Click, btnF_Time.Click, btnF_WinUser.Click
      Dim btn As DevComponents.DotNetBar.ButtonItem = CType(sender, DevComponents.DotNetBar.ButtonItem)
      Dim str As String = ""

      Select Case btn.Name
         Case "btnF_Date"
            str = "[Date]"
         Case "btnF_Filter"
            str = "[Filter]"
         Case "btnF_FLuser"
            str = "[FLUserName]"
         Case "btnF_PageNumber"
            str = "[PageNumber]"
         Case "btnF_Time"
            str = "[Time]"
         Case "btnF_WinUser"
            str = "[WinUserName]"
      End Select

      txtFooter.AppendText(str)

   End Sub

   Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
      DialogResult = Windows.Forms.DialogResult.OK
      Me.Hide()
   End Sub

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      ' Edits made before Cancel are not undone, and they stay in the text boxes of the hidden
      ' form.
      DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Hide()
   End Sub
End Class
