' Represents a 3D segment whose Direction is the unnormalised vector from StartPoint to EndPoint,
' so a parameter running from 0 to 1 spans the segment. The intersection, projection and
' containment tests build on Direction, ProjectPoint and the shared Epsilon, and the plane
' intersection uses Plane3D.PointOnPlane.
Imports GARTERO.[Shared].Drawing

Namespace Drawing
Public Class Line3D

#Region " Properties "

    ''' <summary>
    ''' A single tolerance is compared with plain distances, squared distances and a squared cross
    ''' length, so its effect differs by check; against a squared distance it allows a distance of
    ''' about 0.00032.
    ''' </summary>
    Public Shared ReadOnly Epsilon As Double = 0.0000001

    Public Property StartPoint As Point3D
    Public Property EndPoint As Point3D

    Public ReadOnly Property Direction() As Vec3
        Get
            Return EndPoint - StartPoint
        End Get
    End Property

    Public ReadOnly Property Plane() As Plane3D
        Get
            Return New Plane3D(StartPoint, Direction)
        End Get
    End Property

    Public Sub New()

    End Sub

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The direction is normalised, so EndPoint lies one unit from point: (0,0,0) with (0,0,5) ends
    ''' at (0,0,1). FromPoints goes through this constructor, so its result ends one unit toward p2
    ''' rather than at p2.
    ''' </summary>
    Public Sub New(point As Point3D, direction As Vec3)
        Me.StartPoint = point
        Me.EndPoint = Me.StartPoint + direction.GetNormalisedVec3

    End Sub

    Public Sub New(edgeStart As Point3D, edgeEnd As Point3D)
        Me.StartPoint = edgeStart
        Me.EndPoint = edgeEnd
    End Sub

    Public Shared Function FromPoints(p1 As Point3D, p2 As Point3D) As Line3D
        Dim direction = p2 - p1
        Return New Line3D(p1, direction)
    End Function

#End Region

#Region " Common Functions "

    Public Function IsOnLeftSide(point As Point3D) As Boolean
        Dim vectorToPoint = point - Me.StartPoint
        Dim crossProduct = Me.Direction.Cross(vectorToPoint)

        Return crossProduct.Dot(Vec3.Up) > 0
    End Function

    ''' <summary>
    ''' Returns StartPoint + Direction * y, the point on this line closest to the other line, which
    ''' is the crossing point when the lines meet. y is not clamped, so the result may lie beyond
    ''' either end; for (0,0,0)-(2,0,0) against (1,-1,0)-(1,1,0), y is 0.5 and the result is
    ''' (1,0,0).
    ''' </summary>
    Public Function GetIntersection(line As Line3D) As Point3D?

        Dim thisCrossLine = Me.Direction.Cross(line.Direction)
        Dim crossLengthSquared = thisCrossLine.LengthSquared

        ' A squared cross length below Epsilon is treated as parallel; because the directions are
        ' not normalised, short segments reach this threshold sooner.
        If crossLengthSquared < Epsilon Then
            Return Nothing
        End If

        Dim x = line.StartPoint - Me.StartPoint
        Dim y = x.Cross(line.Direction).Dot(thisCrossLine) / crossLengthSquared

        Return Me.StartPoint + (Me.Direction * y)

    End Function

    ''' <summary>
    ''' Unlike Plane3D.GetIntersection, this method tests for a parallel segment with an exact zero
    ''' rather than a tolerance.
    ''' </summary>
    Public Function TryGetIntersection(plane As Plane3D) As Point3D?

        Dim vec = Me.EndPoint - Me.StartPoint
        Dim dot = vec.Dot(plane.Normal)

        ' the segment is parallel to plane
        If dot = 0 Then
            Return Nothing
        End If

        ' find the intersection offset
        Dim t = (plane.PointOnPlane - Me.StartPoint).Dot(plane.Normal) / dot

        ' is the intersection along the segment?
        If t < 0 OrElse t > 1 Then
            ' nope
            Return Nothing
        End If

        ' yep, compute the actual intersection point
        Dim pt = Me.StartPoint + vec * t

        Return pt
    End Function

    Public Function LengthSquared() As Double
        Return Me.StartPoint.DistanceSquared(Me.EndPoint)
    End Function

    Public Function IsOnLineSegment(point1 As Point3D, point2 As Point3D) As Boolean

        Dim d11 = Me.StartPoint.DistanceTo(point1)
        Dim d12 = Me.EndPoint.DistanceTo(point1)
        Dim d21 = Me.StartPoint.DistanceTo(point2)
        Dim d22 = Me.EndPoint.DistanceTo(point2)

        ' test the easy cases first
        If d11 < Epsilon AndAlso d22 < Epsilon Then
            Return True
        End If

        ' dito
        If d12 < Epsilon AndAlso d21 < Epsilon Then
            Return True
        End If

        ' nope, find the closest point methodically
        Dim lineLengthSquared = Me.LengthSquared()

        Dim dot1 = Me.Direction.Dot(point1 - Me.StartPoint)
        Dim dot2 = Me.Direction.Dot(point2 - Me.StartPoint)

        ' either point lies behind the start
        If dot1 < -Epsilon OrElse dot2 < -Epsilon Then
            Return False
        End If

        ' Project both points onto the segment
        ' Then check that each point lies on its projection and within the segment's length

        Dim projected1 = Me.ProjectPoint(point1)
        Dim projected2 = Me.ProjectPoint(point2)

        ' a point lies off the line
        If projected1.DistanceToSquared(point1) >= Epsilon OrElse projected2.DistanceToSquared(point2) >= Epsilon Then
            Return False
        End If

        Dim squaredDistanceToProjected1 = Me.StartPoint.DistanceToSquared(projected1)
        Dim squaredDistanceToProjected2 = Me.StartPoint.DistanceToSquared(projected2)

        If (squaredDistanceToProjected1 > lineLengthSquared) OrElse (squaredDistanceToProjected2 > lineLengthSquared) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Because ProjectPoint clamps to the segment, a point on the extended line past either end
    ''' does not count: for (0,0,0)-(1,0,0), the point (2,0,0) is 1 away.
    ''' </summary>
    Public Function IsOnLine(pt As Point3D, Optional tolerance As Double = 0.0001) As Boolean
        Dim d = (Me.ProjectPoint(pt) - pt).Length
        Return (d < tolerance)
    End Function

    ''' <summary>
    ''' The early returns clamp the projection parameter to the range 0 to 1; a zero-length segment
    ''' gives dot 0 and returns StartPoint before any division. For (0,0,0)-(4,0,0), pt (1,3,0)
    ''' gives t = 4/16 and the result (1,0,0).
    ''' </summary>
    Public Function ProjectPoint(pt As Point3D) As Point3D
        Dim vec = Me.EndPoint - Me.StartPoint
        Dim vecFromStart = pt - Me.StartPoint
        Dim dot = vecFromStart.Dot(vec)

        If dot <= 0 Then Return Me.StartPoint
        Dim vecLengthSquared = vec.LengthSquared

        If dot >= vecLengthSquared Then Return Me.EndPoint

        Dim t = dot / vecLengthSquared
        Return Me.StartPoint + vec * t
    End Function


#End Region


End Class
End Namespace
