Option Strict On
Option Explicit On

Namespace Mathematics
''' <summary>
''' A collection of functions useful for drawing, mathematics.
''' </summary>
Public Module Functions
    ''' <summary>
    ''' Multiply degrees by this factor to get radians, so 180 * DegsToRad = Math.PI. RadToDegs
    ''' converts the other way.
    ''' </summary>
    Public DegsToRad As Double = Math.PI / 180.0
    Public RadToDegs As Double = 1.0 / DegsToRad
    Public PI2 As Double = Math.PI * 2.0
    Public HALF_PI As Double = Math.PI / 2.0
    Public ONE_HALF_PI As Double = Math.PI * 1.5

    <Runtime.CompilerServices.Extension()>
    Public Function ApproxEquals(value1 As Double, value2 As Double, Optional delta As Double = 0.0001) As Boolean
        Return Math.Abs(value1 - value2) <= delta
    End Function

    ''' <summary>
    ''' Returns the angle in radians from (x1, y1) to (x2, y2), in the range -PI to PI given by
    ''' Atan2. For example, (0,0) to (0,1) gives HALF_PI.
    ''' </summary>
    Public Function Angle(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Dim deltaY As Double = y2 - y1
        Dim deltaX As Double = x2 - x1
        Return Math.Atan2(deltaY, deltaX)
    End Function

    Public Function AngleInDegrees(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Return Angle(x1, y1, x2, y2) * RadToDegs
    End Function

    '''<summary>
    ''' Computes the angle between the vectors P0P1 and P0P2 in a
    ''' clockwise direction, from P0P1 to P0P2.
    ''' Ranges from 0.0 to 2Pi.
    '''</summary>
    Public Function Angle(originX As Double, originY As Double, pt1x As Double,
                pt1y As Double, pt2x As Double, pt2y As Double) As Double

        ' These local constants hide the module's PI2 inside this function.
        Const PI As Double = Math.PI
        Const PI2 As Double = PI * 2.0

        ' Both vectors point from the points back to the origin. Negating both vectors leaves
        ' cross and dot unchanged, so the angle is the same as for vectors taken from the origin.
        Dim dx1 As Double = originX - pt1x
        Dim dy1 As Double = originY - pt1y
        Dim dx2 As Double = originX - pt2x
        Dim dy2 As Double = originY - pt2y

        Dim cross As Double = dx1 * dy2 - dy1 * dx2
        Dim dot As Double = dx1 * dx2 + dy1 * dy2

        Dim result As Double = System.Math.Atan2(cross, dot)
        ' Atan2 returns a value from -PI to PI. Negative results are shifted up by 2PI so the
        ' result lies in [0, 2PI). For example, -HALF_PI becomes ONE_HALF_PI.
        If result < 0 Then
            Return (PI + (PI + result))
        Else
            Return result
        End If
    End Function

    '''<summary>
    ''' Tests two angles are equal to an acceptable precision.
    ''' 
    ''' Returns true iff angle1 = angle2 to within precision.
    '''</summary>
    <Runtime.CompilerServices.Extension()>
    Public Function AngleEquals(angle1 As Double, angle2 As Double, precision As Double) As Boolean
        ' Mod keeps the sign of the dividend, so negative angles are first shifted up by PI2.
        ' Then a value within precision of PI2 is pulled down to near 0, so 2PI - tiny, -tiny and
        ' 0 compare equal.
        angle1 = angle1 Mod PI2
        angle2 = angle2 Mod PI2
        If (angle1 < 0) Then
            angle1 = angle1 + PI2
        End If
        If (ApproxEquals(angle1, PI2, precision)) Then
            angle1 = angle1 - PI2
        End If
        If (angle2 < 0) Then
            angle2 = angle2 + PI2
        End If
        If (ApproxEquals(angle2, PI2, precision)) Then
            angle2 = angle2 - PI2
        End If

        Return ApproxEquals(angle1, angle2, precision)
    End Function

End Module
End Namespace
