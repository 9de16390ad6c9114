''' <summary>
''' Holds one public procedure whose empty body makes any call a no-op.
''' </summary>
Module Include
    Public Sub GetBuildType()

    End Sub

End Module
