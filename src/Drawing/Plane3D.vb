' Stores a plane as a unit Normal and a Point on it and answers distance, projection, membership
' and segment-intersection queries. Several methods rebuild the plane equation a*x + b*y + c*z + d
' = 0, where d = -(Normal · Point).
Namespace Drawing
Public Class Plane3D

#Region " Properties "

    Public Property Normal As Vec3
    Public Property Point As Point3D

#End Region

#Region " Constructors "

    Public Sub New(point1 As Point3D, point2 As Point3D, point3 As Point3D)
        Dim edge1 As Vec3 = point2 - point1
        Dim edge2 As Vec3 = point3 - point1
        ' The normal follows the right-hand rule for point1, point2, point3, so listing the points
        ' in the opposite order flips it.
        Me.Normal = Cross(edge1, edge2).GetNormalisedVec3()
        Me.Point = point1
    End Sub


    ''' <summary>
    ''' The plane passes through startPoint perpendicular to direction; Line3D.Plane uses this to
    ''' get the plane normal to a line at its start.
    ''' </summary>
    Public Sub New(startPoint As Point3D, direction As Vec3)
        Me.Point = startPoint
        Me.Normal = direction.GetNormalisedVec3

    End Sub

#End Region

#Region " Common Functions "

    ''' <summary>
    ''' Moves pt's X and Y along Vec3.Up until they meet the plane, ignoring pt.Z; the division by
    ''' Normal · Up requires a plane that is not parallel to Up.
    ''' </summary>
    Public Function ProjectPointToSurface(pt As Point3D) As Vec3
        Dim surfaceNormal = Me.Normal
        Dim surfacePoint = Me.Point
        Dim pointOnProjectedLine As New Vec3(pt.X, pt.Y, 0)
        Dim dotUpAndNormal = surfaceNormal.Dot(Vec3.Up)
        Dim pointAdjustment = surfaceNormal.Dot(surfacePoint.ToVector - pointOnProjectedLine) / dotUpAndNormal
        Dim projectedPoint = pointOnProjectedLine + (Vec3.Up * pointAdjustment)

        Return projectedPoint
    End Function

    Private Function Cross(v1 As Vec3, v2 As Vec3) As Vec3
        Return New Vec3(v1.Y * v2.Z - v1.Z * v2.Y, v1.Z * v2.X - v1.X * v2.Z, v1.X * v2.Y - v1.Y * v2.X)
    End Function


#End Region

    Private Function Dot(v1 As Vec3, v2 As Vec3) As Double
        Return v1.X * v2.X + v1.Y * v2.Y + v1.Z * v2.Z
    End Function

    ''' <summary>
    ''' Dividing by Normal.Length keeps the distance correct even if Normal is later set to a vector
    ''' that is not unit length.
    ''' </summary>
    Public Function GetDistanceToPoint(ByVal point As Point3D) As Double
        Dim a = Normal.X
        Dim b = Normal.Y
        Dim c = Normal.Z
        Dim d = -(a * Me.Point.X + b * Me.Point.Y + c * Me.Point.Z)

        Return Math.Abs(Normal.Dot(point.ToVector()) + d) / Normal.Length
    End Function

    Public Function GetIntersection(ByVal line As Line3D, Optional ByVal tolerance As Double = 0.00001) As Point3D?

        Dim normalDotDirection = Me.Normal.Dot(line.Direction)

        'the line is parallel to the plane.
        If System.Math.Abs(normalDotDirection) < tolerance Then
            Return Nothing
        End If

        Dim a = Me.Normal.X
        Dim b = Me.Normal.Y
        Dim c = Me.Normal.Z
        Dim d = -(a * Me.Point.X + b * Me.Point.Y + c * Me.Point.Z)
        ' k is the parameter along line.Direction, so limiting it to the range 0 to 1 keeps hits
        ' on the segment: a plane through (0,0,5) with normal (0,0,1) meets (0,0,0)-(0,0,10) at k
        ' = 0.5, the point (0,0,5).
        Dim k = (-d - Me.Normal.Dot(line.StartPoint.ToVector)) / normalDotDirection
        If k < 0 OrElse k > 1 Then
            Return Nothing
        End If

        Return line.StartPoint + (line.Direction * k)
    End Function

    Public Function ProjectPoint(ByVal pt As Point3D) As Point3D
        ' Signed distance along the normal, so a point on either side is moved onto the plane.
        Dim dist = Me.Normal.Dot(pt - Me.Point)
        ' Gives the exact foot point only while Normal has unit length, as both constructors set
        ' it.
        Dim plane2Pt = Me.Normal * -dist
        Return pt + plane2Pt
    End Function


    Public Function PointOnPlane() As Point3D
        Dim a = Me.Normal.X
        Dim b = Me.Normal.Y
        Dim c = Me.Normal.Z
        Dim d = -(a * Me.Point.X + b * Me.Point.Y + c * Me.Point.Z)

        ' Solves for the coordinate with the largest normal component so the divisor is the
        ' biggest available, with ties going to X and then Y; normal (0,0,1) through (3,4,5) gives
        ' (0,0,5).
        If Math.Abs(Normal.X) >= Math.Abs(Normal.Y) Then
            If Math.Abs(Normal.X) >= Math.Abs(Normal.Z) Then
                Return New Point3D(-d / Normal.X, 0, 0)
            End If
        End If

        If Math.Abs(Normal.Y) >= Math.Abs(Normal.Z) Then
            Return New Point3D(0, -d / Normal.Y, 0)
        End If

        Return New Point3D(0, 0, -d / Normal.Z)
    End Function

    Public Function IsOnPlane(ByVal pt As Point3D, Optional ByVal tolerance As Double = 0.0001) As Boolean
        Return (System.Math.Abs(DistanceToPoint(pt)) <= tolerance)
    End Function

    Public Function DistanceToPoint(ByVal pt As Point3D) As Double
        Dim a = Me.Normal.X
        Dim b = Me.Normal.Y
        Dim c = Me.Normal.Z
        Dim d = -(a * Me.Point.X + b * Me.Point.Y + c * Me.Point.Z)

        Return (System.Math.Abs(a * pt.X + b * pt.Y + c * pt.Z + d) / System.Math.Sqrt(a * a + b * b + c * c))
    End Function

End Class
End Namespace
