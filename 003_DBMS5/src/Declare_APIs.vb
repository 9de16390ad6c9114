Imports System.Runtime.InteropServices

Module Declare_APIs
    Private Const FLEng_Dll As String = "fleng32.dll" 'FieldLink Engine (with MDI_Main.exe)
    Private Const Tools_Dll As String = "fltools32.dll" 'FLTools32.dll is part of FLBase32.exe

    ''' <summary>
    ''' String marshalling for the native declarations: CharSet.Unicode passes strings as UTF-16.
    ''' </summary>
    Public Const cSet As CharSet = CharSet.Unicode
    Public Const eSpell As Boolean = False 'True =release includes embedded spell checker

End Module
