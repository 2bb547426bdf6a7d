Imports GARTERO.[Shared].Mathematics

Namespace Drawing

    ''' <summary>
    ''' Represents a 3 component vector
    ''' </summary>
    Public Structure Vec3

#Region " Declarations "

        Private _X As Double
        Private _Y As Double
        Private _Z As Double
        ''' <summary>
        ''' These are shared fields that are not ReadOnly, so assigning to Vec3.Up changes it for
        ''' every caller. Up is +Z here, while Vec2.Up is +Y.
        ''' </summary>
        Public Shared Up As Vec3 = New Vec3(0, 0, 1)
        Public Shared Down As Vec3 = New Vec3(0, 0, -1)

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' The value of the x-component of the vector
        ''' </summary>
        Public Property X As Double
            Get
                Return Me._X
            End Get
            Set(value As Double)
                Me._X = value
            End Set
        End Property
        ''' <summary>
        ''' The value of the y-component of the vector
        ''' </summary>
        Public Property Y As Double
            Get
                Return Me._Y
            End Get
            Set(value As Double)
                Me._Y = value
            End Set
        End Property
        ''' <summary>
        ''' The value of the z-component of the vector
        ''' </summary>
        Public Property Z As Double
            Get
                Return Me._Z
            End Get
            Set(value As Double)
                Me._Z = value
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of the Vec3 object
        ''' </summary>
        ''' <param name="x">The x-coordinate of the vector</param>
        ''' <param name="y">The y-coordinate of the vector</param>
        ''' <param name="z">The z-coordinate of the vector</param>
        Public Sub New(x As Double, y As Double, z As Double)
            Me._X = x
            Me._Y = y
            Me._Z = z
        End Sub
        ''' <summary>
        ''' Creates a new instance of the Vec3 object
        ''' </summary>
        ''' <param name="v">The Vec3 object to be used</param>
        Public Sub New(v As Vec3)
            Me._X = v.X
            Me._Y = v.Y
            Me._Z = v.Z
        End Sub
        ''' <summary>
        ''' Creates a new instance of the Vec3 object
        ''' </summary>
        ''' <param name="p">The Point2D object to user for the x,y coordinates</param>
        ''' <param name="z">The z-coordinate of the vector</param>
        Public Sub New(p As Point2D, z As Double)
            Me._X = p.X
            Me._Y = p.Y
            Me._Z = z
        End Sub
        ''' <summary>
        ''' Creates a new instance of the Vec3 object
        ''' </summary>
        ''' <param name="p">The Point3D object to user for the x,y,z coordinates</param>
        Public Sub New(p As Point3D)
            Me._X = p.X
            Me._Y = p.Y
            Me._Z = p.Z
        End Sub
        ''' <summary>
        ''' Creates a new instance of the Vec3 object representing the projection of the x and y coordinates around the z-axis
        ''' </summary>
        ''' <param name="angle">The value in radians</param>
        Public Sub New(angle As Double)
            ' Builds a unit vector in the XY plane at the given angle. Rounding to 10 decimals
            ' turns the tiny cos(pi/2) result (about 6E-17) into exactly 0, so New Vec3(Math.PI /
            ' 2) equals (0, 1, 0) under =.
            Me._X = Math.Round(Math.Cos(angle), 10)
            Me._Y = Math.Round(Math.Sin(angle), 10)
            Me._Z = 0
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Translates the point a specified distance given the direction of the vector
        ''' </summary>
        Public Function TranslatePoint(pt As Point3D, length As Double) As Point3D
            ' The vector is not normalised here, so the point moves length times the vector's
            ' magnitude: (0, 0, 2) with length 3 moves Z by 6.
            Dim TempX As Double = (Me.X * length)
            Dim TempY As Double = (Me.Y * length)
            Dim TempZ As Double = (Me.Z * length)
            Return New Point3D(pt.X + TempX, pt.Y + TempY, pt.Z + TempZ)
        End Function
        ''' <summary>
        ''' Gets the length of the vector
        ''' </summary>
        ''' <returns>The length of the vector</returns>
        Public Function Length() As Double
            Return Math.Sqrt(Me.X * Me.X + Me.Y * Me.Y + Me.Z * Me.Z)
        End Function
        ''' <summary>
        ''' Normalises this vector
        ''' </summary>
        Public Sub Normalise()
            Dim Length As Double = Me.Length
            ' A zero vector is left as (0, 0, 0) rather than becoming NaN.
            If Length = 0 Then Exit Sub
            Me.X /= Length
            Me.Y /= Length
            Me.Z /= Length
        End Sub
        ''' <summary>
        ''' Gets a normalised vector
        ''' </summary>
        Public Function GetNormalisedVec3() As Vec3
            ' Copies first, so Me is not changed.
            Dim v As Vec3 = New Vec3(Me)
            v.Normalise()
            Return v
        End Function
        ''' <summary>
        ''' Gets the inner (dot) product between this vector and another vector
        ''' </summary>
        Public Function Dot(v As Vec3) As Double
            Return (Me.X * v.X + Me.Y * v.Y + Me.Z * v.Z)
        End Function
        ''' <summary>
        ''' Gets the outer (cross) product between this vector and another vector
        ''' </summary>
        Public Function Cross(v As Vec3) As Vec3
            ' Right-handed: (1, 0, 0) cross (0, 1, 0) gives (0, 0, 1). Swapping the operands flips
            ' the sign.
            Return New Vec3(Me.Y * v.Z - Me.Z * v.Y,
                            Me.Z * v.X - Me.X * v.Z,
                            Me.X * v.Y - Me.Y * v.X)
        End Function
        ''' <summary>
        ''' Gets the squared length of the vector
        ''' </summary>
        ''' <returns>The squared length of this vector</returns>
        Public Function LengthSquared() As Double
            ' Avoids the square root when comparing lengths: (1, 2, 2) gives 9 where Length gives
            ' 3.
            With Me
                LengthSquared = .X * .X + .Y * .Y + .Z * .Z
            End With
        End Function
        ''' <summary>
        ''' Gets a converted version of this vector as a Point3D object
        ''' </summary>
        Public Function ToPoint3D() As Point3D
            Return New Point3D(Me.X, Me.Y, Me.Z)
        End Function
        ''' <summary>
        ''' Gets a vector from 2 points
        ''' </summary>
        ''' <param name="pt1">The point from</param>
        ''' <param name="pt2">The point to</param>
        Public Shared Function GetVec3(pt1 As Point3D, pt2 As Point3D) As Vec3
            ' Points from pt1 to pt2; swapping the arguments negates the result.
            Return New Vec3(pt2.X - pt1.X, pt2.Y - pt1.Y, pt2.Z - pt1.Z)
        End Function
        ''' <summary>
        ''' Gets the string representation of the vector
        ''' </summary>
        ''' <param name="decimalPlaces">The number of decimal places to which to round the value</param>
        Public Overloads Function ToString(decimalPlaces As Integer) As String
            ' Rounds only the displayed values; the vector itself is unchanged.
            Return String.Format("{{X={0}, Y={1}, Z={2}}}", Math.Round(Me.X, decimalPlaces), Math.Round(Me.Y, decimalPlaces), Math.Round(Me.Z, decimalPlaces))
        End Function
        ''' <summary>
        ''' Gets the string representation of the vector
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{{X={0}, Y={1}, Z={2}}}", Me.X, Me.Y, Me.Z)
        End Function
        ''' <summary>
        ''' Checks if all the values in the vector are valid by checking if any of them are NaN or Infinity values
        ''' </summary>
        Public Function IsValid() As Boolean
            ' A NaN or either infinity in any component makes the vector invalid, for example
            ' after dividing by a zero component.
            If Double.IsNaN(Me.X) Then Return False
            If Double.IsNaN(Me.Y) Then Return False
            If Double.IsNaN(Me.Z) Then Return False
            If Double.IsPositiveInfinity(Me.X) Then Return False
            If Double.IsPositiveInfinity(Me.Y) Then Return False
            If Double.IsPositiveInfinity(Me.Z) Then Return False
            If Double.IsNegativeInfinity(Me.X) Then Return False
            If Double.IsNegativeInfinity(Me.Y) Then Return False
            If Double.IsNegativeInfinity(Me.Z) Then Return False
            Return True
        End Function

#End Region

#Region " Operator Overrides "

        ''' <summary>
        ''' Adds two vectors together
        ''' </summary>
        ''' <param name="v1">The first vector</param>
        ''' <param name="v2">The second vector</param>
        ''' <returns>The addition of the two vectors</returns>
        Public Shared Operator +(v1 As Vec3, v2 As Vec3) As Vec3
            Return New Vec3(v1.X + v2.X, v1.Y + v2.Y, v1.Z + v2.Z)
        End Operator
        ''' <summary>
        ''' Subtracts two vectors
        ''' </summary>
        ''' <param name="v1">The minuend vector</param>
        ''' <param name="v2">The subtrahend vector</param>
        ''' <returns>The difference of two vectors</returns>
        Public Shared Operator -(v1 As Vec3, v2 As Vec3) As Vec3
            Return New Vec3(v1.X - v2.X, v1.Y - v2.Y, v1.Z - v2.Z)
        End Operator
        ''' <summary>
        ''' Gets the negative of the given vector
        ''' </summary>
        ''' <param name="v1">The vector to be negated</param>
        ''' <returns>The minus vector of the vector v1</returns>
        Public Shared Operator -(v1 As Vec3) As Vec3
            Return New Vec3(-v1.X, -v1.Y, -v1.Z)
        End Operator
        ''' <summary>
        ''' Gets the positive of the given vector
        ''' </summary>
        ''' <param name="v1">The vector zo be changed</param>
        ''' <returns>The plus vector of the vector v1</returns>
        Public Shared Operator +(v1 As Vec3) As Vec3
            Return New Vec3(v1.X, v1.Y, v1.Z)
        End Operator
        ''' <summary>
        ''' Multiply's two vectors together
        ''' </summary>
        ''' <param name="v1">Multiplier vector</param>
        ''' <param name="v2">Multiplicand vector</param>
        ''' <returns>The product of the two vectors</returns>
        Public Shared Operator *(v1 As Vec3, v2 As Vec3) As Vec3
            ' Multiplies component by component, which is neither the dot nor the cross product:
            ' (1, 2, 3) * (4, 5, 6) gives (4, 10, 18).
            Return New Vec3(v1.X * v2.X, v1.Y * v2.Y, v1.Z * v2.Z)
        End Operator
        ''' <summary>
        ''' Multiply's two a vector with a scalar
        ''' </summary>
        ''' <param name="v1">Multiplier vector</param>
        ''' <param name="scalar">Multiplicand</param>
        ''' <returns>The product of the vector and the scalar</returns>
        Public Shared Operator *(v1 As Vec3, scalar As Double) As Vec3
            Return New Vec3(v1.X * scalar, v1.Y * scalar, v1.Z * scalar)
        End Operator
        ''' <summary>
        ''' Multiply's two a scalar with a vector
        ''' </summary>
        ''' <param name="scalar">Multiplier</param>
        ''' <param name="v1">Multiplicand vector</param>
        ''' <returns>The product of the vector and the scalar</returns>
        Public Shared Operator *(scalar As Double, v1 As Vec3) As Vec3
            Return New Vec3(v1.X * scalar, v1.Y * scalar, v1.Z * scalar)
        End Operator
        ''' <summary>
        ''' Divides one vector by another
        ''' </summary>
        ''' <param name="v1">The dividend vector, i.e. to be divided</param>
        ''' <param name="v2">The divisor vector, i.e. not to be divided</param>
        ''' <returns>The quotient of the two vectors</returns>
        Public Shared Operator /(v1 As Vec3, v2 As Vec3) As Vec3
            ' Divides component by component; a zero component in v2 gives infinity or NaN in that
            ' component.
            Return New Vec3(v1.X / v2.X, v1.Y / v2.Y, v1.Z / v2.Z)
        End Operator
        ''' <summary>
        ''' Divides (scales down) a vector by a double
        ''' </summary>
        ''' <param name="v1">The dividend vector, i.e. to be divided</param>
        ''' <param name="scalar">The divisor scalar, i.e. not to be divided</param>
        ''' <returns>The quotient of the vector and the scalar</returns>
        Public Shared Operator /(v1 As Vec3, scalar As Double) As Vec3
            Return New Vec3(v1.X / scalar, v1.Y / scalar, v1.Z / scalar)
        End Operator
        ''' <summary>
        ''' Divides (scales down) a vector by a scalar - represents v1/vec3
        ''' </summary>
        ''' <param name="scalar">The dividend scalar, i.e. to be divided</param>
        ''' <param name="v1">The divisor vector, i.e. not to be divided</param>
        ''' <returns>The quotient of the scalar and the vector</returns>
        Public Shared Operator /(scalar As Double, v1 As Vec3) As Vec3
            ' Divides the scalar by each component: 2 / (1, 2, 4) gives (2, 1, 0.5).
            Return New Vec3(scalar / v1.X, scalar / v1.Y, scalar / v1.Z)
        End Operator
        ''' <summary>
        ''' Compares two vectors to determine if they are equal
        ''' </summary>
        ''' <param name="v1">One of the vectors</param>
        ''' <param name="v2">The second vector</param>
        ''' <returns>True, if the Vec3 objects are euqal, otherwise false</returns>
        Public Shared Operator =(v1 As Vec3, v2 As Vec3) As Boolean
            ' This is an exact comparison without tolerance. A NaN component never compares equal,
            ' so such a vector is unequal even to itself.
            If v1.X <> v2.X Then Return False
            If v1.Y <> v2.Y Then Return False
            If v1.Z <> v2.Z Then Return False
            Return True
        End Operator
        ''' <summary>
        ''' Compares two vectors to determine if they are unequal
        ''' </summary>
        ''' <param name="v1">One of the vectors</param>
        ''' <param name="v2">The second vector</param>
        ''' <returns>True, if the Vec3 objects are unequal, otherwise false</returns>
        Public Shared Operator <>(v1 As Vec3, v2 As Vec3) As Boolean
            Return Not (v1 = v2)
        End Operator

#End Region

#Region " Magnitude Methods "

        ''' <summary>
        ''' Returns the magnitude of the vector3 object.
        ''' </summary>
        Public Function Magnitude() As Double
            ' Returns the same value as Length.
            Magnitude = Math.Sqrt((Me.X ^ 2) + (Me.Y ^ 2) + (Me.Z ^ 2))
        End Function
        ''' <summary>
        ''' Sets the magnitude of the vector3 object with respect to the factor sent.
        ''' </summary>
        ''' <param name="amount">The factor by which the vector3 magnitude will be changed.</param>
        Public Sub SetMagnitude(amount As Double)
            ' amount is the resulting length: (0, 3, 4) with amount 10 becomes (0, 6, 8). A zero
            ' vector stays zero because Normalise exits early.
            Normalise()
            X *= amount
            Y *= amount
            Z *= amount
        End Sub
        ''' <summary>
        ''' Returns the magintude of the vector3 object with respect to the factor sent.
        ''' </summary>
        ''' <param name="amount">The factor by which the vector3 magnitude will be changed.</param>
        Public Function ToSetMagnitude(amount As Double) As Vec3
            ' Works on a copy, so Me keeps its magnitude.
            Dim Vec As Vec3 = Me
            Vec.SetMagnitude(amount)
            Return Vec
        End Function

#End Region

    End Structure

End Namespace
