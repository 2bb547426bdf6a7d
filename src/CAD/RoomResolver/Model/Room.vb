' Room keeps a closed outline as an ordered list of segments and answers geometric questions about
' it: its area, its bounding extents, whether a point lies inside it or on its boundary, and
' whether another outline has the same segments. Every constructor goes through Init, which copies
' the segments and can merge consecutive collinear ones that touch. Vertices are read from each
' segment's Start, so the list order is the polygon order used by GetPoints, GetArea and
' IsPointInside. Through IPoly, callers read segments by index and test points against the
' outline.
Imports GARTERO.[Shared].Drawing
Imports GARTERO.[Shared].Mathematics.Functions
Namespace CAD.RoomResolver.Model
Public Class Room
    Implements IPoly

    Public Property IsExternalFootprint As Boolean
    Private _Lines As List(Of LineSeg)
    Public Property Lines() As List(Of LineSeg)
        Get
            Return _Lines
        End Get
        Set(ByVal value As List(Of LineSeg))
            _Lines = value
        End Set
    End Property
    Private _ResolvePoint As Point2D
    Public Property ResolvePoint As Point2D
        Get
            Return _ResolvePoint
        End Get
        Set(ByVal value As Point2D)
            _ResolvePoint = value
        End Set
    End Property

    ''' <summary>
    ''' Each side of the Poly becomes a new segment tagged with the same external side, and merging
    ''' is turned off; the local list only feeds Init, which builds the field.
    ''' </summary>
    Public Sub New(ByVal poly As Poly, ByVal externalSide As ExternalSideEnum)
        Dim _Lines As New List(Of LineSeg)
        For i = 0 To poly.SegmentCount - 1
            Dim l = poly.Lines(i)
            _Lines.Add(New LineSeg(l.Start, l.End, externalSide))
        Next
        Init(_Lines, False, 0.001)
    End Sub
    Public Sub New(ByVal lines As List(Of LineSeg))
        Me.New(lines, False, 0.001)
    End Sub
    Public Sub New(ByVal lines As List(Of LineSeg), ByVal joinContinuousSegments As Boolean, ByVal joinContinuousSegmentsAngleTolerance As Double)
        Init(lines, joinContinuousSegments, joinContinuousSegmentsAngleTolerance)
    End Sub

    Private Sub Init(ByVal lines As List(Of LineSeg), ByVal joinContinuousSegments As Boolean, ByVal joinContinuousSegmentsAngleTolerance As Double)
        ' With fewer than three segments no outline is built, and _Lines is left empty.
        _Lines = New List(Of LineSeg)
        If lines.Count < 3 Then Exit Sub
        ' prevAngle changes only when a segment is kept, so a merged run is compared with its
        ' first segment's angle and small angle differences cannot pile up along the run.
        Dim prevAngle As Double = 0
        For i = 0 To lines.Count - 1
            Dim line = lines(i)
            Dim add As Boolean = True
            Dim lineAngle = line.Angle()
            If joinContinuousSegments AndAlso i > 0 Then
                Dim prev = _Lines.Last
                If line.Start.ApproxEqual(prev.End, 2) AndAlso AngleEquals(lineAngle, prevAngle, joinContinuousSegmentsAngleTolerance) Then
                    ' Extends the kept segment object in place, so an object from the caller's
                    ' list is changed rather than copied.
                    _Lines.Last.End = line.End
                    add = False
                End If
            End If
            If add Then
                _Lines.Add(line)
                prevAngle = lineAngle
            End If
        Next
        ' Wrap-around merge: when the last segment ends at the first one's start and has the same
        ' angle, the first segment takes over the last one's start and the last is dropped.
        If joinContinuousSegments Then
            Dim s = _Lines(0)
            Dim e = _Lines(_Lines.Count - 1)
            If e.End.ApproxEqual(s.Start, 2) AndAlso AngleEquals(s.Angle, e.Angle, joinContinuousSegmentsAngleTolerance) Then
                s.Start = e.Start
                _Lines.RemoveAt(_Lines.Count - 1)
            End If
        End If
    End Sub
    Public Function GetPoly() As Poly
        Return New Poly(GetPoints)
    End Function
    Public Function GetPoints() As IEnumerable(Of Point2D)
        ' Only start points are used, so each vertex appears once, in segment order.
        Return _Lines.Select(Function(x) x.Start)
    End Function
