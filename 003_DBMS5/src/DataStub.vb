''' <summary>
''' Empty default hooks. Each one leaves the viewer's normal behaviour unchanged until custom data
''' code fills it in.
''' </summary>
Module DataStub

    'This file contains all the data stubs the Data Inteface requires.
    'However, these subs/functions can actually go wherever there're needed
    'Feel free to remove this file IF you have a place holder for all these
    'Data Stubs.  This file serves no purpose other than to give you a template
    'of all the required Data subs that will be called.

    'NOTE:  It is also possible to remove any of the FLEvents you don't need here.
    '       You can also move the logic to trap these events elsewhere as long as the FLEvent
    '       dispatcher can find it.

    Public Sub Data_FLEvent(ByVal ChannelNo As Integer, ByVal EventNumber As Integer, ByVal EventData As Integer)
        'This is the only stub required by Menu Interface.
        'Note: This sub is only used if you don't have any other place to hold it
    End Sub

    ''' <summary>
    ''' Returning CurrentTitle unchanged keeps the existing title.
    ''' </summary>
    Public Function Data_GetAppTitle(ByVal CurrentTitle As String) As String
        'If you return something here this will be the new title
        'otherwise, it will be the CurrentTitle
        Return CurrentTitle
    End Function


    Public Sub Data_ClearPickMode()
        'Optional
    End Sub

    Public Sub Data_ShutDown()
        'Optional
    End Sub

    Public Sub Data_ToolClicked(ByVal e As DevComponents.DotNetBar.ButtonItem)
        'Data Defined Tools
    End Sub

    Public Sub Data_UpdateToolStatus(ByVal IsViewingFile As Integer)
        'This sub will be called when some general tool status updates are available
    End Sub

    ''' <summary>
    ''' The ByRef outputs are left untouched, so callers get back the values they passed in.
    ''' </summary>
    Public Sub Data_GetRightClickMenuInfo(ByVal cmdIndex As Integer, ByRef FLCommand As Integer, ByRef thirdParam As Integer, ByRef MenuString As String, ByRef ImageIndex As Integer)
        'Right Click Menus
    End Sub

    ''' <summary>
    ''' MenuList is not changed, so no extra right-click entries are added.
    ''' </summary>
    Public Sub Data_AddRightClickMenusToList(ByRef MenuList() As Integer)
        'Right Click Menus
    End Sub

    ''' <summary>
    ''' Returning False leaves DefaultMenuList as it is and keeps the default menus.
    ''' </summary>
    Public Function Data_OverrideDefaultRightClickMenuCollection(ByRef DefaultMenuList() As Integer) As Boolean
        'Right Click Menus
        Return False
    End Function


    ''' <summary>
    ''' This runs again on each profile change, so any setup placed here must handle being repeated.
    ''' </summary>
    Public Sub Data_Initialize()
        'Method is called at startup and when the Proflie is changed
        'from the File menu.  Its purpose is for your code to perform any initializations.
    End Sub

    ''' <summary>
    ''' Nothing is added to pnlParentData, so the data options page stays empty.
    ''' </summary>
    Public Sub Data_GetOptions(ByVal pnlParentData As System.Windows.Forms.Panel, ByVal btnDataOpt As DevComponents.DotNetBar.ButtonItem)
        'ARGUMENTS:
        '   pnlParentData = Panel that you can add your own Options dialog to.
        '   btnDataOpt = Data Options Button(Item) on the Side Tab Bar of Profile Options Dialog.
        'PURPOSE: Called from the Profile Options Dialog to load your own
        'Options dialog.

    End Sub

    Public Sub Data_SetOptions()
        'PURPOSE: Data_GetOptions is called when the user clicks the
        'Options Data button on the Profile Options Dialog (only
        'if Data_GetOptions was previously called).  When the Profile
        'Options dialog is closed, all dialogs will enable a method
        ' that will now be executed. This is the "Set" part.
    End Sub

    Public Sub Data_CloseOptionsDlg()
        'PURPOSE: Profile Options Dialog will execute this sub when the dialog closes to
        '         be sure all dialogs are unloaded.
    End Sub

End Module
