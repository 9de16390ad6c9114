Imports System.Reflection

Public Class FontSelectionTests

    ' The options panel's "Set Display Font for Fields" link opens the font dialog; the font
    ' chosen there and confirmed with OK becomes the field font.
    <Fact>
    Public Sub DisplayFontLinkStoresTheFontChosenInTheDialog()
        ' frmMain is created only when no Form1 exists yet in the process, so one made earlier is
        ' reused.
        If frmMain Is Nothing Then frmMain = New Form1
        ' Both values differ from what the dialog is driven to pick (the last font and size 14),
        ' so the asserts can only pass if the dialog's choice was stored.
        gDB.FieldFontName = "none"
        gDB.FieldFontSize = 9
        Dim Parent As New Panel
        Dim Options As New DBMS_OptionsClass(Parent, New DevComponents.DotNetBar.ButtonItem)
        Dim Link As Label = FindLabel(Parent, "Set Display Font for Fields")

        Dim Chosen As String = Nothing
        ' The dialog is modal, so the OnClick call below does not return until it closes; this
        ' timer ticks on the same thread's message loop meanwhile, checking every 100 ms until the
        ' dialog is visible.
        Dim Driver As New Timer With {.Interval = 100}
        AddHandler Driver.Tick,
            Sub()
                Dim Dialog = Application.OpenForms.OfType(Of FontSelectionForm)().FirstOrDefault()
                If Dialog Is Nothing OrElse Not Dialog.Visible Then Exit Sub
                ' Stopped before clicking OK so the handler acts once and does not run again while
                ' the dialog closes.
                Driver.Stop()
                Dialog.lstFont.SelectedIndex = Dialog.lstFont.Items.Count - 1
                Dialog.lstSize.SelectedIndex = Dialog.lstSize.Items.IndexOf(14)
                Chosen = CStr(Dialog.lstFont.SelectedItem)
                Dialog.btnOK.PerformClick()
            End Sub
        Driver.Start()
        ' OnClick is protected, so it is reached through reflection; it raises the label's Click
        ' event as a mouse click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Link, {EventArgs.Empty})
        Driver.Dispose()

        Assert.Equal(Chosen, gDB.FieldFontName)
        Assert.Equal(14.0F, gDB.FieldFontSize)
    End Sub

    Private Function FindLabel(ByVal Parent As Control, ByVal Text As String) As Label
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is Label AndAlso Child.Text = Text Then Return CType(Child, Label)
            Dim Found As Label = FindLabel(Child, Text)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

End Class
