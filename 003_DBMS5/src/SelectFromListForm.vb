' Modal list picker whose optional Add, Edit and Delete buttons maintain string entries typed into
' input boxes. Callers set AllowEdit and AllowOKButtonWithoutSelection before showing it. The
' first Activated event reads these settings to lay out the list and set the button states. Later
' selection changes keep OK, Edit and Delete in step with whether an item is selected. OK, Cancel
' and double-click set DialogResult and hide the form rather than close it, so the caller can
' still read the list and the selection afterwards.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms

Public Class SelectFromListForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private mAllowEdit As Boolean = False
    Public Property AllowEdit() As Boolean
        Get
            Return mAllowEdit
        End Get
        Set(ByVal Value As Boolean)
            mAllowEdit = Value
        End Set
    End Property

    ''' <summary>
    ''' Makes the layout in the Activated handler run only once, although the event fires each time
    ''' the form regains focus.
    ''' </summary>
    Private mFirstActivate As Boolean = True
    Private mAllowOKButtonWithoutSelection As Boolean = False
    Public Property AllowOKButtonWithoutSelection() As Boolean
        Get
            Return mAllowOKButtonWithoutSelection
        End Get
        Set(ByVal Value As Boolean)
            mAllowOKButtonWithoutSelection = Value
        End Set
    End Property

    Private Sub SelectFromListForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
    End Sub

    Private Sub SelectFromListForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a one-pixel frame just outside the list box on the form's surface. For example, a
        ' list at (10,7) sized 200x150 gets a 202x152 rectangle at (9,6).
        e.Graphics.DrawRectangle(Pens.CornflowerBlue, Me.ListBox1.Left - 1, Me.ListBox1.Top - 1, Me.ListBox1.Width + 2, Me.ListBox1.Height + 2)


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then
            Me.btnOK.Enabled = True
            Me.btnEdit.Enabled = True
            Me.btnDelete.Enabled = True
        Else
            ' With nothing selected, OK follows the caller's option, while Edit and Delete stay
            ' off because they need an item to act on.
            Me.btnOK.Enabled = mAllowOKButtonWithoutSelection
            Me.btnEdit.Enabled = False
            Me.btnDelete.Enabled = False

        End If

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' Ignores double-clicks on empty space unless the caller allows confirming without a
        ' selection.
        If ListBox1.SelectedIndex < 0 AndAlso Not mAllowOKButtonWithoutSelection Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub SelectFromListForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If mFirstActivate Then
            btnAdd.Enabled = True
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            btnOK.Enabled = mAllowOKButtonWithoutSelection

            ' Turned off so that the height computed below is applied exactly instead of being
            ' rounded to whole rows.
            ListBox1.IntegralHeight = False

            If lblHeader.Text = "" Then
                lblHeader.Visible = False
                ListBox1.Top = 7
            End If

            If mAllowEdit Then
                ' Stretches the list to 8 pixels above the edit buttons. With btnAdd.Top at 200
                ' and the list at 7, the height becomes 200 - 7 - 8 = 185.
                ListBox1.Height = btnAdd.Top - ListBox1.Top - 8
                btnAdd.Visible = True
                btnEdit.Visible = True
                btnDelete.Visible = True
            Else
                ' Without the edit buttons, the list reaches to 4 pixels above OK.
                ListBox1.Height = btnOK.Top - ListBox1.Top - 4
                btnAdd.Visible = False
                btnEdit.Visible = False
                btnDelete.Visible = False
            End If
        End If

        mFirstActivate = False
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim NewURL As String

        NewURL = InputBox("Internet Address:", "Add Internet Address")

        ' InputBox returns an empty string when cancelled, so an empty entry adds nothing.
        If NewURL = "" Then

        Else
            ListBox1.Items.Add(NewURL)
        End If

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim NewURL As String

        If ListBox1.SelectedIndex >= 0 Then

            NewURL = InputBox("Internet Address:", "Edit Internet Address", CStr(ListBox1.Items(ListBox1.SelectedIndex)))

            If NewURL = "" Then

            Else
                ListBox1.Items(ListBox1.SelectedIndex) = NewURL
            End If

        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If ListBox1.SelectedIndex >= 0 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        End If
    End Sub
End Class
