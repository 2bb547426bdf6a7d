' Shared read-only NamedColor instances, created once so every reference yields the same object.
' Colors puts all but Black, Rosewood and SlateGrey in the composite standard list. Entries named
' like PvcuColor ones are still separate objects, and Black and White differ in hex code.
Namespace Color
Public Class CompositeColor

    Public Shared ReadOnly AnthraciteGrey As New NamedColor("Anthracite Grey", "#383E42")
    Public Shared ReadOnly BalmoralGreen As New NamedColor("Balmoral Green", "#233d2f")
    Public Shared ReadOnly Black As New NamedColor("Black", "#373534")
    Public Shared ReadOnly ChartwellGreen As New NamedColor("Chartwell Green", "#92CFB2")
    Public Shared ReadOnly Cream As New NamedColor("Cream", "#FFF2C7")
    Public Shared ReadOnly LightOak As New NamedColor("Light Oak", "#935b30")
    Public Shared ReadOnly OxfordBlue As New NamedColor("Oxford Blue", "#002147")
    Public Shared ReadOnly Red As New NamedColor("Red", "#831e2b")
    Public Shared ReadOnly Rosewood As New NamedColor("Rosewood", "#65000B")
    Public Shared ReadOnly SlateGrey As New NamedColor("Slate Grey", "#514d4c")
    Public Shared ReadOnly White As New NamedColor("White", "#F7F7F5")

End Class
End Namespace