#Region "Is outer match"
    ''' <summary>
    ''' Order is ignored; each of the other room's segments counts once if any segment here equals
    ''' it within 0.001. Matches are not used up, so duplicate segments can be matched by the same
    ''' segment.
    ''' </summary>
    Public Function DoesOutlineMatch(ByVal room As Room) As Boolean
        If _Lines.Count <> room.Lines.Count Then Return False
        Dim cnt As Integer = 0
        For i = 0 To _Lines.Count - 1
            Dim l = room.Lines(i)
            For x = 0 To _Lines.Count - 1
                If _Lines(x).LinesEqual(l, True, 0.001) Then
                    cnt += 1
                    Exit For
                End If
            Next
        Next
        Return cnt = room.Lines.Count
    End Function
    Public Function DoesOutlineMatch(ByVal lineSegs As List(Of LineSeg)) As Boolean
        If _Lines.Count <> lineSegs.Count Then Return False
        Dim cnt As Integer = 0
        For Each l In lineSegs
            For Each x In _Lines
                If x.LinesEqual(l, True, 0.001) Then
                    cnt += 1
                    Exit For
                End If
            Next
        Next
        Return cnt = lineSegs.Count
    End Function
#End Region
    ''' <summary>
    ''' Shoelace formula over start points, closing from the last vertex back to the first. For the
    ''' square (0,0),(1,0),(1,1),(0,1): a=2 and b=0, giving |−2/2|=1; Abs makes the winding
    ''' direction irrelevant.
    ''' </summary>
    Public Function GetArea() As Double
        If _Lines.Count < 3 Then Return 0
        Dim a As Double = 0.0
        Dim b As Double = 0.0
        Dim f As LineSeg = Nothing
        Dim p As LineSeg = Nothing
        For Each l In _Lines
            If p IsNot Nothing Then
                a += p.Start.X * l.Start.Y
                b += p.Start.Y * l.Start.X
            Else
                f = l
            End If
            p = l
        Next
        a += p.Start.X * f.Start.Y
        b += p.Start.Y * f.Start.X
        Return Math.Abs((b - a) / 2)
    End Function

#Region "Get Poly"

    ''' <summary>
    ''' Both ends of every segment are checked; with no segments the result keeps the MaxValue and
    ''' MinValue starting bounds.
    ''' </summary>
    Public Function GetExtents() As Extents
        Dim xMin As Double = Double.MaxValue
        Dim yMin As Double = Double.MaxValue
        Dim xMax As Double = Double.MinValue
        Dim yMax As Double = Double.MinValue
        For i = 0 To Lines.Count - 1
            Dim l = Lines(i)
            Dim x1 As Double = l.Start.X
            Dim y1 As Double = l.Start.Y
            Dim x2 As Double = l.End.X
            Dim y2 As Double = l.End.Y
            If x1 < xMin Then xMin = x1
            If x2 < xMin Then xMin = x2
            If x1 > xMax Then xMax = x1
            If x2 > xMax Then xMax = x2

            If y1 < yMin Then yMin = y1
            If y2 < yMin Then yMin = y2
            If y1 > yMax Then yMax = y1
            If y2 > yMax Then yMax = y2
        Next
        ' Extents takes its bounds in the order yMin, xMin, yMax, xMax.
        Return New Extents(yMin, xMin, yMax, xMax)
    End Function

    Public Function GetSegment(ByVal index As Integer) As Double() Implements IPoly.GetSegment
        Dim line = _Lines(index)
        ' The four values are start X, start Y, end X, end Y.
        Return {line.Start.X, line.Start.Y, line.End.X, line.End.Y}
    End Function
    Public Function GetLine(ByVal index As Integer) As ILine Implements IPoly.GetLine
        Return _Lines(index)
    End Function

#End Region


    Public Function SegmentCount() As Integer Implements IPoly.SegmentCount
        Return _Lines.Count
    End Function

#Region "Point in polygon"
    ''' <summary>Functions can determine if a point is inside of a polygon and if a point is on the polygon.</summary>
    ''' <param name="x">x coordinate of point to check.</param>
    ''' <param name="y">y coordinate of point to check.</param>
    Public Function IsPointInside(ByVal x As Double, ByVal y As Double, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointInside
        ' Delegates to the Point2D overload.
        Return IsPointInside(New Point2D(x, y), 0.0001)
    End Function
    ''' <summary>
    ''' Even-odd ray casting: each edge runs from the previous vertex p0 to p1, and every edge lying
    ''' above the point over its X position flips the result.
    ''' </summary>
    Public Function IsPointInside(ByVal p As Point2D, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointInside
        Dim result As Boolean = False
        If _Lines.Count < 3 Then Return result
        Dim p0 As New Point2D(_Lines(_Lines.Count - 1).Start.X, _Lines(_Lines.Count - 1).Start.Y)
        For i = 0 To _Lines.Count - 1
            Dim l = _Lines(i)
            Dim p1 As New Point2D(l.Start.X, l.Start.Y)
            Dim v1 As Point2D
            Dim v2 As Point2D

            ' v1 is always the end with the smaller X, so the cross-product test below has a
            ' positive run.
            If p1.X > p0.X Then
                v1 = p0
                v2 = p1
            Else
                v1 = p1
                v2 = p0
            End If
            ' The half-open X test counts a vertex shared by two edges once and never passes for
            ' vertical edges; the second test holds when p lies below the edge line.
            If ((p1.X < p.X) = (p.X <= p0.X)) AndAlso ((p.Y - v1.Y) * (v2.X - v1.X) < (v2.Y - v1.Y) * (p.X - v1.X)) Then
                result = Not result
            End If
            p0 = p1
        Next
        Return result
    End Function

    Public Function IsPointOnPerimeter(ByVal x As Double, ByVal y As Double, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointOnPerimeter
        ' Returns True at the first segment that lies within precision of the point.
        For i = 0 To _Lines.Count - 1
            If _Lines(i).IsPointOnLine(New Point2D(x, y), precision) Then Return True
        Next
        Return False
    End Function
    Public Function IsPointOnPerimeter(ByVal pt As Point2D, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointOnPerimeter
        For i = 0 To _Lines.Count - 1
            If _Lines(i).IsPointOnLine(pt, precision) Then Return True
        Next
        Return False
    End Function

#End Region

End Class
End Namespace
