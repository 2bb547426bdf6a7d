' Declares the polygon contract: segments are reached by index, either as a raw Double array or as
' an ILine, and points are tested against the perimeter or interior with a default tolerance of
' 0.0001.
Namespace Drawing
    ''' <summary>
    ''' Interface for accessing Geometry.Polygon
    ''' </summary>
    Public Interface IPoly

#Region " Methods "
        Function SegmentCount() As Integer
        Function GetSegment(index As Integer) As Double()
        Function GetLine(index As Integer) As ILine
        Function IsPointOnPerimeter(x As Double, y As Double, Optional precision As Double = 0.0001) As Boolean
        Function IsPointOnPerimeter(pt As Point2D, Optional precision As Double = 0.0001) As Boolean
        Function IsPointInside(x As Double, y As Double, Optional precision As Double = 0.0001) As Boolean
        Function IsPointInside(pt As Point2D, Optional precision As Double = 0.0001) As Boolean
#End Region

    End Interface
End Namespace
