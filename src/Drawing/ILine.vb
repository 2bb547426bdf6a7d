' Declares the line contract over Point2D endpoints: length and angle, a midpoint, intersection
' tests against another line or a pair of points, a point-on-line test with a default tolerance of
' 0.001, and the line's vector with its two normals.
Imports GARTERO.Shared.Drawing

Namespace Drawing
    ''' <summary>
    ''' Interface for accessing Geometry.Line
    ''' </summary>
    Public Interface ILine

#Region " Properties "
        Property Start As Point2D
        Property [End] As Point2D
        ReadOnly Property MidPoint As Point2D
#End Region

#Region " Methods "
        Function Angle() As Double
        Function Length() As Double
        Function DoesLineIntersect(line As Line, ByRef intersectionPoint As Point2D) As Boolean
        Function DoesLineIntersect(startPoint As Point2D, endPoint As Point2D, ByRef intersectionPoint As Point2D) As Boolean
        Function IsPointOnLine(pt As Point2D, Optional precision As Double = 0.001) As Boolean
        Function GetVector() As Vec2
        Function GetNormal1() As Vec2
        Function GetNormal2() As Vec2
#End Region

    End Interface
End Namespace
