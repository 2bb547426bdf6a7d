Imports GARTERO.[Shared].Drawing
Imports GARTERO.[Shared].Mathematics

Namespace Drawing
    ''' <summary>
    ''' Represents a 2D Vector
    ''' </summary>
    Public Structure Vec2
        ''' <summary>Gets the x coordinate of the vector</summary>
        Public X As Double
        ''' <summary>Gets or sets the y coordinate of the vector</summary>
        Public Y As Double

        ''' <summary>A shortcut for a vector pointing up</summary>
        Public Shared ReadOnly Property Up As Vec2
            Get
                Return New Vec2(0, 1)
            End Get
        End Property
        ''' <summary>A shortcut for a vector pointing down</summary>
        Public Shared ReadOnly Property Down As Vec2
            Get
                Return New Vec2(0, -1)
            End Get
        End Property
        ''' <summary>A shortcut for a vector pointing left</summary>
        Public Shared ReadOnly Property Left As Vec2
            Get
                Return New Vec2(-1, 0)
            End Get
        End Property
        ''' <summary>A shortcut for a vector pointing right</summary>
        Public Shared ReadOnly Property Right As Vec2
            Get
                Return New Vec2(1, 0)
            End Get
        End Property

        ''' <summary>Gets the normalised vector of this vector</summary>
        Public ReadOnly Property NormalisedVector As Vec2
            Get
                ' The structure is copied into temp, so Normalise changes only the copy and Me
                ' keeps its length.
                Dim temp As Vec2 = Me
                temp.Normalise()
                Return temp
            End Get
        End Property

        ''' <summary>Gets if the vector is pointing horizontally i.e. either left or right</summary>
        Public ReadOnly Property IsHorizontal As Boolean
            Get
                ' Components are rounded to 3 decimals before testing, so anything under about
                ' 0.0005 counts as zero: (1, 0.0004) is horizontal and also IsRight. A zero vector
                ' is neither horizontal nor vertical.
                If Math.Round(X, 3) <> 0 AndAlso Math.Round(Y, 3) = 0 Then Return True Else Return False
            End Get
        End Property
        ''' <summary>Gets if the vector is pointing vertically i.e. either up or down</summary>
        Public ReadOnly Property IsVertical As Boolean
            Get
                If Math.Round(X, 3) = 0 AndAlso Math.Round(Y, 3) <> 0 Then Return True Else Return False
            End Get
        End Property

        ''' <summary>Determines whether the vector is pointing to the right</summary>
        Public ReadOnly Property IsRight As Boolean
            Get
                If Math.Round(X, 3) > 0 AndAlso Math.Round(Y, 3) = 0 Then Return True Else Return False
            End Get
        End Property
        ''' <summary>Determines whether the vector is pointing to the left</summary>
        Public ReadOnly Property IsLeft As Boolean
            Get
                If Math.Round(X, 3) < 0 AndAlso Math.Round(Y, 3) = 0 Then Return True Else Return False
            End Get
        End Property
        ''' <summary>Determines whether the vector has no magnitude</summary>
        Public ReadOnly Property IsZero As Boolean
            Get
                ' The same rounding applies: (0.0004, -0.0004) counts as zero here, even though
                ' Normalise would still scale it to length 1.
                If Math.Round(X, 3) = 0 AndAlso Math.Round(Y, 3) = 0 Then Return True Else Return False
            End Get
        End Property
        ''' <summary>Determines whether the vector is pointing upwards</summary>
        Public ReadOnly Property IsUp As Boolean
            Get
                If Math.Round(X, 3) = 0 AndAlso Math.Round(Y, 3) > 0 Then Return True Else Return False
            End Get
        End Property
        ''' <summary>Determines whether the vector is pointing downwards</summary>
        Public ReadOnly Property IsDown As Boolean
            Get
                If Math.Round(X, 3) = 0 AndAlso Math.Round(Y, 3) < 0 Then Return True Else Return False
            End Get
        End Property

        ''' <summary>
        ''' Creates a new <see cref="Vec2"/> object
        ''' </summary>
        ''' <param name="x">The value for the x-coordinate</param>
        ''' <param name="y">The value for the y-coordinate</param>
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub
        ''' <summary>
        ''' Gets a first normal of the vector
        ''' </summary>
        Public Function GetNormal1() As Vec2
            ' Rotates 90 degrees counterclockwise and keeps the length: (1, 0) gives (0, 1).
            Return New Vec2(-Y, X)
        End Function
        ''' <summary>
        ''' Gets a second normal of the vector
        ''' </summary>
        Public Function GetNormal2() As Vec2
            ' Rotates 90 degrees clockwise, the opposite of GetNormal1: (1, 0) gives (0, -1).
            Return New Vec2(Y, -X)
        End Function
        ''' <summary>
        ''' Determines if two vectors are approximately the same
        ''' </summary>
        ''' <param name="v">The vector to compare against</param>
        ''' <param name="precision">Number of decimal points to use</param>
        Public Function ApproxEqual(v As Vec2, Optional precision As Double = 0.001) As Boolean
            ' Each component is checked separately with the same precision, and both must pass.
            If Not ApproxEquals(X, v.X, precision) Then Return False
            If Not ApproxEquals(Y, v.Y, precision) Then Return False
            Return True
        End Function
        ''' <summary>
        ''' Inverts (flips) the x coordinate of the vector
        ''' </summary>
        Public Sub InvertX()
            X *= -1
        End Sub
        ''' <summary>
        ''' Inverts (flips) the y coordinate of the vector
        ''' </summary>
        Public Sub InvertY()
            Y *= -1
        End Sub
        ''' <summary>
        ''' Inverts the whole vector
        ''' </summary>
        Public Sub Invert()
            X *= -1
            Y *= -1
        End Sub
        ''' <summary>
        ''' Gets an inverted (flipped) version of the vector, about the X axis
        ''' </summary>
        Public Function ToInvertX() As Vec2
            ' Negates X only, and only on a copy: (2, 3) gives (-2, 3) while Me keeps (2, 3).
            Dim vec As Vec2 = Me
            vec.InvertX()
            Return vec
        End Function
        ''' <summary>
        ''' Gets an inverted (flipped) version of the vector, about the Y axis
        ''' </summary>
        Public Function ToInvertY() As Vec2
            Dim vec As Vec2 = Me
            vec.InvertY()
            Return vec
        End Function
        ''' <summary>
        ''' Gets an inverted (flipped) version of the vector
        ''' </summary>
        Public Function ToInvert() As Vec2
            Dim vec As Vec2 = Me
            vec.Invert()
            Return vec
        End Function
        ''' <summary>
        ''' Normalises the vector
        ''' </summary>
        Public Sub Normalise()
            ' There is no zero check. A zero vector divides 0 by 0, so both components become NaN.
            ' Vec3.Normalise instead leaves a zero vector unchanged.
            Dim m As Double = Magnitude()
            X /= m
            Y /= m
        End Sub
        ''' <summary>
        ''' Sets the magnitude of the vector with respect to the factor sent.
        ''' </summary>
        ''' <param name="amount">The factor by which the vector magnitude will be changed</param>
        Public Sub SetMagnitude(amount As Double)
            ' amount is the resulting length, not a multiplier: (3, 4) with amount 10 becomes (6,
            ' 8). A negative amount also reverses the direction, and a zero vector becomes NaN
            ' through Normalise.
            Normalise()
            X *= amount
            Y *= amount
        End Sub
        ''' <summary>
        ''' Returns the magintude of the vector with respect to the factor sent.
        ''' </summary>
        ''' <param name="amount">The factor by which the vector magnitude will be changed</param>
        Public Function ToSetMagnitude(amount As Double) As Vec2
            Dim Vec As Vec2 = Me
            Vec.SetMagnitude(amount)
            Return Vec
        End Function
        ''' <summary>
        ''' Gets the point on the end of the vector at its current direction and with the given length, given its starting point at (0, 0)
        ''' </summary>
        Public Function GetExtendedPoint(amount As Double) As Point2D
            ' Gives the point at distance amount from the origin along this direction: (0, 2) with
            ' amount 5 gives (0, 5).
            Dim PointVec As Vec2 = Me
            PointVec.SetMagnitude(amount)
            Return New Point2D(PointVec.X, PointVec.Y)
        End Function
        ''' <summary>
        ''' Returns the vector object's magnitude
        ''' </summary>
        Public Function Magnitude() As Double
            Magnitude = Math.Sqrt((Me.X ^ 2) + (Me.Y ^ 2))
        End Function
        ''' <summary>
        ''' Gets the angle (in radians) that the vector is pointing, relative to the positive X axis
        ''' </summary>
        Public Function AngleFromXAxisInRadians() As Double
            ' Atan2 returns a value in (-pi, pi]. Negative results are shifted up by 2*pi, so the
            ' result always lies in [0, 2*pi). Example: (0, -1) gives -pi/2, which is returned as
            ' 3*pi/2.
            Dim tempAngle As Double = Math.Atan2(Me.Y, Me.X)
            ' Near-zero results such as -1E-12 from rounding noise are forced to 0, so they do not
            ' turn into almost 2*pi.
            If Math.Round(tempAngle, 10) = 0 Then tempAngle = 0
            If tempAngle >= 0 Then Return tempAngle Else Return tempAngle + 2 * Math.PI
        End Function
        ''' <summary>
        ''' Gets the angle (in degrees) that the vector is pointing, relative to the positive X axis
        ''' </summary>
        Public Function AngleFromXAxisInDegrees() As Double
            Return Me.AngleFromXAxisInRadians * (180 / Math.PI)
        End Function
        ''' <summary>
        ''' Gets string representation of this vector
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("X: {0}, Y: {1}", X, Y)
        End Function
        ''' <summary>
        ''' Calculates the dot product of two vectors
        ''' </summary>
        Public Shared Function DotProduct(vec1 As Vec2, vec2 As Vec2) As Double
            Return vec1.X * vec2.X + vec1.Y * vec2.Y
        End Function
        ''' <summary>
        ''' Calculates the scalar product of two vectors
        ''' </summary>
        Public Shared Function ScalarProduct(vec1 As Vec2, vec2 As Vec2) As Double
            Return DotProduct(vec1, vec2)
        End Function
        ''' <summary>
        ''' Gets the angle between two vectors with a start angle given by vec1
        ''' </summary>
        ''' <returns>The delta angle between the vecotrs, measured from the vector,
        ''' relative to the positive X axis and the second vector relative to the 
        ''' positive X axis, in radians</returns>
        Public Shared Function GetAngleInRadians(vec1 As Vec2, vec2 As Vec2) As Double
            ' This is the counterclockwise sweep from vec1 to vec2, in [0, 2*pi), so argument
            ' order matters. From Up to Right is 3*pi/2; from Right to Up is pi/2.
            Dim tempAngle As Double = vec2.AngleFromXAxisInRadians - vec1.AngleFromXAxisInRadians
            If tempAngle >= 0 Then Return tempAngle Else Return 2 * Math.PI + tempAngle
        End Function
        ''' <summary>
        ''' Gets the angle between two vectors with a start angle given by vec1
        ''' </summary>
        ''' <returns>The delta angle between the vecotrs, measured from the vector,
        ''' relative to the positive X axis and the second vector relative to the 
        ''' positive X axis, in degrees</returns>
        Public Shared Function GetAngleInDegrees(vec1 As Vec2, vec2 As Vec2) As Double
            ' The same rule in degrees: from Up (90) to Right (0) gives -90, which is returned as
            ' 270.
            Dim tempAngle As Double = vec2.AngleFromXAxisInDegrees - vec1.AngleFromXAxisInDegrees
            If tempAngle >= 0 Then Return tempAngle Else Return 360 + tempAngle
        End Function
        ''' <summary>
        ''' Adds two vectors together
        ''' </summary>
        ''' <param name="pt1">The first vector</param>
        ''' <param name="pt2">The second vector</param>
        ''' <returns>A vector representing the result of adding v2 to v1</returns>
        Public Shared Operator +(pt1 As Vec2, pt2 As Vec2) As Vec2
            Return New Vec2(pt1.X + pt2.X, pt1.Y + pt2.Y)
        End Operator
        ''' <summary>
        ''' Subtracts one vector from another
        ''' </summary>
        ''' <param name="pt1">The first vector to be subtracted from</param>
        ''' <param name="pt2">The second vector to be subtrated</param>
        ''' <returns>A vector representing the result of subtracting v2 from v1</returns>
        Public Shared Operator -(pt1 As Vec2, pt2 As Vec2) As Vec2
            Return New Vec2(pt1.X - pt2.X, pt1.Y - pt2.Y)
        End Operator
        ''' <summary>
        ''' Multiplies a vector by a double
        ''' </summary>
        ''' <param name="pt1">The vector to be multiplied</param>
        ''' <param name="dblFactor">The double to by which the vector is multiplied</param>
        Public Shared Operator *(pt1 As Vec2, dblFactor As Double) As Vec2
            Return New Vec2(pt1.X * dblFactor, pt1.Y * dblFactor)
        End Operator
        ''' <summary>
        ''' Multiplies a vector by a decimal
        ''' </summary>
        ''' <param name="pt1">The vector to be multiplied</param>
        ''' <param name="dblFactor">The decimal to by which the vector is multiplied</param>
        Public Shared Operator *(pt1 As Vec2, dblFactor As Decimal) As Vec2
            ' The Decimal factor is widened to Double, so the result has Double precision.
            Return New Vec2(pt1.X * dblFactor, pt1.Y * dblFactor)
        End Operator
        ''' <summary>
        ''' Multiplies a double by a vector
        ''' </summary>
        ''' <param name="pt1">The vector to be multiplied</param>
        ''' <param name="dblFactor">The double to by which the vector is multiplied</param>
        Public Shared Operator *(dblFactor As Double, pt1 As Vec2) As Vec2
            Return New Vec2(pt1.X * dblFactor, pt1.Y * dblFactor)
        End Operator
        ''' <summary>
        ''' Multiplies a decimal by a vector
        ''' </summary>
        ''' <param name="pt1">The vector to be multiplied</param>
        ''' <param name="dblFactor">The decimal to by which the vector is multiplied</param>
        Public Shared Operator *(dblFactor As Decimal, pt1 As Vec2) As Vec2
            Return New Vec2(pt1.X * dblFactor, pt1.Y * dblFactor)
        End Operator
        ''' <summary>
        ''' Divides a vector by a double divisor
        ''' </summary>
        ''' <param name="pt1">The vector to be divided</param>
        ''' <param name="dblFactor">The number by which the dividend(pt1) is divided</param>
        Public Shared Operator /(pt1 As Vec2, dblFactor As Double) As Vec2
            ' Dividing by zero gives infinity, or NaN for a zero component.
            Return New Vec2(pt1.X / dblFactor, pt1.Y / dblFactor)
        End Operator
        ''' <summary>
        ''' Determines whether one vector is equal to another
        ''' </summary>
        ''' <param name="pt1">The first vector</param>
        ''' <param name="pt2">The second vector</param>
        ''' <returns>True if both vectors have the same coordinates, otherwise false</returns>
        Public Shared Operator =(pt1 As Vec2, pt2 As Vec2) As Boolean
            Dim EqualFlag As Boolean = False
            ' This is an exact comparison with no tolerance. Results of calculations such as
            ' Normalise can differ in the last bits; ApproxEqual tolerates such differences.
            If pt1.X = pt2.X Then
                If pt1.Y = pt2.Y Then EqualFlag = True
            End If
            Return EqualFlag
        End Operator
        ''' <summary>
        ''' Determines whether one vector is not equal to another
        ''' </summary>
        ''' <param name="pt1">The first vector</param>
        ''' <param name="pt2">The second vector</param>
        ''' <returns>False if both vectors have the same coordinates, otherwise true</returns>
        Public Shared Operator <>(pt1 As Vec2, pt2 As Vec2) As Boolean
            Dim EqualFlag As Boolean = False
            If pt1.X = pt2.X Then
                If pt1.Y = pt2.Y Then EqualFlag = True
            End If
            ' This is the exact negation of =, so a NaN component makes two copies of the same
            ' vector report as unequal.
            Return Not EqualFlag
        End Operator
    End Structure


End Namespace
