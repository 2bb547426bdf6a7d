' Clips one segment against a polygon and appends the kept pieces to a list owned by the caller.
' TrimLine collects split points along the segment (its ends, polygon vertices lying on it, and
' crossings with polygon edges) and sorts them by distance from the start. It then keeps or drops
' each piece between neighbouring points according to whether its midpoint is inside the polygon.
' The OnBorder modes then add the stretches lying along polygon edges and merge adjoining pieces
' into them.
Namespace Drawing
''' <summary>
''' Defines methods to help trim lines
''' </summary>
Public Class TrimLines
    Inherits Object

    ''' <summary>
    ''' Stores a split point with its sortable distance from the segment start, which is used to
    ''' order the points and to detect duplicates.
    ''' </summary>
    Private Structure PointOnLine
        Public X As Double
        Public Y As Double
        Public Distance As Double
        Public IsInsideOrOnLine As Boolean
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}: {2}", Me.X, Me.Y, Me.Distance)
        End Function
    End Structure

    Enum TrimModeEnum
        ''' <summary>
        ''' Removes the portion of the line that is outside the polygon
        ''' </summary>
        ''' <remarks></remarks>
        Inclusive
        ''' <summary>
        ''' Removes the portion of the line that is inside the polygon
        ''' </summary>
        ''' <remarks></remarks>
        Exclusive
        ''' <summary>
        ''' Keeps the same interior pieces as Inclusive or Exclusive and also adds the parts that
        ''' lie along a polygon edge.
        ''' </summary>
        InclusiveOnBorder
        ExclusiveOnBorder
    End Enum

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Results are appended to lines, and in the OnBorder modes the border step can also merge or
    ''' remove lines that were in the list before the call.
    ''' </summary>
    Public Shared Sub TrimLine(ByVal poly As IPoly, ByVal startPoint As Point2D, ByVal endPoint As Point2D, ByVal trimMode As TrimModeEnum, ByRef lines As List(Of Line), Optional ByVal precision As Double = 0.00001)
        TrimLine(poly, startPoint.X, startPoint.Y, endPoint.X, endPoint.Y, trimMode, lines, precision)
    End Sub

    Public Shared Sub TrimLine(ByVal poly As IPoly, ByVal line As ILine, ByVal trimMode As TrimModeEnum, ByRef lines As List(Of Line), Optional ByVal precision As Double = 0.00001)
        TrimLine(poly, line.Start.X, line.Start.Y, line.End.X, line.End.Y, trimMode, lines, precision)
    End Sub

    Public Shared Sub TrimLine(ByVal poly As IPoly, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal trimMode As TrimModeEnum, ByRef lines As List(Of Line), Optional ByVal precision As Double = 0.00001)

        Dim pt1 As New Point2D(x1, y1)
        Dim pt2 As New Point2D(x2, y2)
        Dim li As New Line(pt1, pt2)

        Dim list As New List(Of PointOnLine)
        Dim pt1Inside As Boolean = poly.IsPointOnPerimeter(x1, y1, precision) OrElse poly.IsPointInside(x1, y1, precision)
        Dim pt2Inside As Boolean = poly.IsPointOnPerimeter(x2, y2, precision) OrElse poly.IsPointInside(x2, y2, precision)
        list.Add(New PointOnLine With {.X = x1, .Y = y1, .Distance = 0.0, .IsInsideOrOnLine = pt1Inside})
        list.Add(New PointOnLine With {.X = x2, .Y = y2, .Distance = Functions.DistanceForSorting(pt1, pt2), .IsInsideOrOnLine = pt2Inside})

        Dim lineOverlaps As Boolean = False

        For index = 0 To poly.SegmentCount - 1
            Dim polyLn As ILine = poly.GetLine(index)
            Dim pt1IsOnLn As Boolean = polyLn.IsPointOnLine(pt1, precision)
            Dim pt2IsOnLn As Boolean = polyLn.IsPointOnLine(pt2, precision)
            ' Both endpoints lying on one edge means the segment lies along that edge, so the
            ' split pass is skipped.
            If pt1IsOnLn AndAlso pt2IsOnLn Then
                'lines considered fully on top of each other
                lineOverlaps = True
                Exit For
            End If
            ' A point is added only when its distance does not exactly equal one already listed,
            ' which also keeps the endpoints from appearing twice.
            Dim polyLnStartOnLine As Boolean = li.IsPointOnLine(polyLn.Start, precision)
            Dim polyLnEndOnLine As Boolean = li.IsPointOnLine(polyLn.End, precision)
            If polyLnStartOnLine Then
                Dim dist As Double = Functions.DistanceForSorting(pt1, polyLn.Start)
                If Not list.Any(Function(x) x.Distance = dist) Then list.Add(New PointOnLine With {.X = polyLn.Start.X, .Y = polyLn.Start.Y, .Distance = dist, .IsInsideOrOnLine = True})
            End If
            If polyLnEndOnLine Then
                Dim dist As Double = Functions.DistanceForSorting(pt1, polyLn.End)
                If Not list.Any(Function(x) x.Distance = dist) Then list.Add(New PointOnLine With {.X = polyLn.End.X, .Y = polyLn.End.Y, .Distance = dist, .IsInsideOrOnLine = True})
            End If
            Dim pt As Point2D
            If Functions.DoesLineIntersect(polyLn.Start.X, polyLn.Start.Y, polyLn.End.X, polyLn.End.Y, x1, y1, x2, y2, pt) Then
                Dim dist As Double = Functions.DistanceForSorting(x1, y1, pt.X, pt.Y)
                If dist <> 0.0 AndAlso Not list.Any(Function(x) x.Distance = dist) Then list.Add(New PointOnLine With {.X = pt.X, .Y = pt.Y, .Distance = dist, .IsInsideOrOnLine = True})
            End If
        Next

        If Not lineOverlaps Then
            'should be sorted so closest to point1 is at the start of the list
            If list.Count > 1 Then
                list = list.OrderBy(Function(x) x.Distance).ToList
            Else
                lineOverlaps = True
            End If
            'Since the line is ordered by distance from point 1
            'we can systematically go through the line getting
            'segments that are either inside or outside the border 
            Dim prevDist As Double = Double.MinValue
            Dim prevPt As Point2D
            Dim firstPass As Boolean = False
            ' Example: square (0,0)-(10,10) and segment (-5,5)-(15,5) give split points at x = -5,
            ' 0, 10 and 15. Only the midpoint (5,5) is inside, so Inclusive keeps (0,5)-(10,5) and
            ' Exclusive keeps the two outer pieces.
            For Each item In list
                ' Distances within precision of each other are merged, so no zero-length piece is
                ' formed.
                If Not Mathematics.Functions.ApproxEquals(item.Distance, prevDist, precision) Then
                    Dim currPt = New Point2D(item.X, item.Y)
                    If Not firstPass Then
                        firstPass = True
                    Else
                        Dim addLine As Boolean = False
                        ' A piece between neighbouring split points does not cross the border, so
                        ' its midpoint decides the whole piece.
                        Dim midPt As Point2D = (prevPt + currPt) / 2
                        If poly.IsPointInside(midPt.X, midPt.Y, 0.0001) Then
                            addLine = trimMode = TrimModeEnum.Inclusive OrElse trimMode = TrimModeEnum.InclusiveOnBorder
                        Else
                            addLine = trimMode = TrimLines.TrimModeEnum.Exclusive OrElse trimMode = TrimLines.TrimModeEnum.ExclusiveOnBorder
                        End If
                        If addLine AndAlso poly.IsPointOnPerimeter(midPt.X, midPt.Y, precision) Then
                            addLine = False
                        End If
                        If addLine Then lines.Add(New Line(prevPt, currPt))
                    End If
                    prevPt = currPt
                    prevDist = item.Distance
                End If
            Next
        End If

        If trimMode = TrimModeEnum.InclusiveOnBorder OrElse trimMode = TrimModeEnum.ExclusiveOnBorder Then
            For index = 0 To poly.SegmentCount - 1
                'need a point / line that goes down the line until an intersection
                Dim overlapStart As Point2D
                Dim overlapEnd As Point2D
                ' Rounding to three decimals makes near-zero overlaps count as no overlap.
                Dim dist As Double = Math.Round(Functions.GetLengthOverlappingForCoincidentLines(poly.GetLine(index), li, overlapStart, overlapEnd, 0.001), 3)
                If dist > 0.0 Then
                    Dim alreadyExists = False
                    For Each overlapLn In lines
                        If overlapLn.LinesEqual(overlapStart, overlapEnd, True, 0.001) Then
                            alreadyExists = True
                            Exit For
                        End If
                    Next
                    If Not alreadyExists Then
                        'the amount overlapping a border means that it is touching on more than one side
                        'so we need to scan for lines that are not coincident and trim the lines so 
                        'there is no overlap.
                        For innerIndex = lines.Count - 1 To 0 Step -1
                            If lines(innerIndex).Start.ApproxEqual(overlapStart, 0.0001) Then
                                overlapStart = lines(innerIndex).End
                                lines.RemoveAt(innerIndex)
                            ElseIf lines(innerIndex).End.ApproxEqual(overlapStart, 0.0001) Then
                                overlapStart = lines(innerIndex).Start
                                lines.RemoveAt(innerIndex)
                            ElseIf lines(innerIndex).Start.ApproxEqual(overlapEnd, 0.0001) Then
                                overlapEnd = lines(innerIndex).End
                                lines.RemoveAt(innerIndex)
                            ElseIf lines(innerIndex).End.ApproxEqual(overlapEnd, 0.0001) Then
                                overlapEnd = lines(innerIndex).Start
                                lines.RemoveAt(innerIndex)
                            End If
                        Next
                        lines.Add(New Line(overlapStart, overlapEnd))
                    End If
                End If
            Next
        End If
    End Sub

End Class
End Namespace
