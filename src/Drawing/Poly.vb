' Represents a closed outline as an ordered list of Line segments, where each segment's end should
' meet the next segment's start and the last segment leads back to the first. The constructors
' build that list, and Init can merge collinear neighbours. Most queries (GetPoints, GetArea,
' IsClockwise, IsPointInside and the shape tests) read only each segment's start point as a
' vertex. SegmentCount, GetLine and the perimeter and inside tests are the IPoly members that
' TrimLines uses to clip lines. ReadXml and WriteXml store the segments in one attribute, as four
' numbers per segment.
Imports GARTERO.Shared.Mathematics
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Text

Namespace Drawing
Public Class Poly
    Implements IPoly
    Implements IXmlSerializable

    ''' <summary>
    ''' Line is a reference type, so this list holds the same Line objects the constructor was
    ''' given, and Translate and Init's joining change those objects in place.
    ''' </summary>
    Public Property Lines As List(Of Line)

    Public Sub New()
        Me.Lines = New List(Of Line)
    End Sub

    Public Sub New(ByVal lines As List(Of Line))
        Me.New(lines, False)
    End Sub

    Public Sub New(ByVal points As IEnumerable(Of Point2D))
        Me.New(points, False)
    End Sub

    ''' <summary>
    ''' Builds a segment from each point to the next, plus a closing segment from the last point
    ''' back to the first, so n points give n segments before any joining. For example,
    ''' (0,0),(4,0),(4,3) gives three segments ending with (4,3)-(0,0).
    ''' </summary>
    Public Sub New(ByVal points As IEnumerable(Of Point2D), ByVal joinContinuousSegments As Boolean)
        'If the first and last point are the same, then ignore one of them
        Dim lines As New List(Of Line)
        If points.Count > 2 Then
            For index = 1 To points.Count - 1
                lines.Add(New Line(points(index - 1), points(index)))
            Next
            lines.Add(New Line(points(points.Count - 1), points(0)))
            Me.Init(lines, joinContinuousSegments)
        Else
            Throw New Exception("Poly requires at least 3 points")
        End If
    End Sub

    ''' <summary>
    ''' With fewer than three lines, Init returns before assigning the list, so Lines stays Nothing.
    ''' </summary>
    Public Sub New(ByVal lines As List(Of Line), ByVal joinContinuousSegments As Boolean)
        Me.Init(lines, joinContinuousSegments)
    End Sub

    ''' <summary>
    ''' When joining, a segment that starts where the last kept segment ends and has the same angle
    ''' within 1.0E-03 is folded into that segment by moving its end point.
    ''' </summary>
    Private Sub Init(ByVal lines As List(Of Line), ByVal joinContinuousSegments As Boolean)
        If lines.Count < 3 Then Exit Sub
        Me._Lines = New List(Of Line)
        ' prevAngle changes only when a segment is kept, so each piece of a collinear run is
        ' compared with the segment that began the run, and small angle differences cannot add up
        ' along it.
        Dim prevAngle As Double = 0.0
        For index = 0 To lines.Count - 1
            Dim ln As Line = lines(index)
            Dim lineAdded As Boolean = True
            Dim currAngle As Double = ln.Angle
            If joinContinuousSegments AndAlso index > 0 Then
                If ln.Start.ApproxEqual(Me._Lines.Last.End, 2) Then
                    'If angles are the same, then modify the prev line to 
                    'include this line instead of creating a new line
                    If Mathematics.Functions.AngleEquals(currAngle, prevAngle, 1.0E-03) Then
                        Me._Lines.Last.End = ln.End
                        lineAdded = False
                    End If
                End If
            End If
            If lineAdded Then
                Me._Lines.Add(ln)
                prevAngle = currAngle
            End If
        Next
        ' Handles a straight run that wraps past the start of the list. Example: if the list
        ' begins with (5,0)-(10,0) and ends with (0,0)-(5,0), the first segment becomes
        ' (0,0)-(10,0) and the last is removed.
        If joinContinuousSegments Then
            Dim ln0 As Line = Me._Lines(0)
            Dim ln1 As Line = Me._Lines(Me._Lines.Count - 1)
            If ln1.End.ApproxEqual(ln0.Start, 2) Then
                If Mathematics.Functions.AngleEquals(ln0.Angle, ln1.Angle, 0.001) Then
                    ln0.Start = ln1.Start
                    Me._Lines.RemoveAt(Me._Lines.Count - 1)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sums (x1 - x0) * (y1 + y0) over every vertex pair, including the closing pair. A negative
    ''' sum gives False, and zero or positive gives True. Example: (0,0),(1,0),(1,1),(0,1) sums 0 +
    ''' 0 - 2 + 0 = -2, so the result is False.
    ''' </summary>
    Public Function IsClockwise() As Boolean
        Dim pts As IEnumerable(Of Point2D) = Me.GetPoints
        If pts.Count < 2 Then Return True
        Dim sum As Double = 0.0
        For index = 1 To pts.Count - 1
            Dim pt0 As Point2D = pts(index - 1)
            Dim pt1 As Point2D = pts(index)
            sum += (pt1.X - pt0.X) * (pt1.Y + pt0.Y)
        Next
        Dim pt0b As Point2D = pts.Last
        Dim pt1b As Point2D = pts.First
        sum += (pt1b.X - pt0b.X) * (pt1b.Y + pt0b.Y)
        If sum < 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the outline from its vertices through the points constructor, so the copy has its
    ''' own Line objects, and each segment end is re-derived from the next vertex.
    ''' </summary>
    Public Function Copy() As Poly
        Return New Poly(Me.GetPoints)
    End Function

    ''' <summary>
    ''' Moves every segment in place; ToTranslate does the same on a copy and leaves this polygon
    ''' unchanged.
    ''' </summary>
    Public Sub Translate(ByVal pt As Point2D)
        For Each ln In Me.Lines
            ln.Translate(pt)
        Next
    End Sub

    Public Sub Translate(ByVal v As Vec2)
        For Each ln In Me.Lines
            ln.Translate(v)
        Next
    End Sub

    Public Sub Translate(ByVal x As Double, ByVal y As Double)
        For Each ln In Me.Lines
            ln.Translate(x, y)
        Next
    End Sub

    Public Function ToTranslate(ByVal pt As Point2D) As Poly
        Dim poly = Me.Copy
        poly.Translate(pt)
        Return poly
    End Function

    Public Function ToTranslate(ByVal v As Vec2) As Poly
        Dim poly = Me.Copy
        poly.Translate(v)
        Return poly
    End Function

    Public Function ToTranslate(ByVal x As Double, ByVal y As Double) As Poly
        Dim poly = Me.Copy
        poly.Translate(x, y)
        Return poly
    End Function

    ''' <summary>
    ''' Only start points are read, so the result is the true vertex list only when the segments are
    ''' chained end to start.
    ''' </summary>
    Public Function GetPoints() As IEnumerable(Of Point2D)
        Dim pts As New List(Of Point2D)
        For index = 0 To Me._Lines.Count - 1
            Dim ln As Line = Me._Lines(index)
            pts.Add(ln.Start)
        Next
        Return pts
    End Function

    ''' <summary>
    ''' Applies the shoelace formula to the start points: Cross1 sums x(i)*y(i+1) and Cross2 sums
    ''' y(i)*x(i+1), with tmpLn supplying the first vertex again after the last. The absolute value
    ''' ignores winding. Example: the unit square gives Cross1 = 2 and Cross2 = 0, so the area is 1.
    ''' </summary>
    Public Function GetArea() As Double
        If Me._Lines.Count < 3 Then Return 0.0
        Dim tmpLn As Line = Nothing
        Dim prevLn As Line = Nothing
        Dim Cross1 As Double
        Dim Cross2 As Double
        For Each ln In Me._Lines
            If prevLn Is Nothing Then
                tmpLn = ln
            Else
                Cross1 = Cross1 + (prevLn.Start.X * ln.Start.Y)
                Cross2 = Cross2 + (prevLn.Start.Y * ln.Start.X)
            End If
            prevLn = ln
        Next
        Cross1 = Cross1 + (prevLn.Start.X * tmpLn.Start.Y)
        Cross2 = Cross2 + (prevLn.Start.Y * tmpLn.Start.X)
        Dim fltArea As Double = Math.Abs((Cross2 - Cross1) / 2)
        Return fltArea
    End Function

    ''' <summary>
    ''' Order does not matter. Each test segment counts once if any own segment equals it, and one
    ''' own segment can be the partner of several test segments.
    ''' </summary>
    Public Function DoesOutlineMatch(ByVal lineSegs As List(Of Line)) As Boolean
        If Me._Lines.Count <> lineSegs.Count Then
            Return False
        Else
            'The Line type defines a method to determine if the lines are equal
            Dim matches As Integer = 0
            For Each TestLn In lineSegs
                For Each CompareLn In Me._Lines
                    If CompareLn.LinesEqual(TestLn, True) Then
                        matches += 1
                        Exit For
                    End If
                Next
            Next
            If matches = lineSegs.Count Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Indexing both lists by this polygon's count is valid because the counts were checked equal
    ''' first.
    ''' </summary>
    Public Function DoesOutlineMatch(ByVal poly As Poly) As Boolean
        If Me._Lines.Count <> poly.Lines.Count Then
            Return False
        Else
            'The Line type defines a method to determine if the lines are equal
            Dim matches As Integer = 0
            For indexTestLn = 0 To Me._Lines.Count - 1
                Dim TestLn As Line = poly.Lines(indexTestLn)
                For indexCompLn = 0 To Me._Lines.Count - 1
                    Dim CompareLn As Line = Me._Lines(indexCompLn)
                    If CompareLn.LinesEqual(TestLn, True) Then
                        matches += 1
                        Exit For
                    End If
                Next
            Next
            If matches = poly.Lines.Count Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True if the point is on the perimeter of the polygon
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsPointOnPerimeter(ByVal x As Double, ByVal y As Double, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointOnPerimeter
        For index = 0 To Me._Lines.Count - 1
            Dim ln As Line = Me._Lines(index)
            If ln.IsPointOnLine(New Point2D(x, y), precision) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns True if the point is on the perimeter of the polygon
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsPointOnPerimeter(ByVal pt As Point2D, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointOnPerimeter
        For index = 0 To Me._Lines.Count - 1
            Dim ln As Line = Me._Lines(index)
            If ln.IsPointOnLine(pt, precision) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns True if the point is on the perimeter of the polygon or within the polygon
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsPointOnPerimeterOrWithin(ByVal pt As Point2D, Optional ByVal precision As Double = 0.0001) As Boolean
        ' Edges are checked first with the caller's precision, because the crossing test in
        ' IsPointInside can report a point lying exactly on an edge as either inside or outside.
        For index = 0 To Me._Lines.Count - 1
            Dim ln As Line = Me._Lines(index)
            If ln.IsPointOnLine(pt, precision) Then Return True
        Next
        'otherwise determine if the point is within the polygon
        Return IsPointInside(pt, 0.0001)
    End Function

    Public Function IsPointInside(ByVal x As Double, ByVal y As Double, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointInside
        Return IsPointInside(New Point2D(x, y), precision)
    End Function

    Public Function IsPointInside(ByVal p As Point2D, Optional ByVal precision As Double = 0.0001) As Boolean Implements IPoly.IsPointInside
        'If using the polygon's line segments, existing code's assumes here that the polygon's lines 
        'are ordered counter-clockwise'-ish
        Dim inside As Boolean = False
        ' Uses an even-odd crossing test. Each edge runs from oldPoint, which starts as the last
        ' vertex so the closing edge is included, to the current vertex. An edge counts when p.X
        ' lies in its half-open X range and p lies below it; each counted edge flips inside. The
        ' half-open range counts a shared vertex once and never counts vertical edges.
        If Me._Lines.Count < 3 Then Return inside
        Dim oldPoint = New Point2D(Me._Lines(Me._Lines.Count - 1).Start.X, Me._Lines(Me._Lines.Count - 1).Start.Y)
        Dim newPoint As Point2D
        Dim p1 As Point2D
        Dim p2 As Point2D
        For index = 0 To Me._Lines.Count - 1
            Dim ln = Me._Lines(index)
            newPoint = New Point2D(ln.Start.X, ln.Start.Y)
            If newPoint.X > oldPoint.X Then
                p1 = oldPoint
                p2 = newPoint
            Else
                p1 = newPoint
                p2 = oldPoint
            End If
            ' With p1 to the left of p2, this cross-product compares p.Y with the edge's height at
            ' p.X. Example: for the unit square and p=(0.5,0.5), only the top edge passes, since
            ' (0.5-1)*1 = -0.5 < 0, so inside becomes True.
            If (newPoint.X < p.X) = (p.X <= oldPoint.X) AndAlso (p.Y - p1.Y) * (p2.X - p1.X) < (p2.Y - p1.Y) * (p.X - p1.X) Then
                inside = Not inside
            End If
            oldPoint = newPoint
        Next
        Return inside
    End Function

    ''' <summary>
    ''' Reads both endpoints of every segment. An empty list returns the MaxValue/MinValue starting
    ''' values unchanged. Extents takes the Y minimum first, then the X minimum, the Y maximum and
    ''' the X maximum.
    ''' </summary>
    Public Function GetExtents() As Extents
        Dim xMin As Double = Double.MaxValue
        Dim yMin As Double = Double.MaxValue
        Dim xMax As Double = Double.MinValue
        Dim yMax As Double = Double.MinValue
        For index = 0 To Me.Lines.Count - 1
            Dim ln = Me.Lines(index)
            Dim x0, x1, y0, y1 As Double
            x0 = ln.Start.X
            y0 = ln.Start.Y
            x1 = ln.End.X
            y1 = ln.End.Y
            If x0 < xMin Then xMin = x0
            If x1 < xMin Then xMin = x1
            If x0 > xMax Then xMax = x0
            If x1 > xMax Then xMax = x1
            If y0 < yMin Then yMin = y0
            If y1 < yMin Then yMin = y1
            If y0 > yMax Then yMax = y0
            If y1 > yMax Then yMax = y1
        Next
        Return New Extents(yMin, xMin, yMax, xMax)
    End Function

    Public Function SegmentCount() As Integer Implements IPoly.SegmentCount
        Return Me._Lines.Count
    End Function

    ''' <summary>
    ''' Returns start X, start Y, end X, end Y, in that order.
    ''' </summary>
    Public Function GetSegment(ByVal index As Integer) As Double() Implements IPoly.GetSegment
        Dim ln As Line = Me._Lines(index)
        Return {ln.Start.X, ln.Start.Y, ln.End.X, ln.End.Y}
    End Function

    ''' <summary>
    ''' Gets a line at the specified index
    ''' </summary>
    ''' <param name="index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLine(ByVal index As Integer) As ILine Implements IPoly.GetLine
        Return Me._Lines(index)
    End Function

    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads values in groups of four: start X, start Y, end X, end Y. The segments are appended to
    ''' Lines without Init's joining. Example: '0|0|10|0|10|0|10|5' yields (0,0)-(10,0) and
    ''' (10,0)-(10,5).
    ''' </summary>
    Public Sub ReadXml(reader As System.Xml.XmlReader) Implements IXmlSerializable.ReadXml
        Dim strPts = reader.GetAttribute("Points")

        If Not String.IsNullOrWhiteSpace(strPts) Then
            'previously stored point data was stored in text with periods as decimals
            'when the current culture was being used attempts to parse that string 
            'by while in the Spanish culture caused numbers to be improperly interpretted
            'storing polygons is now going to use "|" as a delimeter
            Dim delim As Char
            ' When '|' separates values, commas inside numbers are left for ProcessNumber. Without
            ' '|', commas separate values, so numbers must use periods.
            If strPts.Contains("|") Then
                delim = "|"c
            Else
                delim = ","c
            End If
            Dim data = strPts.Split(delim)
            For index = 0 To data.Count - 1 Step 4
                Dim pt1 As New Point2D(Me.ProcessNumber(data(index)), Me.ProcessNumber(data(index + 1)))
                Dim pt2 As New Point2D(Me.ProcessNumber(data(index + 2)), Me.ProcessNumber(data(index + 3)))
                Me.Lines.Add(New Line(pt1, pt2))
            Next
        End If
        ' Moves the reader past this element, since reading the attribute does not advance it.
        reader.Skip()
    End Sub
    ''' <summary>
    ''' Uses the English culture so decimals use a period, and puts '|' between all values,
    ''' including between segments. Example: (0,0)-(1.5,2) becomes '0|0|1.5|2'.
    ''' </summary>
    Public Sub WriteXml(writer As System.Xml.XmlWriter) Implements IXmlSerializable.WriteXml
        Dim provider = New CultureInfo("en")
        Dim sb As New StringBuilder
        For Each ln In Me.Lines
            If sb.Length > 0 Then sb.Append("|")
            sb.Append(ln.Start.X.ToString(provider))
            sb.Append("|")
            sb.Append(ln.Start.Y.ToString(provider))
            sb.Append("|")
            sb.Append(ln.End.X.ToString(provider))
            sb.Append("|")
            sb.Append(ln.End.Y.ToString(provider))
        Next
        writer.WriteAttributeString("Points", sb.ToString)
    End Sub

    Public Function DoesPolyIntersect(ByVal poly As Poly, Optional ByVal precision As Double = 0.0001) As Boolean
        Return Functions.DoesPolyIntersect(Me, poly, precision)
    End Function

    Public Function DoesLineIntersect(ByVal line As Line, Optional ByVal precision As Double = 0.0001) As Boolean
        Return Functions.DoesLineIntersect(Me, line.Start, line.End, precision)
    End Function

    Public Function DoesLineIntersect(ByVal pt1 As Point2D, ByVal pt2 As Point2D, Optional ByVal precision As Double = 0.0001) As Boolean
        Return Functions.DoesLineIntersect(Me, pt1, pt2, precision)
    End Function

    ''' <summary>
    ''' A token containing a comma is parsed with the Spanish culture, where the comma is the
    ''' decimal separator, so '1,5' and '1.5' both give 1.5.
    ''' </summary>
    Private Function ProcessNumber(ByVal text As String) As Double
        If text.Contains(",") Then
            Dim provider = New CultureInfo("es")
            Return Double.Parse(text, provider)
        Else
            Dim provider = New CultureInfo("en")
            Return Double.Parse(text, provider)
        End If
    End Function

    ''' <summary>
    ''' Each pair of consecutive vertices, including last-to-first, must share an X or a Y value, so
    ''' only axis-aligned rectangles pass.
    ''' </summary>
    Public Function IsRectangular() As Boolean
        If Me.SegmentCount <> 4 Then Return False
        Dim pts = Me.GetPoints
        If Not Mathematics.Functions.ApproxEquals(pts(0).X, pts(1).X) AndAlso Not Mathematics.Functions.ApproxEquals(pts(0).Y, pts(1).Y) Then Return False
        If Not Mathematics.Functions.ApproxEquals(pts(1).X, pts(2).X) AndAlso Not Mathematics.Functions.ApproxEquals(pts(1).Y, pts(2).Y) Then Return False
        If Not Mathematics.Functions.ApproxEquals(pts(2).X, pts(3).X) AndAlso Not Mathematics.Functions.ApproxEquals(pts(2).Y, pts(3).Y) Then Return False
        If Not Mathematics.Functions.ApproxEquals(pts(3).X, pts(0).X) AndAlso Not Mathematics.Functions.ApproxEquals(pts(3).Y, pts(0).Y) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Checks only that segments 0, 2 and 4 are parallel to each other and that 1, 3 and 5 are
    ''' parallel to each other; the angle between the two groups is not checked.
    ''' </summary>
    Public Function IsLShaped() As Boolean
        If Me.SegmentCount <> 6 Then Return False
        If Not Me.Lines(0).IsParallel(Me.Lines(2), 0.001) Then Return False
        If Not Me.Lines(0).IsParallel(Me.Lines(4), 0.001) Then Return False
        If Not Me.Lines(1).IsParallel(Me.Lines(3), 0.001) Then Return False
        If Not Me.Lines(1).IsParallel(Me.Lines(5), 0.001) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Each segment must be parallel or perpendicular to the first, or the method returns False at
    ''' once; the first segment counts as parallel, and each group must hold four segments.
    ''' </summary>
    Public Function IsCShaped() As Boolean
        If Me.SegmentCount <> 8 Then Return False
        Dim lineList As List(Of Line) = Me.Lines.ToList
        Dim baseLine As Line = lineList.First
        Dim ParallelList As New List(Of Line)
        Dim PerpList As New List(Of Line)
        ParallelList.Add(baseLine)
        For Each ln As Line In lineList
            If ln Is baseLine Then Continue For
            If ln.IsParallel(baseLine, 1.0E-03) Then
                ParallelList.Add(ln)
            ElseIf ln.IsPerp(baseLine, 1.0E-03) Then
                PerpList.Add(ln)
            Else
                Return False
            End If
        Next

        Return ParallelList.Count = 4 AndAlso PerpList.Count = 4
    End Function

    ''' <summary>
    ''' An empty outline returns True.
    ''' </summary>
    Public Function IsOrthogonal() As Boolean
        For i = 0 To Me.Lines.Count - 1
            Dim ln As Line = Me.Lines.Item(i)

            If Not ln.IsHorizontal Then
                If Not ln.IsVertical Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Counts every pair of coinciding start points, so a repeated point can add more than one
    ''' match.
    ''' </summary>
    Public Function GetMatchingPoints(ByVal poly As Poly, Optional ByVal precision As Double = 0.0001) As Integer
        Dim matchCount = 0
        For i = 0 To Me.Lines.Count - 1
            For j = 0 To poly.Lines.Count - 1
                If Me.Lines(i).Start.ApproxEqual(poly.Lines(j).Start, precision) Then matchCount += 1
            Next
        Next
        Return matchCount
    End Function

    Public Function GetMatchingPoints(ByVal pts As List(Of Point2D), Optional ByVal precision As Double = 0.0001) As Integer
        Dim matchCount = 0
        For i = 0 To Me.Lines.Count - 1
            For j = 0 To pts.Count - 1
                If Me.Lines(i).Start.ApproxEqual(pts(j), precision) Then matchCount += 1
            Next
        Next
        Return matchCount
    End Function

    Public Function IsPointOnVertex(pt As Point2D, Optional precision As Double = 0.0001) As Boolean
        For i = 0 To Me.Lines.Count - 1
            If Me.Lines(i).Start.ApproxEqual(pt, precision) Then Return True
        Next
        Return False
    End Function

End Class
End Namespace
