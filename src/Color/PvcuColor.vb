' Shared read-only NamedColor instances for PVCu frames; GetStandardPvcuFrameColors lists every
' one of them and GetDefaultPvcuFrameColor returns White. They are distinct objects from the
' same-named CompositeColor fields, even where the hex codes match.
Namespace Color
Public Class PvcuColor

    Public Shared ReadOnly AnthraciteGrey As New NamedColor("Anthracite Grey", "#383E42")
    Public Shared ReadOnly Black As New NamedColor("Black", "#151C1E")
    Public Shared ReadOnly ChartwellGreen As New NamedColor("Chartwell Green", "#92CFB2")
    Public Shared ReadOnly Cream As New NamedColor("Cream", "#FFF2C7")
    Public Shared ReadOnly GoldenOak As New NamedColor("Golden Oak", "#8C5A38")
    Public Shared ReadOnly IrishOak As New NamedColor("Irish Oak", "#93734D")
    Public Shared ReadOnly Rosewood As New NamedColor("Rosewood", "#65000B")
    Public Shared ReadOnly White As New NamedColor("White", "#F8F6F7")
    Public Shared ReadOnly WhiteFoil As New NamedColor("White Foil", "#F3F3F1")

End Class
End Namespace
