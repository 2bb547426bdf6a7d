Option Explicit On
Namespace Color
''' <summary>
''' generic named color
''' </summary>
Public Class NamedColor
    Inherits BaseNamedColor
    ''' <summary>
    ''' creates a new instance of <see cref="NamedColor"/>
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' creates a new instance of <see cref="NamedColor"/>
    ''' </summary>
    ''' <param name="name">the name of the color</param>
    ''' <param name="hexColor">the html color hex code (e.g. #fff123)</param>
    Public Sub New(name As String, hexColor As String)
        ' Both values are stored as given, with no format check on the hex code.
        Me.Name = name
        Me.HexColor = hexColor
    End Sub

    ''' <summary>
    ''' returns the color name
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Returns Name directly rather than through GetName, so a subclass overriding GetName does
        ' not change this text.
        Return Name
    End Function

End Class
End Namespace
