Imports System.Globalization
Imports System.Threading
Imports System.Xml.Serialization
Imports GARTERO.Shared.CAD.RoomResolver.Model
Imports GARTERO.Shared.Drawing
Imports GARTERO.Shared.Mathematics
Imports GARTERO.Shared.Snapping

''' <summary>Jobs G1-G6: 2D and 3D geometry, trimming, XML storage, maths and snapping.</summary>
Public Class GeometryTests

    ''' <summary>
    ''' Shorthand helpers to keep the point literals short.
    ''' </summary>
    Private Shared Function P(x As Double, y As Double) As Point2D
        Return New Point2D(x, y)
    End Function

    Private Shared Function P3(x As Double, y As Double, z As Double) As Point3D
        Return New Point3D(x, y, z)
    End Function

    <Fact>
    Public Sub G1_Geometry2D_PointsLinesPolysExtentsAndRelationships()
        ' Points add component by component, and multiplying by 2.0 scales both coordinates.
        Assert.Equal(P(5, 8), P(1, 2) + P(4, 6))
        Assert.Equal(P(2, 4), P(1, 2) * 2.0)
        Dim v = P(1, 2).GetVectorTo(P(4, 6))
        ' From (1,2) to (4,6) the vector is (3,4), with magnitude 5. The third argument to
        ' Assert.Equal is the number of decimal places compared.
        Assert.Equal(5, v.Magnitude(), 9)
        ' (3,4) × 2 − (1,1) = (5,7).
        Assert.True(v * 2.0 - New Vec2(1, 1) = New Vec2(5, 7))
        Assert.Equal(0, Vec2.DotProduct(New Vec2(1, 0), New Vec2(0, 3)), 9)

        Dim ln As New Line(0, 0, 10, 0)
        Dim hit As Point2D
        ' The hit point comes back through the ByRef argument: (5,0) where x = 5 crosses the
        ' x-axis.
        Assert.True(ln.DoesLineIntersect(New Line(5, -5, 5, 5), hit))
        Assert.True(hit.ApproxEqual(P(5, 0)))
        ' The parallel lines y = 0 and y = 1 report no hit.
        Assert.False(ln.DoesLineIntersect(New Line(0, 1, 10, 1), hit))
        ' Parallelism ignores direction: this line runs right to left.
        Assert.True(ln.IsParallel(New Line(10, 3, 0, 3)))
        Assert.True(ln.IsPerp(New Line(2, 1, 2, 9)))
        Assert.True(ln.IsPointOnLine(P(3, 0)))
        ' Near-horizontal and near-vertical segments: a point at the middle height or offset but well off the line.
        Assert.False(New Line(0, 0, 100, 5).IsPointOnLine(P(0, 2.5)))
        Assert.False(New Line(0, 0, 5, 100).IsPointOnLine(P(2.5, 0)))
        ' The distance from (3,4) to the x-axis is 4.
        Assert.Equal(4, ln.PerpDistance(P(3, 4)), 9)
        Assert.Equal(Math.PI / 2, New Line(0, 0, 0, 5).Angle(), 9)

        Dim rect As New Poly({P(0, 0), P(10, 0), P(10, 5), P(0, 5)})
        ' The 10 × 5 rectangle has area 50, and (10,2) lies on its right edge.
        Assert.Equal(50, rect.GetArea(), 9)
        Assert.True(rect.IsPointInside(P(3, 3)))
        Assert.False(rect.IsPointInside(P(11, 3)))
        Assert.True(rect.IsPointOnPerimeter(P(10, 2)))
        ' Translating by (3,4) gives the box (3,4) to (13,9), whose centre is (8,6.5).
        Dim moved = rect.ToTranslate(3, 4)
        Dim ext = moved.GetExtents()
        Assert.Equal(P(8, 6.5), ext.Centre)
        Assert.Equal(10, ext.Width, 9)
        Assert.Equal(5, ext.Height, 9)
        ' Expand(1) grows each side by 1, so the bottom-left corner (3,4) becomes (2,3).
        ext.Expand(1)
        Assert.Equal(P(2, 3), ext.BottomLeft)

        Dim a, b As Point2D
        ' The second segment lies within the first, so the result is Inside. The same endpoints
        ' swapped give MatchReversed.
        Assert.Equal(LineRelationshipEnum.Inside, GetLineRelationshipToLine(P(0, 0), P(10, 0), P(2, 0), P(8, 0), a, b))
        Assert.Equal(LineRelationshipEnum.MatchReversed, GetLineRelationshipToLine(P(0, 0), P(10, 0), P(10, 0), P(0, 0), a, b))
        ' The crossing point (4,0) is returned in a.
        Assert.Equal(LineRelationshipEnum.Intersects, GetLineRelationshipToLine(P(0, 0), P(10, 0), P(4, -1), P(4, 1), a, b))
        Assert.True(a.ApproxEqual(P(4, 0)))
        ' The lines overlap from x = 2 to x = 6, a length of 4.
        Assert.Equal(4, GetLengthOverlappingForCoincidentLines(New Line(0, 0, 6, 0), New Line(2, 0, 10, 0)), 6)
        ' Collinear segments that overlap are inline; a parallel copy one unit up is not.
        Assert.True(AreLinesInline(New Line(0, 0, 6, 0), New Line(4, 0, 10, 0)))
        Assert.False(AreLinesInline(New Line(0, 0, 6, 0), New Line(4, 1, 10, 1)))
    End Sub

    ''' <summary>Faults 1 and 2: fractional Y, an L shape and negative coordinates, in Poly, Room and the array form.</summary>
    <Fact>
    Public Sub PointInside_FractionalY_LShape_NegativeSquare_AllThreeTests()
        ' Each tuple holds the vertices, a point outside and a point inside. The first shape's
        ' bottom edge is at y = 0.4, so 0.2 is outside and 0.6 is inside. (7,7) falls in the L's
        ' cut-out corner. (-25,-15) lies left of the negative square.
        Dim shapes = {
            ({P(0, 0.4), P(10, 0.4), P(10, 10), P(0, 10)}, P(5, 0.2), P(5, 0.6)),
            ({P(0, 0), P(10, 0), P(10, 5), P(5, 5), P(5, 10), P(0, 10)}, P(7, 7), P(2, 7)),
            ({P(-20, -20), P(-10, -20), P(-10, -10), P(-20, -10)}, P(-25, -15), P(-15, -15))}
        For Each s In shapes
            Dim pts = s.Item1
            Dim room As New Room(New Poly(pts), ExternalSideEnum.Right)
            For Each inside In {False, True}
                ' The same point goes to the Poly, Room and array tests, and all three must agree.
                Dim pt = If(inside, s.Item3, s.Item2)
                Assert.Equal(inside, New Poly(pts).IsPointInside(pt))
                Assert.Equal(inside, room.IsPointInside(pt))
                Assert.Equal(inside, IsPointInside(pts, pt))
            Next
        Next
        ' A Room built from an empty list has area 0 and contains no point.
        Dim tooShort As New Room(New List(Of LineSeg))
        Assert.Equal(0, tooShort.GetArea())
        Assert.False(tooShort.IsPointInside(P(0, 0)))
    End Sub

    ''' <summary>Fault 3 with the other shape tests.</summary>
    <Fact>
    Public Sub Poly_ShapeTests_RectangleLAndC()
        ' The C is a square with a notch from x 2 to 10 and y 2 to 8, all edges axis-aligned. The
        ' slanted copy moves the corner (2,2) to (3,3), so two edges tilt and it fails the C test.
        Dim c As New Poly({P(0, 0), P(10, 0), P(10, 2), P(2, 2), P(2, 8), P(10, 8), P(10, 10), P(0, 10)})
        Dim l As New Poly({P(0, 0), P(10, 0), P(10, 5), P(5, 5), P(5, 10), P(0, 10)})
        Dim slanted As New Poly({P(0, 0), P(10, 0), P(10, 2), P(3, 3), P(2, 8), P(10, 8), P(10, 10), P(0, 10)})
        Assert.True(c.IsCShaped())
        Assert.False(slanted.IsCShaped())
        Assert.False(l.IsCShaped())
        ' Each shape passes only its own shape test.
        Assert.True(l.IsLShaped())
        Assert.False(c.IsLShaped())
        Assert.True(New Poly({P(0, 0), P(4, 0), P(4, 3), P(0, 3)}).IsRectangular())
        Assert.False(l.IsRectangular())
    End Sub

    <Fact>
    Public Sub G2_Geometry3D_VectorsPlanesAndFaces()
        ' A point minus a point gives a Vec3, here (1,2,3), and a point plus a Vec3 gives a point.
        Dim v As Vec3 = P3(1, 2, 3) - P3(0, 0, 0)
        Assert.Equal(P3(2, 4, 6), P3(1, 2, 3) + v)
        ' The x unit vector crossed with the y unit vector gives z.
        Assert.Equal(New Vec3(0, 0, 1), New Vec3(1, 0, 0).Cross(New Vec3(0, 1, 0)))
        ' 1 + 4 + 9 = 14.
        Assert.Equal(14, v.Dot(v), 9)
        ' (3,0,4) has length 5, and normalising it gives length 1.
        Assert.Equal(1, New Vec3(3, 0, 4).GetNormalisedVec3().Length(), 9)
        Assert.Equal(5, P3(0, 0, 0).DistanceTo(P3(3, 0, 4)), 9)

        ' The three points define the XY plane. A point 7 below it gives a distance of 7, positive
        ' here.
        Dim plane As New Plane3D(P3(0, 0, 0), P3(1, 0, 0), P3(0, 1, 0))
        Assert.Equal(7, plane.GetDistanceToPoint(P3(5, 5, -7)), 9)
        ' The segment crosses z = 0 at (1,1,0). A line lying in z = 1, parallel to the plane,
        ' gives Nothing.
        Assert.True(plane.GetIntersection(New Line3D(P3(1, 1, -2), P3(1, 1, 2))).Value.ApproxEqual(P3(1, 1, 0)))
        Assert.Null(plane.GetIntersection(New Line3D(P3(1, 1, 1), P3(5, 1, 1))))

        Dim face As New Face3D(New List(Of Point3D) From {P3(0, 0, 0), P3(10, 0, 0), P3(10, 0, 10), P3(0, 0, 10)})
        ' The plane z = 5 cuts the square face, which lies in the XZ plane, on its two vertical
        ' edges at (0,0,5) and (10,0,5).
        Dim cut = face.GetPlaneIntersection(New Plane3D(P3(0, 0, 5), New Vec3(0, 0, 1)))
        Assert.Equal(2, cut.Count)
        Assert.Contains(cut, Function(x) x.ApproxEqual(P3(10, 0, 5)))
        Assert.Contains(cut, Function(x) x.ApproxEqual(P3(0, 0, 5)))
        Assert.True(face.IsOnLine(P3(4, 0, 0), P3(0, 0, 0), P3(10, 0, 0)))
    End Sub

    ''' <summary>Faults 4-8: Line3D intersection, side and sub-segment; Plane3D projection; Face3D.IsOnLine.</summary>
    <Fact>
    Public Sub Line3DPlane3DFace3D_IntersectionSidesSegmentsProjection()
        Dim xAxis As New Line3D(P3(0, 0, 0), P3(10, 0, 0))
        Assert.True(xAxis.GetIntersection(New Line3D(P3(5, -5, 0), P3(5, 5, 0))).Value.ApproxEqual(P3(5, 0, 0)))
        ' The diagonal from (2,2) to (4,4) meets the anti-diagonal at (3,3), inside the first
        ' segment.
        Assert.True(New Line3D(P3(2, 2, 0), P3(4, 4, 0)).GetIntersection(New Line3D(P3(0, 6, 0), P3(6, 0, 0))).Value.ApproxEqual(P3(3, 3, 0)))
        ' For a line running along +x, +y is on the left.
        Assert.True(xAxis.IsOnLeftSide(P3(5, 1, 0)))
        Assert.False(xAxis.IsOnLeftSide(P3(5, -1, 0)))
        ' A sub-segment inside the line, or one sharing an endpoint, counts as on it. One crossing
        ' the line, or one running past its end at x = 10, does not.
        Assert.True(xAxis.IsOnLineSegment(P3(2, 0, 0), P3(8, 0, 0)))
        Assert.True(xAxis.IsOnLineSegment(P3(0, 0, 0), P3(5, 0, 0)))
        Assert.False(xAxis.IsOnLineSegment(P3(5, -5, 0), P3(5, 5, 0)))
        Assert.False(xAxis.IsOnLineSegment(P3(2, 0, 0), P3(12, 0, 0)))
        Dim ground As New Plane3D(P3(0, 0, 0), New Vec3(0, 0, 1))
        ' Points from below and above both project onto z = 0 with x and y kept.
        Assert.True(ground.ProjectPoint(P3(1, 2, -5)).ApproxEqual(P3(1, 2, 0)))
        Assert.True(ground.ProjectPoint(P3(1, 2, 5)).ApproxEqual(P3(1, 2, 0)))
        Dim face As New Face3D(New List(Of Point3D) From {P3(0, 0, 0), P3(10, 0, 0), P3(10, 10, 0)})
        Assert.False(face.IsOnLine(P3(50, 50, 50), P3(0, 0, 0), P3(10, 0, 0)))
        ' (12,0,0) lies on the extended line beyond (10,0,0), so IsOnLine is limited to the
        ' segment.
        Assert.False(face.IsOnLine(P3(12, 0, 0), P3(0, 0, 0), P3(10, 0, 0)))
    End Sub

    <Fact>
    Public Sub G3_TrimLines_AllFourModes()
        Dim sq As New Poly({P(0, 0), P(10, 0), P(10, 10), P(0, 10)})
        ' TrimLine appends its pieces to a list passed in, so the lambda gives each call a fresh
        ' list.
        Dim Trim = Function(mode As TrimLines.TrimModeEnum, a As Point2D, b As Point2D)
                       Dim res As New List(Of Line)
                       TrimLines.TrimLine(sq, a, b, mode, res)
                       Return res
                   End Function
        ' A line through the middle: Inclusive keeps the inside part from (0,5) to (10,5), and
        ' Exclusive keeps the two outside pieces.
        Dim inc = Trim(TrimLines.TrimModeEnum.Inclusive, P(-5, 5), P(15, 5))
        Assert.True(inc.Single().LinesEqual(P(0, 5), P(10, 5), True))
        Dim exc = Trim(TrimLines.TrimModeEnum.Exclusive, P(-5, 5), P(15, 5))
        Assert.Equal(2, exc.Count)
        Assert.Contains(exc, Function(x) x.LinesEqual(P(-5, 5), P(0, 5), True))
        Assert.Contains(exc, Function(x) x.LinesEqual(P(10, 5), P(15, 5), True))
        ' A line along the bottom edge and beyond: only the border modes keep the shared part.
        Assert.Empty(Trim(TrimLines.TrimModeEnum.Inclusive, P(-5, 0), P(5, 0)))
        ' InclusiveOnBorder keeps only the shared part, (0,0) to (5,0). ExclusiveOnBorder returns
        ' the outside and shared parts joined as one piece, (-5,0) to (5,0).
        Assert.True(Trim(TrimLines.TrimModeEnum.InclusiveOnBorder, P(-5, 0), P(5, 0)).Single().LinesEqual(P(0, 0), P(5, 0), True))
        Assert.True(Trim(TrimLines.TrimModeEnum.ExclusiveOnBorder, P(-5, 0), P(5, 0)).Single().LinesEqual(P(-5, 0), P(5, 0), True))
    End Sub

    <Fact>
    Public Sub G4_XmlStorage_RoundTrips_AlsoUnderCommaCulture()
        ' The culture is restored in Finally so that other tests on this thread keep their
        ' culture.
        Dim saved = Thread.CurrentThread.CurrentCulture
        Try
            ' de-DE uses a comma as the decimal separator, so storage written with culture
            ' formatting would not read back 1.5 or -2.25.
            For Each culture In {"en-GB", "de-DE"}
                Thread.CurrentThread.CurrentCulture = New CultureInfo(culture)
                Assert.Equal(P(1.5, -2.25), RoundTrip(P(1.5, -2.25)))
                Assert.Equal(P3(1.5, 2, -3.75), RoundTrip(P3(1.5, 2, -3.75)))
                Assert.True(RoundTrip(New Line(0.5, 1, 2, 3.5)).LinesEqual(P(0.5, 1), P(2, 3.5), False))
                ' 10.5 × 4 = 42.
                Dim poly = RoundTrip(New Poly({P(0, 0), P(10.5, 0), P(10.5, 4), P(0, 4)}))
                Assert.Equal(4, poly.SegmentCount())
                Assert.Equal(42, poly.GetArea(), 9)
            Next
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    ''' <summary>
    ''' Same serialise-and-read-back helper as in the frame tests.
    ''' </summary>
    Private Shared Function RoundTrip(Of T)(value As T) As T
        Dim ser As New XmlSerializer(GetType(T))
        Using sw As New System.IO.StringWriter()
            ser.Serialize(sw, value)
            Using sr As New System.IO.StringReader(sw.ToString())
                Return DirectCast(ser.Deserialize(sr), T)
            End Using
        End Using
    End Function

    <Fact>
    Public Sub G5_Mathematics_AnglesAndApproxEquals()
        ' (0,0) to (0,1) points straight up, which is π/2 or 90°.
        Assert.Equal(Math.PI / 2, Angle(0, 0, 0, 1), 9)
        Assert.Equal(90, AngleInDegrees(0, 0, 0, 1), 9)
        ' The two results show that the six-argument form measures counter-clockwise from the
        ' first arm to the second: (1,0) to (0,1) is π/2, and the reverse is 3π/2.
        Assert.Equal(Math.PI / 2, Angle(0, 0, 1, 0, 0, 1), 9)
        Assert.Equal(3 * Math.PI / 2, Angle(0, 0, 0, 1, 1, 0), 9)
        ' The default tolerance of ApproxEquals accepts a difference of 0.00005 but not 0.001.
        Assert.True(1.00005.ApproxEquals(1.0))
        Assert.False(1.001.ApproxEquals(1.0))
        ' AngleEquals compares angles modulo 2π: 2π − 0.0001 matches 0, and 3π matches π.
        Assert.True((PI2 - 0.0001).AngleEquals(0, 0.001))
        Assert.True((3 * Math.PI).AngleEquals(Math.PI, 0.001))
        Assert.False(0.5.AngleEquals(0.6, 0.001))
    End Sub

    ''' <summary>Faults 9 and 10: angles just below zero or across the 2π wrap, seen in AngleEquals, Poly merging, FixOverlappingSections and SnapLine.IsParallel.</summary>
    <Fact>
    Public Sub AngleWrap_NegativeAnglesNearZero_AndParallelAcrossPi()
        ' Values just below zero must match 0 in both argument orders.
        Assert.True((-0.00001).AngleEquals(0, 0.001))
        Assert.True(0.0.AngleEquals(-0.00001, 0.001))
        For Each dy In {0.00005, -0.00005}
            ' True merges near-collinear segments. The tiny dy, above or below, puts the bend at
            ' (5,0) on either side of angle zero, and both cases must merge five edges into four.
            Dim merged As New Poly({P(0, 0), P(5, 0), P(10, dy), P(10, 5), P(0, 5)}, True)
            Assert.Equal(4, merged.SegmentCount())
        Next
        ' The second wall is 100 long at ±0.005 radians from the first and starts at the same
        ' origin. FixOverlappingSections must fold it into the first in both cases, leaving one
        ' line.
        For Each tilt In {0.005, -0.005}
            Dim walls As New LineSet("w")
            walls.Add(1, 0, 0, 1000, 0, ExternalSideEnum.Right, ValidSidesEnum.Internal)
            walls.Add(2, 0, 0, 100, 100 * Math.Tan(tilt), ExternalSideEnum.Right, ValidSidesEnum.Internal)
            walls.FixOverlappingSections()
            Assert.Single(walls.Lines)
        Next
        ' The two lines differ only in the sign of a tiny y. IsParallel must match them whichever
        ' side of the wrap their angles fall on.
        Dim up As New SnapLine(P(1, 0), P(0, 0.00001), Guid.Empty)
        Assert.True(up.IsParallel(New SnapLine(P(1, 0), P(0, -0.00001), Guid.Empty)))
        Assert.True(up.IsParallel(P(0, -0.00001), P(1, 0)))
        ' A 45° line is not parallel.
        Assert.False(up.IsParallel(P(0, 0), P(1, 1)))
    End Sub

    <Fact>
    Public Sub G6_Snapping_PointsAndLines()
        Dim typeId = Guid.NewGuid()
        Dim sp As New SnapPoint(P(1, 1), typeId, Guid.NewGuid(), 2, 3)
        ' Translate adds (2,3) to (1,1), giving (3,4), which is 5 from the origin.
        sp.Translate(P(2, 3))
        Assert.Equal(P(3, 4), sp.Point)
        Assert.Equal(5, sp.Distance(P(0, 0)), 9)
        ' This constructor copies the type id and the index of 2 from the source. The source's
        ' point is left unchanged.
        Dim moved As New SnapPoint(sp, P(9, 9))
        Assert.Equal(typeId, moved.SnapPointTypeId)
        Assert.Equal(2, moved.Index)
        Assert.Equal(P(3, 4), sp.Point)

        Dim sl As New SnapLine(P(0, 0), P(4, 2), typeId)
        ' The midpoint of (0,0) to (4,2) is (2,1).
        Assert.Equal(P(2, 1), sl.MidPoint)
        Assert.True(sl.IsPointOnLine(P(2, 1)))
        Assert.False(sl.IsPointOnLine(P(2, 2)))
        ' (10,5) to (6,3) runs the opposite way along a parallel direction. IsApproxEqual likewise
        ' accepts the reversed line with a different type id.
        Assert.True(sl.IsParallel(P(10, 5), P(6, 3)))
        Assert.True(sl.IsApproxEqual(New SnapLine(P(4, 2), P(0, 0), Guid.Empty)))
        ' Translate moves both ends by (1,1).
        sl.Translate(P(1, 1))
        Assert.True(sl.ToLine().LinesEqual(P(1, 1), P(5, 3), False))
        ' Both ends share x = 3, so the line is vertical.
        Assert.True(New SnapLine(P(3, 3), P(3, 8), typeId).IsVertical())
    End Sub

End Class
