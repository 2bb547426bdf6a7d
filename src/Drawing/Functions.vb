Imports GARTERO.[Shared].Mathematics
Namespace Drawing

Public Module Functions

#Region "Distance"

    ''' <summary>
    ''' Returns the distance between two points for sorting purposes.
    ''' The actual distance is not important, just that points that 
    ''' are closest to each other have the shortest distance, and
    ''' furthest points have the largest distance
    ''' </summary>
    Public Function DistanceForSorting(x1 As Double, y1 As Double,
                                       x2 As Double, y2 As Double) _
                                       As Double
        Dim dx As Double = x1 - x2
        Dim dy As Double = y1 - y2
        ' Squared distance: skipping the square root keeps the order of distances. Example: (0,0)
        ' to (3,4) gives 25, not 5.
        Return dx * dx + dy * dy
    End Function

    ''' <summary>
    ''' Returns the distance between two points for sorting purposes.
    ''' The actual distance is not important, just that points that 
    ''' are closest to each other have the shortest distance, and
    ''' furthest points have the largest distance
    ''' </summary>
    Public Function DistanceForSorting(pt1 As Point2D, pt2 As Point2D) As Double
        Dim dx As Double = pt1.X - pt2.X
        Dim dy As Double = pt1.Y - pt2.Y
        Return dx * dx + dy * dy
    End Function

#End Region

