' Bundles a default colour with standard and additional colour lists, both lists starting empty
' rather than Nothing.
Namespace Color
Public Class ColorGroup
    Public Property AdditionalColors() As IEnumerable(Of INamedColor) = New List(Of INamedColor)
    Public Property DefaultColor() As INamedColor
    Public Property StandardColors() As IEnumerable(Of INamedColor) = New List(Of INamedColor)
End Class
End Namespace
