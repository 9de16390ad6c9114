''' <summary>
''' Handler shape for a DDE command string received from a sender object.
''' </summary>
Public Delegate Sub DDE_ExecuteReceivedDelegate(ByVal sender As Object, ByVal DDECommandString As String)