#Region "AreLinesInline"

    ''' <summary>
    ''' Returns true if the two lines are parallel and touch or overlap one another
    ''' </summary>
    Public Function AreLinesInline(line1 As ILine, line2 As ILine, Optional precision As Double = 0.001) As Boolean
        Return AreLinesInline(line1.Start, line1.End, line2.Start, line2.End, precision)
    End Function

    ''' <summary>
    ''' Returns true if the two lines are parallel and touch or overlap one another
    ''' </summary>
    Public Function AreLinesInline(line As ILine, pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Return AreLinesInline(line.Start, line.End, pt1, pt2, precision)
    End Function

    ''' <summary>
    ''' Returns true if the two lines are parallel and touch or overlap one another
    ''' </summary>
    Public Function AreLinesInline(pt1 As Point2D, pt2 As Point2D, pt3 As Point2D, pt4 As Point2D, Optional precision As Double = 0.001) As Boolean
        ' Being parallel is not enough; an endpoint of one line must also lie on the other. This
        ' covers end-to-end touching as well as overlap, and collinear lines with a gap return
        ' False.
        If Not IsParallel(pt1, pt2, pt3, pt4, precision) Then Return False
        ' The endpoint tests use IsPointOnLine's default precision; only the parallel test uses
        ' precision.
        If IsPointOnLine(pt1, pt3, pt4) Then Return True
        If IsPointOnLine(pt2, pt3, pt4) Then Return True
        If IsPointOnLine(pt3, pt1, pt2) Then Return True
        If IsPointOnLine(pt4, pt1, pt2) Then Return True
        Return False
    End Function

#End Region

#Region "Line Relationship"

    ''' <summary>
    ''' Returns how the line pt1-pt2 relates to the line startPoint-endPoint,
    ''' and the points where they meet or overlap
    ''' </summary>
    Public Function GetLineRelationshipToLine(startPoint As Point2D, endPoint As Point2D, pt1 As Point2D, pt2 As Point2D, ByRef intPt1 As Point2D, ByRef intPt2 As Point2D, Optional precision As Double = 0.001) As LineRelationshipEnum
        Dim bParallel As Boolean = IsParallel(startPoint, endPoint, pt1, pt2, precision)
        ' Both outputs are cleared first because many branches set only intPt1, or neither.
        intPt1 = Nothing
        intPt2 = Nothing

        ' Endpoint coincidences are tested before containment, so parallel lines with a shared
        ' endpoint always get a Match, InsideFrom, OutsideFrom or Extends result, never an Overlay
        ' one.
        If bParallel Then
            Dim bStartOnPt1 As Boolean = startPoint.ApproxEqual(pt1, precision)
            Dim bStartOnPt2 As Boolean = startPoint.ApproxEqual(pt2, precision)
            Dim bEndOnPt1 As Boolean = endPoint.ApproxEqual(pt1, precision)
            Dim bEndOnPt2 As Boolean = endPoint.ApproxEqual(pt2, precision)

            ' Match needs start on start and end on end; the crossed pairing below is
            ' MatchReversed.
            If bStartOnPt1 AndAlso bEndOnPt2 Then
                intPt1 = pt1
                intPt2 = pt2
                Return LineRelationshipEnum.Match
            ElseIf bEndOnPt1 AndAlso bStartOnPt2 Then
                intPt1 = pt2
                intPt2 = pt1
                Return LineRelationshipEnum.MatchReversed
            ElseIf bStartOnPt1 Then
                ' With a shared start, pt2 inside this line means the other line lies within it.
                ' Otherwise, endPoint on the other line means this line lies within the other. If
                ' neither holds, the lines only touch.
                If IsPointOnLine(pt2, startPoint, endPoint, precision) Then
                    intPt1 = pt1
                    intPt2 = pt2
                    Return LineRelationshipEnum.InsideFromStartPoint
                ElseIf IsPointOnLine(endPoint, pt1, pt2, precision) Then
                    intPt1 = pt1
                    intPt2 = endPoint
                    Return LineRelationshipEnum.OutsideFromStartPoint
                Else
                    intPt1 = pt1
                    Return LineRelationshipEnum.ExtendsStartPoint
                End If
            ElseIf bStartOnPt2 Then
                If IsPointOnLine(pt1, startPoint, endPoint, precision) Then
                    intPt1 = pt2
                    intPt2 = pt1
                    Return LineRelationshipEnum.InsideFromStartPoint
                ElseIf IsPointOnLine(endPoint, pt1, pt2, precision) Then
                    intPt1 = pt2
                    intPt2 = endPoint
                    Return LineRelationshipEnum.OutsideFromStartPoint
                Else
                    intPt1 = pt2
                    Return LineRelationshipEnum.ExtendsStartPoint
                End If
            ElseIf bEndOnPt1 Then
                If IsPointOnLine(pt2, startPoint, endPoint, precision) Then
                    intPt1 = pt1
                    intPt2 = pt2
                    Return LineRelationshipEnum.InsideFromEndPoint
                ElseIf IsPointOnLine(startPoint, pt1, pt2, precision) Then
                    intPt1 = pt1
                    intPt2 = startPoint
                    Return LineRelationshipEnum.OutsideFromEndPoint
                Else
                    intPt1 = pt1
                    Return LineRelationshipEnum.ExtendsEndPoint
                End If
            ElseIf bEndOnPt2 Then
                If IsPointOnLine(pt1, startPoint, endPoint, precision) Then
                    intPt1 = pt2
                    intPt2 = pt1
                    Return LineRelationshipEnum.InsideFromEndPoint
                ElseIf IsPointOnLine(startPoint, pt1, pt2, precision) Then
                    intPt1 = pt2
                    intPt2 = startPoint
                    Return LineRelationshipEnum.OutsideFromEndPoint
                Else
                    intPt1 = pt2
                    Return LineRelationshipEnum.ExtendsEndPoint
                End If
            ElseIf IsPointOnLine(pt1, startPoint, endPoint, precision) AndAlso IsPointOnLine(pt2, startPoint, endPoint, precision) Then
                intPt1 = pt1
                intPt2 = pt2
                Return LineRelationshipEnum.Inside
            ElseIf IsPointOnLine(startPoint, pt1, pt2, precision) AndAlso IsPointOnLine(endPoint, pt1, pt2, precision) Then
                intPt1 = startPoint
                intPt2 = endPoint
                Return LineRelationshipEnum.Outside
            ElseIf IsPointOnLine(pt1, startPoint, endPoint, precision) AndAlso IsPointOnLine(startPoint, pt1, pt2, precision) Then
                intPt1 = pt1
                intPt2 = startPoint
                Return LineRelationshipEnum.OverlayStartPoint
            ElseIf IsPointOnLine(pt1, startPoint, endPoint, precision) AndAlso IsPointOnLine(endPoint, pt1, pt2, precision) Then
                intPt1 = pt1
                intPt2 = endPoint
                Return LineRelationshipEnum.OverlayEndPoint
            ElseIf IsPointOnLine(pt2, startPoint, endPoint, precision) AndAlso IsPointOnLine(startPoint, pt1, pt2, precision) Then
                intPt1 = pt2
                intPt2 = startPoint
                Return LineRelationshipEnum.OverlayStartPoint
            ElseIf IsPointOnLine(pt2, startPoint, endPoint, precision) AndAlso IsPointOnLine(endPoint, pt1, pt2, precision) Then
                intPt1 = pt2
                intPt2 = endPoint
                Return LineRelationshipEnum.OverlayEndPoint
            Else
                Return LineRelationshipEnum.None
            End If

        ElseIf startPoint.ApproxEqual(pt1, precision) Then
            intPt1 = pt1
            Return LineRelationshipEnum.ExtendsStartPointNotParallel
        ElseIf endPoint.ApproxEqual(pt1, precision) Then
            intPt1 = pt1
            Return LineRelationshipEnum.ExtendsEndPointNotParallel
        ElseIf startPoint.ApproxEqual(pt2, precision) Then
            intPt1 = pt2
            Return LineRelationshipEnum.ExtendsStartPointNotParallel
        ElseIf endPoint.ApproxEqual(pt2, precision) Then
            intPt1 = pt2
            Return LineRelationshipEnum.ExtendsEndPointNotParallel
        ElseIf IsPointOnLine(pt1, startPoint, endPoint) Then
            intPt1 = pt1
            Return LineRelationshipEnum.ExtendsFromInsideNotParallel
        ElseIf IsPointOnLine(pt2, startPoint, endPoint) Then
            intPt1 = pt2
            Return LineRelationshipEnum.ExtendsFromInsideNotParallel
        ElseIf IsPointOnLine(startPoint, pt1, pt2) Then
            intPt1 = startPoint
            Return LineRelationshipEnum.StartPointHitsInside
        ElseIf IsPointOnLine(endPoint, pt1, pt2) Then
            intPt1 = endPoint
            Return LineRelationshipEnum.EndPointHitsInside
        ElseIf DoesLineIntersect(startPoint, endPoint, pt1, pt2, intPt1) Then
            Return LineRelationshipEnum.Intersects
        Else
            Return LineRelationshipEnum.None
        End If
    End Function

#End Region

#Region "Line/Line Intersection"
    ''' <summary>
    ''' Detects the intersection between two line segments, and if so will
    ''' return the two lines split appropriately.
    ''' </summary>
    ''' <returns>Returns true if they intersect, false otherwise</returns>
    Public Function DoesLineIntersect(line1Start As Point2D, line1End As Point2D,
                                      line2Start As Point2D, line2End As Point2D,
                                      ByRef intersectionPoint As Point2D) As Boolean

        Return DoesLineIntersect(line1Start.X, line1Start.Y,
                                 line1End.X, line1End.Y,
                                 line2Start.X, line2Start.Y,
                                 line2End.X, line2End.Y,
                                 intersectionPoint)

    End Function

    ''' <summary>
    ''' Detects the intersection between two line segments, and if so will
    ''' return the two lines split appropriately.
    ''' </summary>
    ''' <returns>Returns true if they intersect, false otherwise</returns>
    Public Function DoesLineIntersect(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double, x4 As Double, y4 As Double, ByRef intersectionPoint As Point2D) As Boolean

        'http://stackoverflow.com/questions/563198/how-do-you-detect-where-two-line-segments-intersect

        'The main difference is pass by reference, conversion to VB, and the removal of recombining x1 and x3 for efficiency purposes
        Dim p0_x As Double = x1
        Dim p0_y As Double = y1
        Dim p1_x As Double = x2
        Dim p1_y As Double = y2

        Dim p2_x As Double = x3
        Dim p2_y As Double = y3
        Dim p3_x As Double = x4
        Dim p3_y As Double = y4

        Dim s02_x, s02_y As Double
        Dim s1_x, s1_y, s2_x, s2_y As Double

        ' s1 and s2 are the direction vectors of the two segments. A point on segment 1 is p0 +
        ' a*s1 and one on segment 2 is p2 + b*s2, with a and b in 0..1 inside the segments.
        s1_x = p1_x - p0_x : s1_y = p1_y - p0_y
        s2_x = p3_x - p2_x : s2_y = p3_y - p2_y

        Dim s, t As Double
        ' det is the cross product s1 x s2. Solving p0 + a*s1 = p2 + b*s2 gives a = t/det and b =
        ' s/det. Both segments are hit only when s and t share det's sign and are no larger than
        ' det in size.
        Dim det As Double = s1_x * s2_y - s2_x * s1_y
        ' Zero det means the directions are parallel. Parallel and collinear overlapping segments
        ' both return False and leave intersectionPoint unchanged.
        If det = 0 Then
            Return False
        End If
        ' sign lets the range tests compare the numerators s and t against det directly, so no
        ' division happens until a hit is confirmed.
        Dim sign As Boolean = det > 0

        s02_x = p0_x - p2_x
        s02_y = p0_y - p2_y

        s = s1_x * s02_y - s1_y * s02_x
        If (s < 0) = sign Then
            Return False
        End If

        t = s2_x * s02_y - s2_y * s02_x
        If (t < 0) = sign Then
            Return False
        End If

        ' Rejects a or b above 1, which is a crossing past the end of either segment. Worked
        ' example: (0,0)-(2,2) against (0,2)-(2,0) gives det = -8, s = -4 and t = -4. All tests
        ' pass, and i = 0.5 gives (1,1).
        If (s > det) = sign OrElse (t > det) = sign Then
            Return False '// Line does not intersect
        End If

        ' Collision detected
        Dim i As Double = t / det
        ' intersectionPoint is assigned only on this path; every False return leaves the caller's
        ' value as it was.
        Dim iX As Double
        Dim iY As Double
        iX = p0_x + (i * s1_x)
        iY = p0_y + (i * s1_y)
        intersectionPoint = New Point2D(iX, iY)
        Return True

    End Function

#End Region

#Region "Line/Poly Intersection"
    ''' <summary>
    ''' Returns whether or not the supplied line intersects the polygon
    ''' </summary>
    ''' <param name="poly">Poly to check if line intersects</param>
    ''' <param name="line">Line to check if intersects</param>
    ''' <param name="precision">Precision to detect it</param>
    ''' <returns></returns>
    Public Function DoesLineIntersect(poly As Poly, line As Line, Optional precision As Double = 0.0001) As Boolean
        ' Polygon tests default to precision 0.0001, ten times finer than the 0.001 used by the
        ' line functions.
        Return DoesLineIntersect(poly, line.Start, line.End, precision)
    End Function
    ''' <summary>
    ''' Returns whether or not the supplied line intersects the polygon
    ''' </summary>
    ''' <param name="poly">Poly to check if line intersects</param>
    ''' <param name="pt1">First point of line to check if intersects</param>
    ''' <param name="pt2">Second point of line to check if intersects</param>
    ''' <param name="precision">Precision to detect it</param>
    ''' <returns></returns>
    Public Function DoesLineIntersect(poly As Poly, pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.0001) As Boolean
        If poly Is Nothing Then Return False

        'If either point is inside, yes it intersects
        If poly.IsPointInside(pt1, precision) OrElse poly.IsPointInside(pt2, precision) Then
            Return True
        End If

        ' A segment with both ends on the same edge runs along the perimeter and is reported as
        ' not intersecting, even though it touches the polygon.
        For i As Integer = 0 To poly.Lines.Count - 1
            Dim line As Line = poly.Lines(i)
            If line.IsPointOnLine(pt1, precision) AndAlso line.IsPointOnLine(pt2, precision) Then
                Return False
            End If
        Next

        Dim newLines As New List(Of Line)

        'newLines will have a split line if they intersect
        'TrimLine mode performs the most intense split
        TrimLines.TrimLine(poly, pt1.X, pt1.Y, pt2.X, pt2.Y, TrimLines.TrimModeEnum.Inclusive, newLines, precision)

        ' Any piece produced by the inclusive trim means the segment crosses the polygon boundary.
        If newLines.Count > 0 Then
            Return True
        End If

        Return False
    End Function

#End Region

#Region "Poly/Poly Intersection"

    ''' <summary>
    ''' Detects whether or not poly1 intersects poly2
    ''' </summary>
    ''' <param name="poly1"></param>
    ''' <param name="poly2"></param>
    ''' <returns></returns>
    Public Function DoesPolyIntersect(poly1 As Poly, poly2 As Poly, Optional precision As Double = 0.0001) As Boolean
        If poly1 Is Nothing Then Return False
        If poly2 Is Nothing Then Return False

        'Check to see if any points of p1 are inside p2
        'That should be sufficient in determining the polys interect
        For Each line In poly1.Lines
            'If a start point of poly1 is inside poly2 and not on its perimeter, runs faster to detect than the lines below
            If poly2.IsPointInside(line.Start, precision) AndAlso Not poly2.IsPointOnPerimeter(line.Start, precision) Then Return True
        Next

        'If a point of poly2 is inside poly1, they intersect, no matter how far inside it is
        For Each pt As Point2D In poly2.GetPoints
            ' Vertices on the other polygon's perimeter are excluded here, so polygons that only
            ' share edges or corners fall through to the trim and overlay tests.
            If poly1.IsPointInside(pt, precision) AndAlso Not poly1.IsPointOnPerimeter(pt, precision) Then Return True 'runs faster to detect than the lines below
        Next

        'None of the points are inside, but edge case the lines would still cross
        'and we'd have already determined if a line is within
        Dim newLines As New List(Of Line)
        ' Crossings with no vertex strictly inside, such as two rectangles laid as a cross, are
        ' found by trimming each edge of poly2 against poly1.
        For Each line In poly2.Lines
            TrimLines.TrimLine(poly1, line.Start.X, line.Start.Y, line.End.X, line.End.Y, TrimLines.TrimModeEnum.Inclusive, newLines, precision)
        Next

        If newLines.Count > 0 Then Return True 'This would mean we already found the line crosses the other poly, so we stop here

        'This is somewhat repetitions, but at this stage do it one more time, reversed
        For Each line In poly1.Lines
            ' newLines is empty at this point, so any count after this loop comes from poly1's
            ' edges.
            TrimLines.TrimLine(poly2, line.Start.X, line.Start.Y, line.End.X, line.End.Y, TrimLines.TrimModeEnum.Inclusive, newLines, precision)
        Next

        If newLines.Count > 0 Then Return True 'This would mean we already found the line crosses the other poly, so we stop here

        'They are not inside, but do they potentially overalp one another (non inclusive)...
        Dim iCount As Integer = 0
        ' Counts poly1 edges whose start lies on some poly2 edge; Exit For counts each poly1 edge
        ' at most once.
        For Each line1 In poly1.Lines
            For Each line2 In poly2.Lines
                If line2.IsPointOnLine(line1.Start, precision) Then
                    iCount += 1
                    Exit For
                End If
            Next
        Next

        ' When every vertex of poly1 lies on poly2's perimeter, as with two identical polygons,
        ' this counts as an intersection.
        If iCount = poly1.Lines.Count Then
            'They do overlap, so is an intersection
            Return True
        End If

        Return False
    End Function

#End Region

#Region "Overlapping Lines"

    ''' <summary>
    ''' Returns the length in which the two lines overlap.  If they are not parallel or an L shape, returns 0
    ''' </summary>
    ''' <param name="line1"></param>
    ''' <param name="line2"></param>
    ''' <returns></returns>
    Public Function GetLengthOverlappingForCoincidentLines(line1 As Line, line2 As Line, Optional precision As Double = 0.001) As Double
        ' Nothing is passed for the ByRef point outputs, so whatever the callee writes there is
        ' discarded.
        Return GetLengthOverlappingForCoincidentLines(line1.Start, line1.End, line2.Start, line2.End, Nothing, Nothing, precision)
    End Function

    ''' <summary>
    ''' Returns the length in which the two lines overlap.  If they are not parallel or an L shape, returns 0
    ''' </summary>
    ''' <param name="line1start"></param>
    ''' <param name="line1end"></param>
    ''' <param name="line2start"></param>
    ''' <param name="line2end"></param>
    ''' <returns></returns>
    Public Function GetLengthOverlappingForCoincidentLines(line1start As Point2D, line1end As Point2D, line2start As Point2D, line2end As Point2D, Optional precision As Double = 0.001) As Double
        Return GetLengthOverlappingForCoincidentLines(line1start, line1end, line2start, line2end, Nothing, Nothing, precision)
    End Function

    ''' <summary>
    ''' Returns the length in which the two lines overlap.  If they are not parallel or an L shape, returns 0
    ''' </summary>
    ''' <param name="line1"></param>
    ''' <param name="line2"></param>
    ''' <param name="overlappingPoint1"></param>
    ''' <param name="overlappingPoint2"></param>
    ''' <returns></returns>
    Public Function GetLengthOverlappingForCoincidentLines(line1 As ILine, line2 As ILine, ByRef overlappingPoint1 As Point2D, ByRef overlappingPoint2 As Point2D, Optional precision As Double = 0.001) As Double
        Return GetLengthOverlappingForCoincidentLines(line1.Start, line1.End, line2.Start, line2.End, overlappingPoint1, overlappingPoint2, precision)
    End Function

    ''' <summary>
    ''' Supply two lines, if they overlap, returns the point in which they overlap
    ''' Only works if the lines are parallel and coincident.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetLengthOverlappingForCoincidentLines(line1start As Point2D, line1end As Point2D,
                                       line2start As Point2D, line2end As Point2D, ByRef overlappingPoint1 As Point2D, ByRef overlappingPoint2 As Point2D, Optional precision As Double = 0.001) As Double

        ' Cases are tried in order: each shared-endpoint pairing, then full containment, then
        ' partial overlap. Once a shared-endpoint branch is entered, a failed inner test falls
        ' straight to Return 0 without trying the later cases.
        If line1start.ApproxEqual(line2start, precision) Then

            'Two lines start from the same point
            If line1end.ApproxEqual(line2end, precision) Then
                'Line are entirely overlapping
                overlappingPoint1 = line1start
                overlappingPoint2 = line1end
                Return line1start.Distance(line1end)
            ElseIf IsPointOnLine(line2end, line1start, line1end, precision) Then

                'Looks like this:
                '|--------------|  Line 1
                '|----------| Line 2
                overlappingPoint1 = line1start
                ' Example: line1 (0,0)-(10,0) and line2 (0,0)-(4,0) give overlap (0,0)-(4,0) and
                ' length 4.
                overlappingPoint2 = line2end
                Return line1start.Distance(line2end)

            ElseIf IsPointOnLine(line1end, line2start, line2end, precision) Then

                'Looks like this:
                '|------------------| Line 2
                '|-----------| Line 1

                overlappingPoint1 = line1start
                overlappingPoint2 = line1end
                Return line1start.Distance(line1end)
            End If

        ElseIf line1start.ApproxEqual(line2end, precision) Then

            'Two lines start from the same point
            If line1end.ApproxEqual(line2start, precision) Then
                'Line are entirely overlapping
                overlappingPoint1 = line1start
                overlappingPoint2 = line1end
                Return line1start.Distance(line1end)
            ElseIf IsPointOnLine(line2start, line1start, line1end, precision) Then

                'Looks like this:
                '|--------------|  Line 1
                '|----------| Line 2
                overlappingPoint1 = line1start
                overlappingPoint2 = line2start
                Return line1start.Distance(line2start)

            ElseIf IsPointOnLine(line1end, line2start, line2end, precision) Then

                'Looks like this:
                '|------------------| Line 2
                '|-----------| Line 1

                overlappingPoint1 = line1start
                overlappingPoint2 = line1end
                Return line1start.Distance(line1end)
            End If

        ElseIf line1end.ApproxEqual(line2start, precision) Then

            'Two lines start from the same point
            If line1start.ApproxEqual(line2end, precision) Then
                'Line are entirely overlapping
                overlappingPoint1 = line1start
                overlappingPoint2 = line1end
                Return line1start.Distance(line1end)
            ElseIf IsPointOnLine(line2end, line1start, line1end, precision) Then

                'Looks like this:
                '|--------------|  Line 1
                '|----------| Line 2
                overlappingPoint1 = line2start
                overlappingPoint2 = line2end
                Return line2start.Distance(line2end)

            ElseIf IsPointOnLine(line1start, line2start, line2end, precision) Then

                'Looks like this:
                '|------------------| Line 2
                '|-----------| Line 1

                overlappingPoint1 = line1start
                overlappingPoint2 = line2start
                Return line1start.Distance(line2start)
            End If

        ElseIf line1end.ApproxEqual(line2end, precision) Then

            'Two lines start from the same point
            If line1start.ApproxEqual(line2start, precision) Then
                'Line are entirely overlapping
                overlappingPoint1 = line1end
                overlappingPoint2 = line1start
                Return line1end.Distance(line1start)
            ElseIf IsPointOnLine(line2start, line1start, line1end, precision) Then

                'Looks like this:
                '|--------------|  Line 1
                '|----------| Line 2
                overlappingPoint1 = line1end
                overlappingPoint2 = line2start
                Return line1end.Distance(line2start)

            ElseIf IsPointOnLine(line1start, line2start, line2end, precision) Then

                'Looks like this:
                '|------------------| Line 2
                '|-----------| Line 1

                overlappingPoint1 = line1end
                overlappingPoint2 = line1start
                Return line1end.Distance(line1start)
            End If

        ElseIf IsPointOnLine(line2start, line1start, line1end, precision) AndAlso
                IsPointOnLine(line2end, line1start, line1end, precision) Then

            'Totally inside of line 1
            overlappingPoint1 = line2start
            overlappingPoint2 = line2end
            Return line2start.Distance(line2end)

        ElseIf IsPointOnLine(line1start, line2start, line2end, precision) AndAlso
            IsPointOnLine(line1end, line2start, line2end, precision) Then

            'Totally inside of line 1
            overlappingPoint1 = line1start
            overlappingPoint2 = line1end
            Return line1start.Distance(line1end)

        ElseIf IsPointOnLine(line2start, line1start, line1end, precision) AndAlso
            IsPointOnLine(line1end, line2start, line2end, precision) Then

            'Looks kind of like this
            '        |-------------------| Line 2
            '  |--------------|  Line 1
            overlappingPoint1 = line2start
            overlappingPoint2 = line1end
            Return line2start.Distance(line1end)

        ElseIf IsPointOnLine(line2start, line1start, line1end, precision) AndAlso
            IsPointOnLine(line1start, line2start, line2end, precision) Then

            'Looks kind of like this
            '        |-------------------| Line 2
            '    |--------------|  Line 1
            overlappingPoint1 = line2start
            overlappingPoint2 = line1start
            Return line2start.Distance(line1start)

        ElseIf IsPointOnLine(line2end, line1start, line1end, precision) AndAlso
            IsPointOnLine(line1end, line2start, line2end, precision) Then

            'Looks kind of like this
            '        |-------------------| Line 2
            '    |--------------|  Line 1
            overlappingPoint1 = line2end
            overlappingPoint2 = line1end
            Return line2end.Distance(line1end)

        ElseIf IsPointOnLine(line2end, line1start, line1end, precision) AndAlso
               IsPointOnLine(line1start, line2start, line2end, precision) Then

            'Looks kind of like this
            '        |-------------------| Line 2
            '   |--------------|  Line 1
            overlappingPoint1 = line2end
            overlappingPoint2 = line1start
            Return line2end.Distance(line1start)

        End If

        ' Reached when no endpoint lies on the other line, including L shapes that share only an
        ' endpoint. The ByRef points are then left as passed in. Parallelism is never checked;
        ' only the IsPointOnLine tests decide coincidence.
        Return 0

    End Function

#End Region

#Region "IsParallel"

    ''' <summary>
    ''' Returns true or false if the two lines are parallel to one another
    ''' </summary>
    Public Function IsParallel(line1Start As Point2D, line1End As Point2D, line2Start As Point2D, line2End As Point2D, Optional precision As Double = 0.001) As Boolean
        Dim ang1 As Double = Angle(line1Start.X, line1Start.Y, line1End.X, line1End.Y)
        Dim ang2 As Double = Angle(line2Start.X, line2Start.Y, line2End.X, line2End.Y)
        ' Angles are moved into 0..2π so that adding π to either one can match the opposite
        ' direction; for example 0.1 and 0.1 + π count as parallel.
        If ang1 < 0.0 Then ang1 += PI2
        If ang2 < 0.0 Then ang2 += PI2

        'Is parallel, either way
        If AngleEquals(ang1, ang2, precision) OrElse AngleEquals(ang1 + Math.PI, ang2, precision) OrElse AngleEquals(ang1, ang2 + Math.PI, precision) Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns true or false if the two lines are parallel to one another
    ''' </summary>
    Public Function IsParallel(line1 As Line, line2 As Line, Optional precision As Double = 0.001) As Boolean
        Dim ang1 As Double = line1.Angle()
        Dim ang2 As Double = line2.Angle()
        If ang1 < 0.0 Then ang1 += PI2
        If ang2 < 0.0 Then ang2 += PI2

        'Is parallel, either way
        If AngleEquals(ang1, ang2, precision) OrElse AngleEquals(ang1 + Math.PI, ang2, precision) OrElse AngleEquals(ang1, ang2 + Math.PI, precision) Then
            Return True
        End If

        Return False

    End Function


#End Region

#Region "IsHorizontal"

    ''' <summary>
    ''' Returns true if the line is horizontal, false otherwise
    ''' </summary>
    ''' <param name="pt1"></param>
    ''' <param name="pt2"></param>
    ''' <param name="precision"></param>
    ''' <returns></returns>
    Public Function IsHorizontal(pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Dim dAngle As Double = pt1.GetAngleInRadians(pt2)
        If dAngle < 0.0 Then dAngle += PI2
        If ApproxEquals(dAngle, 0.0, precision) Then Return True
        If ApproxEquals(dAngle, Math.PI, precision) Then Return True
        ' After negatives are shifted up by 2π, an angle just below 0 lands near 2π, so 2π is
        ' tested as well as 0 and π.
        If ApproxEquals(dAngle, PI2, precision) Then Return True
        Return False
    End Function

#End Region

#Region "IsVertical"

    ''' <summary>
    ''' Returns true if the line is vertical, false otherwise
    ''' </summary>
    ''' <param name="pt1"></param>
    ''' <param name="pt2"></param>
    ''' <param name="precision"></param>
    ''' <returns></returns>
    Public Function IsVertical(pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Dim dAngle As Double = pt1.GetAngleInRadians(pt2)
        If dAngle < 0.0 Then dAngle += PI2
        ' Up and down are π/2 and 3π/2 in the 0..2π range.
        If ApproxEquals(dAngle, HALF_PI, precision) Then Return True
        If ApproxEquals(dAngle, ONE_HALF_PI, precision) Then Return True
        Return False
    End Function

#End Region

#Region "IsPointInsidePoly"

    ''' <summary>
    ''' Returns true or false if a point is inside the supplied polygon
    ''' </summary>
    ''' <param name="poly">Polygon (as an array of points)</param>
    ''' <param name="p">The point to test</param>
    ''' <returns></returns>
    Public Function IsPointInside(poly() As Point2D, p As Point2D) As Boolean
        'Winding number test, modified for our points struct, and precision
        Dim wn As Boolean = False
        Dim vt, vh As Point2D

        ' Fewer than three points cannot enclose anything, so the result is False.
        If poly.Length < 3 Then Return wn

        ' Starting from the last vertex makes the first edge the closing edge from the last point
        ' back to the first.
        Dim pt2 As Point2D = New Point2D(poly(poly.Length - 1).X, poly(poly.Length - 1).Y)

        For i As Integer = 0 To poly.Length - 1

            Dim pt1 As New Point2D(poly(i).X, poly(i).Y)

            ' vt is the edge end with the smaller X, so the side test does not depend on the order
            ' the vertices are listed in.
            If pt1.X > pt2.X Then
                vt = pt2
                vh = pt1
            Else
                vt = pt1
                vh = pt2
            End If

            If (pt1.X < p.X) = (p.X <= pt2.X) Then
                If (p.Y - vt.Y) * (vh.X - vt.X) < (vh.Y - vt.Y) * (p.X - vt.X) Then
                    ' wn is a Boolean flipped once per crossed edge, so the result is even-odd
                    ' parity: the point is inside after an odd number of crossings.
                    wn = Not wn
                End If
            End If

            pt2 = pt1
        Next

        Return wn

    End Function

#End Region

#Region "IsPointInside"

    ''' <summary>
    ''' Given a bounding box, returns true if the point is inside the box
    ''' Assumes X increases to the right and Y increases upwards
    ''' </summary>
    Public Function IsPointInside(pt As Point2D, bottomLeft As Point2D, topLeft As Point2D,
                                  topRight As Point2D, bottomRight As Point2D,
                                  Optional rounding As Integer = 5) As Boolean

        'This may bite me one day, revisit this if a rounding error comes about
        If Math.Round(pt.X, rounding) <= Math.Round(bottomLeft.X, rounding) Then Return False 'left of the bbox
        If Math.Round(pt.X, rounding) >= Math.Round(bottomRight.X, rounding) Then Return False 'right of the bbox
        If Math.Round(pt.Y, rounding) <= Math.Round(bottomLeft.Y, rounding) Then Return False 'below
        If Math.Round(pt.Y, rounding) >= Math.Round(topRight.Y, rounding) Then Return False 'above

        ' Reached only when pt lies strictly between the edges on both axes after rounding. A
        ' point on an edge, or within rounding of it, is outside: with rounding 5, X = 1.000001
        ' and a left edge at 1.0 both round to 1.0. Only the X of the bottom corners and the Y of
        ' bottomLeft and topRight are read, so the box is taken as axis-aligned.
        Return True

    End Function

#End Region

#Region "IsPerp"

    Public Function IsPerp(line As ILine, ptStart2 As Point2D, ptEnd2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Return IsPerp(line.Start, line.End, ptStart2, ptEnd2, precision)
    End Function

    Public Function IsPerp(line1 As ILine, line2 As ILine, Optional precision As Double = 0.001) As Boolean
        Return IsPerp(line1.Start, line1.End, line2.Start, line2.End, precision)
    End Function

    Public Function IsPerp(ptStart1 As Point2D, ptEnd1 As Point2D, ptStart2 As Point2D, ptEnd2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Dim v1 As Vec2 = ptStart1.GetVectorTo(ptEnd1).GetNormal1()
        Dim midpt As Point2D = (ptStart1 + ptEnd1) / 2
        ' The midpoint only anchors the normal. IsParallel compares directions alone, so the
        ' anchor does not affect the result.
        Return IsParallel(midpt, midpt.ToTranslate(v1), ptStart2, ptEnd2, precision)
    End Function

#End Region

#Region "Line and Point"

#Region "Perps"

    ''' <summary>
    ''' Returns the point that represents the point that is perpendicular to the supplied line
    ''' So a perp line that starts from the supplied Point pt to the new point returned here,
    ''' is perpendicular to the line
    ''' </summary>
    ''' <param name="line">line to find the perpoint of</param>
    ''' <param name="pt">point that intersects the perpendicular line</param>
    ''' <returns></returns>
    Public Function PerpPointOnLine(line As ILine, pt As Point2D) As Point2D
        Return PerpPointOnLine(line.Start, line.End, pt)
    End Function

    ''' <summary>
    ''' Returns the point that represents the point that is perpendicular to the supplied line
    ''' So a perp line that starts from the supplied Point pt to the new point returned here,
    ''' is perpendicular to the line
    ''' </summary>
    ''' <param name="startPoint">start point of the line that is being considered</param>
    ''' <param name="endPoint">end point of the line that is being considered</param>
    ''' <param name="pt">point that intersects the perpendicular line</param>
    Public Function PerpPointOnLine(startPoint As Point2D, endPoint As Point2D, pt As Point2D) As Point2D

        Dim x1 As Double = startPoint.X
        Dim y1 As Double = startPoint.Y
        Dim x2 As Double = endPoint.X
        Dim y2 As Double = endPoint.Y
        Dim x0 As Double = pt.X
        Dim y0 As Double = pt.Y

        ' k scales the perpendicular of the line direction so that pt moved by it lands on the
        ' infinite line. A zero-length line makes numerator and denominator both 0, which for
        ' Doubles gives NaN coordinates rather than an exception.
        Dim k As Double = ((y2 - y1) * (x0 - x1) - (x2 - x1) * (y0 - y1)) / (System.Math.Pow(y2 - y1, 2) + System.Math.Pow(x2 - x1, 2))
        ' Worked example: line (0,0)-(10,0) and pt (3,4) give k = -40/100 = -0.4 and foot (3,0).
        ' The foot is not clamped to the segment, so pt (20,4) gives (20,0).
        Dim xfoot As Double = x0 - k * (y2 - y1)
        Dim yfoot As Double = y0 + k * (x2 - x1)

        Return New Point2D(xfoot, yfoot)

    End Function

    ''' <summary>
    ''' Returns the minimum distance from the point to the supplied line
    ''' </summary>
    ''' <param name="line"></param>
    ''' <param name="pt"></param>
    ''' <returns></returns>
    Public Function PerpDistance(line As ILine, pt As Point2D) As Double
        Return PerpDistance(line.Start, line.End, pt)
    End Function

    ''' <summary>
    ''' Returns the minimum distance from the point to the supplied line
    ''' </summary>
    ''' <param name="startPoint">start point of line to check</param>
    ''' <param name="endPoint">end point of line to check</param>
    ''' <param name="pt">point to check distance from line</param>
    ''' <returns></returns>
    Public Function PerpDistance(startPoint As Point2D, endPoint As Point2D, pt As Point2D) As Double

        ' This is the distance to the infinite line through the two points, not to the segment.
        ' For example, pt (20,4) against (0,0)-(10,0) gives 4.
        Return PerpPointOnLine(startPoint, endPoint, pt).Distance(pt)

    End Function

#End Region

#Region "IsPointOnLine"

    ''' <summary>
    ''' Returns true if the point is on the line.
    ''' Note this tests for the line segment only, so if the point is on the
    ''' line continued but not within the segment of the line, this will
    ''' return false.
    ''' </summary>
    ''' <param name="pt"></param>
    ''' <param name="pt1"></param>
    ''' <param name="pt2"></param>
    ''' <param name="precision"></param>
    ''' <returns></returns>
    Public Function IsPointOnLine(pt As Point2D, pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.001) As Boolean
        'End points, automatic true
        If pt.ApproxEqual(pt1, precision) Then Return True
        If pt.ApproxEqual(pt2, precision) Then Return True

        Dim dAngle As Double = pt1.GetAngleInRadians(pt2)
        ' anglePrecision is in radians and does not follow precision. At 0.1 rad, segments tilted
        ' by up to about 5.7 degrees take the horizontal or vertical shortcut below.
        Dim anglePrecision As Double = 0.1

        'Horizontal line
        If ApproxEquals(dAngle, 0.0, anglePrecision) OrElse ApproxEquals(dAngle, Math.PI, anglePrecision) Then
            ' For a near-horizontal segment, the point's Y must lie within precision of both
            ' endpoint Ys, and X within the endpoint range. A failed shortcut does not return
            ' False; the general test below still runs.
            If ApproxEquals(pt1.Y, pt.Y, precision) AndAlso ApproxEquals(pt2.Y, pt.Y, precision) AndAlso
                pt.X >= System.Math.Min(pt1.X, pt2.X) AndAlso pt.X <= System.Math.Max(pt1.X, pt2.X) Then
                Return True
            End If
        End If

        'Vertical line
        If ApproxEquals(dAngle, Math.PI / 2, anglePrecision) OrElse ApproxEquals(dAngle, Math.PI * 1.5, anglePrecision) Then
            If ApproxEquals(pt1.X, pt.X, precision) AndAlso ApproxEquals(pt2.X, pt.X, precision) AndAlso
                pt.Y >= System.Math.Min(pt1.Y, pt2.Y) AndAlso pt.Y <= System.Math.Max(pt1.Y, pt2.Y) Then
                Return True
            End If
        End If

        'Outside the segment's extents
        If Not ApproxEquals(pt.X, pt1.X, precision) AndAlso Not ApproxEquals(pt.X, pt2.X, precision) Then
            If pt.X < System.Math.Min(pt1.X, pt2.X) OrElse pt.X > System.Math.Max(pt1.X, pt2.X) Then Return False
        End If
        If Not ApproxEquals(pt.Y, pt1.Y, precision) AndAlso Not ApproxEquals(pt.Y, pt2.Y, precision) Then
            If pt.Y < System.Math.Min(pt1.Y, pt2.Y) OrElse pt.Y > System.Math.Max(pt1.Y, pt2.Y) Then Return False
        End If

        ' The point must lie within precision of the infinite line. The extent checks above are
        ' what confine it to the segment.
        Return ApproxEquals(New Line(pt1, pt2).PerpPointOnLine(pt).Distance(pt), 0.0, precision)

    End Function


#End Region

#End Region

#Region "RemoveOverlapping"

    ''' <summary>
    ''' Given a list of lines, that could possibly be overlapping (say source is bad),
    ''' this will investigate and remove/fix/reassign whatever overlapping lines exist.
    ''' </summary>
    Public Sub RemoveOverlappingLines(lines As List(Of Line))

        Dim alNewLines As New List(Of Line)
        Dim bContinue As Boolean

        ' Both the list and the Line objects in it are changed in place. Passes repeat until one
        ' removes nothing and swaps nothing.
        Do
            bContinue = False

            'Remove duplicate lines

            Dim toRemove As New List(Of Line)
            ' Removals are collected and applied after each double loop because a List cannot
            ' change while For Each enumerates it. Changing a Line's Start or End inside the loop
            ' does not change the list.
            For Each line1 As Line In lines
                For Each line2 As Line In lines
                    If line1 Is line2 Then Continue For
                    If toRemove.Contains(line1) Then Continue For
                    ' Both lines of an approximately equal pair are queued. The Contains check
                    ' stops the pair being matched again from the other side.
                    If line1.IsApproxEqual(line2) Then
                        toRemove.Add(line1)
                        toRemove.Add(line2)
                        Exit For
                    End If
                Next
            Next
            For Each line As Line In toRemove
                bContinue = True
                lines.Remove(line)
            Next
            toRemove.Clear()

            'Remove duplicate endpointed lines

            For Each line1 As Line In lines
                For Each line2 As Line In lines
                    If line1 Is line2 Then Continue For
                    If line1.IsParallel(line2) Then
                        ' Here line1 shares an endpoint with line2 and its other end lies on
                        ' line2, so line1 is covered. It is removed, and line2's shared end moves
                        ' to line1's far end. Example: line2 (0,0)-(10,0) and line1 (0,0)-(4,0)
                        ' leave line2 as (4,0)-(10,0).
                        If line1.Start.ApproxEqual(line2.Start) AndAlso line2.IsPointOnLine(line1.End) Then
                            toRemove.Add(line1)
                            line2.Start = line1.End
                            Exit For
                        ElseIf line1.Start.ApproxEqual(line2.End) AndAlso line2.IsPointOnLine(line1.End) Then
                            toRemove.Add(line1)
                            line2.End = line1.End
                            Exit For
                        ElseIf line1.End.ApproxEqual(line2.Start) AndAlso line2.IsPointOnLine(line1.Start) Then
                            toRemove.Add(line1)
                            line2.Start = line1.Start
                            Exit For
                        ElseIf line1.End.ApproxEqual(line2.End) AndAlso line2.IsPointOnLine(line1.Start) Then
                            toRemove.Add(line1)
                            line2.End = line1.Start
                            Exit For
                        End If
                    End If
                Next
            Next

            For Each line As Line In toRemove
                bContinue = True
                lines.Remove(line)
            Next
            toRemove.Clear()


            'Overlapping parallel lines
            alNewLines.Clear()
            For Each line1 As Line In lines
                For Each line2 As Line In lines
                    If line1 Is line2 Then Continue For
                    If line1.IsParallel(line2) Then
                        If line2.IsZeroLength Then
                            toRemove.Add(line2)
                        ElseIf line2.IsPointOnLine(line1.Start) AndAlso line2.IsPointOnLine(line1.End) Then
                            toRemove.Add(line1)
                            'remove first line and simply recreate
                            If line2.Start.Distance(line1.Start) <
                                line2.Start.Distance(line1.End) Then
                                'we know that line1.Start is on line2, so delete from it to line2.End
                                If Not line1.End.ApproxEqual(line2.End) Then
                                    alNewLines.Add(New Line(line1.End, line2.End))
                                End If
                                line2.End = line1.Start
                            Else
                                'we know that line1.End is on line2, so from the end point
                                'to the start of line2 there should exist a line
                                If Not line1.Start.ApproxEqual(line2.End) Then
                                    alNewLines.Add(New Line(line1.Start, line2.End))
                                End If
                                line2.End = line1.End
                            End If
                            Exit For
                        End If
                    End If
                Next
            Next
            For Each line As Line In toRemove
                bContinue = True
                lines.Remove(line)
            Next
            'Add newlines
            For Each line As Line In alNewLines
                ' New pieces join the list only after enumeration ends, and are checked on the
                ' next pass.
                lines.Add(line)
            Next
            toRemove.Clear()
            alNewLines.Clear()


            'Now re-orient, so the line streams point in the same direction
            For Each line1 As Line In lines
                If line1.IsZeroLength Then Exit For
                For Each line2 As Line In lines
                    If line1 Is line2 Then Continue For
                    If line1.IsParallel(line2) Then
                        If line2.IsZeroLength Then Exit For
                        If line2.Start.ApproxEqual(line1.Start) Then
                            Exit For
                        ElseIf line2.Start.ApproxEqual(line1.End) Then
                            Exit For
                        ElseIf line2.End.ApproxEqual(line1.Start) Then
                            Exit For
                        ElseIf line2.End.ApproxEqual(line1.End) Then 'Can't make sense of
                            Exit For
                        Else
                            ' Overlapping parallel lines with no shared endpoint get endpoints
                            ' swapped. Example: line1 (0,0)-(6,0) and line2 (4,0)-(10,0) match the
                            ' second case and become (0,0)-(4,0) and (6,0)-(10,0).
                            If line2.IsPointOnLine(line1.Start) AndAlso line1.IsPointOnLine(line2.Start) Then
                                'Swap line2 start with line1 start (fixes line streams)
                                Dim pt As Point2D = line2.Start
                                line2.Start = line1.Start
                                line1.Start = pt
                                bContinue = True
                            ElseIf line2.IsPointOnLine(line1.End) AndAlso line1.IsPointOnLine(line2.Start) Then
                                'Swap line1 end with line2 start (fixes line streams)
                                Dim pt As Point2D = line1.End
                                line1.End = line2.Start
                                line2.Start = pt
                                bContinue = True
                            ElseIf line2.IsPointOnLine(line1.Start) AndAlso line1.IsPointOnLine(line2.End) Then
                                'Swap line1 start with line2 end (fixes line streams)
                                Dim pt As Point2D = line1.Start
                                line1.Start = line2.End
                                line2.End = pt
                                bContinue = True
                            ElseIf line2.IsPointOnLine(line1.End) AndAlso line1.IsPointOnLine(line2.End) Then
                                'Swap line1 end with line2 end (fixes line streams)
                                Dim pt As Point2D = line1.End
                                line1.End = line2.End
                                line2.End = pt
                                bContinue = True
                            End If
                            ' A swap can leave a line with equal ends; it is queued for removal.
                            If line2.IsZeroLength Then
                                toRemove.Add(line2)
                            End If
                        End If
                    End If
                Next
                If line1.IsZeroLength Then toRemove.Add(line1)
            Next
            ' This removal does not set bContinue; only the swaps above force another pass.
            For Each line As Line In toRemove
                lines.Remove(line)
            Next

        Loop While bContinue
    End Sub


#End Region

End Module
End Namespace
