Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True, so the form counts as loading until something sets it False.
    ''' </summary>
    Dim mInFormLoad As Boolean = True
    Dim mSwitchingPage As Boolean = False
    ''' <summary>
    ''' Starts True because Activated is raised on every return of focus, not only the first
    ''' showing.
    ''' </summary>
    Dim FirstActivate As Boolean = True

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Logging must come before InitializeComponent only if it touches no control; every WithEvents
    ''' field is still Nothing here.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        DebugOutput("OptionsDialog: In sub New")
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no component needing disposal; with
        ' disposing False (finalizer path) other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always call the base, even when components is Nothing: it disposes the child controls
        ' and releases the window handle.
        MyBase.Dispose(disposing)
    End Sub

End Class
