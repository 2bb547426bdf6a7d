Namespace Color
    Public Interface INamedColor
        ''' <summary>
        ''' The name of the color.
        ''' </summary>
        Property Name As String

        ''' <summary>
        ''' The displayed color. This is a string to be interoperable with various types of models that can store this information.
        ''' </summary>
        Property HexColor As String
        Function GetName() As String
    End Interface
End Namespace
