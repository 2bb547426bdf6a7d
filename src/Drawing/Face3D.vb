' Models a planar face as an ordered vertex list, with its plane built from the first three
' points. The edge walks treat the list as closed, pairing the last vertex with the first through
' Mod. GetPlaneIntersection passes each edge crossing through IsOnFace and IsOnLine, all with a
' 0.0001 tolerance.
Namespace Drawing

    Public Class Face3D

#Region " CONSTRUCTORS "

        ''' <summary>
        ''' Needs at least three points, since indexes 0 to 2 are read at once; later points are not
        ''' checked against the plane.
        ''' </summary>
        Public Sub New(points As List(Of Point3D))
            Me.Points = points
            Me.Plane = New Plane3D(points(0), points(1), points(2))
        End Sub

#End Region

#Region " PUBLIC PROPERTIES "

        Public Property Plane As Plane3D
        Public Property Points As List(Of Point3D)

#End Region

#Region " PUBLIC METHODS "

        ''' <summary>
        ''' Sums (x2 - x1) * (y2 + y1) over the closed loop using X and Y only; the square (0,0),
        ''' (0,1), (1,1), (1,0) gives 2, so True, and an empty list gives 0, so False.
        ''' </summary>
        Public Shared Function IsClockwise(pts As List(Of Point3D)) As Boolean
            Dim result = 0.0
            For p1 = 0 To pts.Count - 1
                Dim pt1 = pts(p1)
                Dim pt2 = pts((p1 + 1) Mod pts.Count)
                result += (pt2.X - pt1.X) * (pt2.Y + pt1.Y)
            Next
            Return result > 0
        End Function

        Public Overridable Function Copy() As Face3D
            Return New Face3D(Points)
        End Function

        ''' <summary>
        ''' Keeps each edge-line crossing that lies on the face, skipping any within 0.0001 of one
        ''' already found, so a crossing at a shared vertex appears once.
        ''' </summary>
        Public Function GetPlaneIntersection(plane As Plane3D) As List(Of Point3D)
            Dim result = New List(Of Point3D)
            For p1 = 0 To Points.Count - 1
                Dim pt1 = Points(p1)
                Dim pt2 = Points((p1 + 1) Mod Points.Count)
                Dim line = New Line3D(pt1, pt2)
                Dim pt = line.TryGetIntersection(plane)
                If pt IsNot Nothing AndAlso IsOnFace(CType(pt, Point3D)) Then
                    Dim found = False
                    For Each ptFound In result
                        If ptFound.ApproxEqual(CType(pt, Point3D), 0.0001) Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then result.Add(CType(pt, Point3D))
                End If
            Next
            Return result
        End Function

        Public Function GetPoly() As Poly
            Return New Poly(Points.Select(Function(x) x.ToPoint2D))
        End Function

        Public Function IsClockwise() As Boolean
            Dim result = 0.0
            For p1 = 0 To Points.Count - 1
                Dim pt1 = Points(p1)
                Dim pt2 = Points((p1 + 1) Mod Points.Count)
                result += (pt2.X - pt1.X) * (pt2.Y + pt1.Y)
            Next
            Return result > 0
        End Function

        ''' <summary>
        ''' True only when the projection lies on an edge segment, so a point inside the outline but
        ''' off every edge returns False.
        ''' </summary>
        Public Function IsOnFace(pt As Point3D) As Boolean
            If Not Plane.IsOnPlane(pt, 0.0001) Then Return False
            Dim projection = Plane.ProjectPoint(pt)
            Dim pts = Points
            For p1 = 0 To pts.Count - 1
                Dim pt1 = pts(p1)
                Dim pt2 = pts((p1 + 1) Mod pts.Count)
                Dim line = New Line3D(pt1, pt2)
                If line.IsOnLine(projection, 0.0001) AndAlso
                    IsOnLine(projection, pt1, pt2) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' A point between the ends makes d1 + d2 equal the edge length: for edge (0,0,0)-(2,0,0),
        ''' (1,0,0) gives 1 + 1 = 2, while (3,0,0) gives 3 + 1 = 4.
        ''' </summary>
        Public Function IsOnLine(intersection As Point3D, edgeStart As Point3D, edgeEnd As Point3D) As Boolean
            Dim d1 = intersection.DistanceTo(edgeStart)
            Dim d2 = intersection.DistanceTo(edgeEnd)
            Return Math.Abs(edgeStart.DistanceTo(edgeEnd) - (d1 + d2)) < 0.0001
        End Function

        Public Function IsOnPlane(pt As Point3D) As Boolean
            Return Plane.IsOnPlane(pt, 0.0001)
        End Function

#End Region

    End Class

End Namespace
