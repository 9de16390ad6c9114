''' <summary>
''' Tree callback taking an Integer tree id and two Integer message parameters.
''' </summary>
Public Delegate Sub DirTreeSetTreeCallBack_Delegate(ByVal itree As Integer, ByVal WParam As Integer, ByVal lParam As Integer)
