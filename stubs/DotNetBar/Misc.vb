' Stand-in for the DevComponents DotNetBar UI library: the renderer colour table (Rendering) and
' the image-and-text combo entry (Editors.ComboItem).
Namespace DevComponents.DotNetBar.Rendering

    Public Class CheckBoxColors
        Public Property Text As Color = SystemColors.ControlText
    End Class

    Public Class CheckBoxItemColorTable
        Public ReadOnly Property [Default] As New CheckBoxColors
    End Class

    Public Class Office2007ColorTable
        Public ReadOnly Property CheckBoxItem As New CheckBoxItemColorTable
    End Class

    Public Class Office2007Renderer
        Public ReadOnly Property ColorTable As New Office2007ColorTable
    End Class

    Public NotInheritable Class GlobalManager
        Private Sub New()
        End Sub
        Public Shared Property Renderer As New Office2007Renderer()
    End Class

End Namespace

Namespace DevComponents.Editors

    ''' <summary>A combo box entry with text, image and a value; the box shows Text.</summary>
    Public Class ComboItem
        Public Property Text As String = ""
        Public Property Image As Image
        Public Property Tag As Object

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

End Namespace
