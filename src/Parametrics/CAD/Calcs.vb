Namespace Parametrics.CAD
Public Class Calcs

    ''' <summary>
    ''' dblAngle is in radians, measured from +X through cos/sin.
    ''' </summary>
    Shared Function CDLPolar(P1 As PointR, dblAngle As Double,
      dblDist As Double) As PointR

        Dim x As Double, y As Double
        x = P1.X + Math.Cos(dblAngle) * dblDist
        y = P1.Y + Math.Sin(dblAngle) * dblDist
        CDLPolar = New PointR(x, y)
    End Function

    ''' <summary>
    ''' Returns the angle of P1-&gt;P2 in [0, 2PI). Points closer than 1e-9 on both axes give 0. For
    ''' example, P2 - P1 = (-1, -1) gives Atan(1) = PI/4, which the third quadrant step turns into
    ''' 5PI/4.
    ''' </summary>
    Shared Function CDLAngle(P1 As PointR, P2 As PointR) As Double
        Dim dblX As Double, dblY As Double, dblPI As Double, dblAngle As Double
        Dim sngDirX As Single, sngDirY As Single

        dblX = P2.X - P1.X
        dblY = P2.Y - P1.Y

        ' Near-zero offsets take the axis cases, so the Atan step never divides by a tiny dblX.
        ' The constants at the vertical cases are HALF_PI and ONE_HALF_PI.
        If Math.Abs(dblX) < 0.000000001 Then
            If Math.Abs(dblY) < 0.000000001 Then
                dblAngle = 0
            Else
                If dblY >= 0 Then
                    dblAngle = 1.57079632679489
                Else
                    dblAngle = 4.71238898038469
                End If
            End If
        Else
            If Math.Abs(dblY) < 0.000000001 Then
                If dblX >= 0 Then
                    dblAngle = 0
                Else
                    dblAngle = Math.PI
                End If
            Else
                sngDirX = Math.Sign(dblX)
                sngDirY = Math.Sign(dblY)
                dblX = Math.Abs(dblX)
                dblY = Math.Abs(dblY)
                dblPI = Math.PI * 2

                dblAngle = Math.Atan(dblY / dblX)

                If sngDirX = -1 And sngDirY = 1 Then dblAngle = Math.PI - dblAngle
                If sngDirX = 1 And sngDirY = -1 Then dblAngle = dblPI - dblAngle
                If sngDirX = -1 And sngDirY = -1 Then dblAngle = Math.PI + dblAngle
                ' Wraps a full turn back to 0 so the result stays below 2PI.
                If dblAngle >= dblPI Then dblAngle = dblAngle - dblPI

            End If
        End If
        CDLAngle = dblAngle
    End Function

    ''' <summary>
    ''' Measures distance in XY only; Z is ignored.
    ''' </summary>
    Shared Function CDLDist(P1 As PointR, P2 As PointR) As Double
        CDLDist = Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
    End Function

    ''' <summary>
    ''' The step is dblDist times the length of varUnitDirect, so the direction must have unit
    ''' length for dblDist to be the true distance. Z is copied from P1.
    ''' </summary>
    Shared Function CDLPolar(P1 As PointR, varUnitDirect As PointR, dblDist As Double) As PointR
        Dim varPolar As PointR
        varPolar.X = P1.X + varUnitDirect.X * dblDist
        varPolar.Y = P1.Y + varUnitDirect.Y * dblDist
        varPolar.Z = P1.Z
        CDLPolar = varPolar
    End Function

    ' <summary>Resolves the shortest distance from a point to a line in a 2D XY plane. Ignores Z values.</summary>
    ' <param name="P1">A straight line segment starting point or origin.</param>
    ' <param name="P2">A straight line segment end point or border.</param>
    ' <param name="P3">The original free point to find the shortest distance from.</param>
    ' <param name="P4">The resulting perpendicular point.</param>
    Shared Sub CDLPoint2Line2D(P1 As PointR, P2 As PointR, P3 As PointR, ByRef P4 As PointR)
        ' Projects P3 onto the infinite line through P1 and P2 without clamping, so param can be
        ' below 0 or above 1. When P1 = P2, param stays 0 and P4 = P1.
        Dim dx As Double = P2.X - P1.X, dy As Double = P2.Y - P1.Y
        Dim x As Double = P3.X - P1.X, y As Double = P3.Y - P1.Y
        Dim dotProduct As Double = dx * x + dy * y, squareDistance As Double = dx * dx + dy * dy
        Dim param As Double
        If squareDistance <> 0 Then param = dotProduct / squareDistance
        x = dx * param : y = dy * param
        P4.X = P1.X + x : P4.Y = P1.Y + y : P4.Z = P3.Z
    End Sub

    ' <summary>Resolves the perpendicular intersection of a point on a line in 2D XY plane within a segment. Ignores Z value. May not intersect within segment.</summary>
    ' <param name="P1">A straight line segment starting point or origin.</param>
    ' <param name="P2">A straight line segment end point or border.</param>
    ' <param name="P3">The original free point to find the perpendicular from.</param>
    ' <param name="P4">The resulting perpendicular point.</param>
    Shared Function CDLPerp(P1 As PointR, P2 As PointR, P3 As PointR, ByRef p4 As PointR) As Boolean
        ' Always returns True, whether or not P4 lies within the segment.
        CDLPoint2Line2D(P1, P2, P3, p4)
        Return True
    End Function

    Shared Function CDLIntLineLine(P1 As PointR, P2 As PointR, P3 As PointR, p4 As PointR, ByRef p5 As PointR) As Boolean

        Dim varRet As Boolean = False
        ' dblBottom is the 2D cross product of the two directions. Zero means the lines are
        ' parallel or coincident; p5 is then set to P1 and False is returned.
        Dim dblBottom As Double = (P2.X - P1.X) * (P3.Y - p4.Y) - (P3.X - p4.X) * (P2.Y - P1.Y)

        If dblBottom = 0 Then

            p5 = P1
        Else
            Dim dblTTop = (P3.X - P1.X) * (P3.Y - p4.Y) - (P3.X - p4.X) * (P3.Y - P1.Y)
            Dim dblUTop = (P2.X - P1.X) * (P3.Y - P1.Y) - (P3.X - P1.X) * (P2.Y - P1.Y)

            ' dblT is the parameter along P1->P2. The result is where the infinite lines meet and
            ' may lie outside either segment.
            Dim dblT As Double = dblTTop / dblBottom
            p5 = New PointR(
            P1.X + dblT * (P2.X - P1.X),
            P1.Y + dblT * (P2.Y - P1.Y))

            varRet = True
        End If

        Return varRet
    End Function

    ''' <summary>
    ''' The line is treated as infinite and the arc as a full circle; no arc angles are checked. A
    ''' zero radius or a zero-length line returns False and leaves NearInt and FarInt unchanged.
    ''' </summary>
    Shared Function CDLIntLineArc(
      LineStart As PointR,
      LineEnd As PointR,
      ArcCentre As PointR,
      ArcRadius As Double,
      ByRef NearInt As PointR,
      ByRef FarInt As PointR) As Boolean

    'Returns the near and far intersections
    'Note that Near and Far intersections may be closer together than start and end of Line
    'Returns false if there is no intersection
        Dim dx As Double, dy As Double, dist As Double
        Dim LineAngle As Double
        Dim ptB As PointR, ptL As PointR
        Dim x As Decimal, y As Decimal, dcmalOnLine As Decimal
        Dim TempPt1 As PointR, TempPt2 As PointR

        CDLIntLineArc = False

        If ArcRadius = 0 Then Exit Function

        dx = LineEnd.X - LineStart.X
        dy = LineEnd.Y - LineStart.Y

        If dx = 0 And dy = 0 Then Exit Function

        LineAngle = CDLAngle(LineStart, LineEnd)

        x = 0.0#
        y = 0.0#
        ' For lines along an axis, the nearest point to the centre is taken directly. A vertical
        ' line gives (LineStart.X, ArcCentre.Y).
        If Math.Abs(dx) < 0.000000001 Then
            x = System.Convert.ToDecimal(LineStart.X)
            y = System.Convert.ToDecimal(ArcCentre.Y)
        ElseIf Math.Abs(dy) < 0.000000001 Then
            x = System.Convert.ToDecimal(ArcCentre.X)
            y = System.Convert.ToDecimal(LineStart.Y)
        Else
            ptB = LineEnd - LineStart
            ptL = ArcCentre - LineStart

            ' Convert.ToDecimal throws OverflowException for values outside the Decimal range or
            ' for NaN.
            Dim dblDotProduct As Decimal = System.Convert.ToDecimal((ptB.X * ptL.X) + (ptB.Y * ptL.Y))
            Dim dblBSqrd As Decimal = System.Convert.ToDecimal(ptB.X * ptB.X + ptB.Y * ptB.Y)

            Dim dblPX As Decimal = System.Convert.ToDecimal(LineStart.X)
            Dim dblPY As Decimal = System.Convert.ToDecimal(LineStart.Y)
            Dim dblBX As Decimal = System.Convert.ToDecimal(ptB.X)
            Dim dblBY As Decimal = System.Convert.ToDecimal(ptB.Y)

            dcmalOnLine = System.Convert.ToDecimal(0)

            If System.Convert.ToDouble(dblBSqrd) <> 0 Then
                dcmalOnLine = dblDotProduct / dblBSqrd
            End If

            If System.Convert.ToDouble(dblBSqrd) <> 0 Then
                x = dblPX + dblBX * dcmalOnLine
                y = dblPY + dblBY * dcmalOnLine
            Else
                x = dblPX
                y = dblPY
            End If
        End If
        'Here, x,y is the point on the line nearest to the circle centre
        dx = ArcCentre.X - System.Convert.ToDouble(x)
        dy = ArcCentre.Y - System.Convert.ToDouble(y)
        dist = Math.Sqrt(dx * dx + dy * dy)

        If dist > ArcRadius Then Exit Function 'No intersection with circle

        ' A tangent line returns the same point in both outputs.
        If ArcRadius * ArcRadius - dist * dist <= 0 Then
            'One point
            NearInt = New PointR(System.Convert.ToDouble(x), System.Convert.ToDouble(y))
            FarInt = New PointR(System.Convert.ToDouble(x), System.Convert.ToDouble(y))
            Return True
        End If

        ' Half the chord length. For example, radius 5 and distance 3 give 4. NearInt lies against
        ' the LineStart->LineEnd direction from the foot point, and FarInt lies along it.
        Dim dblDeltaX As Double = Math.Sqrt(ArcRadius ^ 2 - dist ^ 2)
        dx = dblDeltaX * Math.Cos(LineAngle)
        dy = dblDeltaX * Math.Sin(LineAngle)

        TempPt1.X = System.Convert.ToDouble(x) - dx
        TempPt1.Y = System.Convert.ToDouble(y) - dy
        TempPt2.X = System.Convert.ToDouble(x) + dx
        TempPt2.Y = System.Convert.ToDouble(y) + dy

        NearInt = TempPt1
        FarInt = TempPt2

        Return True
    End Function

End Class
End Namespace
