Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Globalization
Imports System.Math
Imports GARTERO.[Shared].Mathematics

Namespace Drawing
''' <summary>
''' 3D Point
''' </summary>
<Serializable()> _
Public Structure Point3D
    Implements System.Xml.Serialization.IXmlSerializable

#Region " Member Variables "

    ''' <summary>
    ''' Point3D is a structure, so a mutating method called on a copy, such as a property's return
    ''' value or a For Each variable, leaves the original unchanged.
    ''' </summary>
    Public X As Double
    Public Y As Double
    Public Z As Double

#End Region

#Region " Constructors "

    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.X = x
        Me.Y = y
        Me.Z = z
    End Sub

    Public Sub New(ByVal pt As Point3D)
        Me.X = pt.X
        Me.Y = pt.Y
        Me.Z = pt.Z
    End Sub

    Public Sub New(ByVal pt As Point2D, ByVal z As Double)
        Me.X = pt.X
        Me.Y = pt.Y
        Me.Z = z
    End Sub

#End Region

#Region " Public Methods "

    Public Overrides Function ToString() As String
        ' Formats with the current culture, unlike WriteXml.
        Return String.Format("{0}, {1}, {2}", X, Y, Z)
    End Function

#Region " Operators "

    'ADDITION
    Public Shared Operator +(ByVal pt1 As Point3D, ByVal pt2 As Point3D) As Point3D
        Return New Point3D(pt1.X + pt2.X, pt1.Y + pt2.Y, pt1.Z + pt2.Z)
    End Operator
    'ADDITION
    Public Shared Operator +(p1 As Point3D, v As Vec3) As Point3D
        ' A point plus a vector is a point moved by that vector.
        Return New Point3D(p1.X + v.X, p1.Y + v.Y, p1.Z + v.Z)
    End Operator

    'SUBTRACTION
    Public Shared Operator -(p1 As Point3D, p2 As Point3D) As Vec3
        ' Unlike Point2D, subtracting two points gives a Vec3 running from p2 to p1, not a point.
        Return New Vec3(p1.X - p2.X, p1.Y - p2.Y, p1.Z - p2.Z)
    End Operator

    'MULTIPLICATION
    Public Shared Operator *(ByVal pt1 As Point3D, ByVal dblFactor As Double) As Point3D
        Return New Point3D(pt1.X * dblFactor, pt1.Y * dblFactor, pt1.Z * dblFactor)
    End Operator
    ''' <summary>
    ''' The Decimal factor widens to Double in each product.
    ''' </summary>
    Public Shared Operator *(ByVal pt1 As Point3D, ByVal dblFactor As Decimal) As Point3D
        Return New Point3D(pt1.X * dblFactor, pt1.Y * dblFactor, pt1.Z * dblFactor)
    End Operator

    Public Shared Operator *(ByVal dblFactor As Double, ByVal pt1 As Point3D) As Point3D
        Return New Point3D(pt1.X * dblFactor, pt1.Y * dblFactor, pt1.Z * dblFactor)
    End Operator

    Public Shared Operator *(ByVal dblFactor As Decimal, ByVal pt1 As Point3D) As Point3D
        ' Converts once to Double, which gives the same values as multiplying by the Decimal
        ' directly.
        Dim d As Double = dblFactor
        Return New Point3D(pt1.X * d, pt1.Y * d, pt1.Z * d)
    End Operator

    'DIVISION
    Public Shared Operator /(ByVal pt1 As Point3D, ByVal dblFactor As Double) As Point3D
        Return New Point3D(pt1.X / dblFactor, pt1.Y / dblFactor, pt1.Z / dblFactor)
    End Operator

    'EQUALS
    Public Shared Operator =(ByVal pt1 As Point3D, ByVal pt2 As Point3D) As Boolean
        ' Exact comparison with no tolerance, so use ApproxEqual for computed values. A NaN
        ' coordinate makes = False and <> True.
        Dim bIsEqual As Boolean = False
        If pt1.X = pt2.X AndAlso pt1.Y = pt2.Y AndAlso pt1.Z = pt2.Z Then bIsEqual = True
        Return bIsEqual
    End Operator

    'NOT EQUALS
    Public Shared Operator <>(ByVal pt1 As Point3D, ByVal pt2 As Point3D) As Boolean
        Dim bIsEqual As Boolean = False
        If pt1.X = pt2.X AndAlso pt1.Y = pt2.Y AndAlso pt1.Z = pt2.Z Then bIsEqual = True
        Return Not bIsEqual
    End Operator

#End Region

    ''' <summary>
    ''' Checks if point has approximately the same coordinates as the given point
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqual(ByVal pt As Point3D, Optional ByVal delta As Double = 0.0001) As Boolean
        ' Each axis is tested separately against delta, so the accepted region is a cube, not a
        ' sphere.
        Return Mathematics.Functions.ApproxEquals(Me.X, pt.X, delta) AndAlso
               Mathematics.Functions.ApproxEquals(Me.Y, pt.Y, delta) AndAlso
               Mathematics.Functions.ApproxEquals(Me.Z, pt.Z, delta)
    End Function
    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as all the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAll(ParamArray pts As Point3D()) As Boolean
        ' Uses the same default tolerance as ApproxEqual.
        Return ApproxEqualAll(0.0001, pts)
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as all the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAll(ByVal delta As Double, ParamArray pts As Point3D()) As Boolean
        ' An empty list returns True.
        For Each pt As Point3D In pts
            If Not Me.ApproxEqual(pt, delta) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as any of the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAny(ParamArray pts As Point3D()) As Boolean
        Return ApproxEqualAny(0.0001, pts)
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as any of the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAny(ByVal delta As Double, ParamArray pts As Point3D()) As Boolean
        ' An empty list returns False.
        For Each pt As Point3D In pts
            If Me.ApproxEqual(pt, delta) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the linear distance between two points
    ''' </summary>
    Public Function Distance(pt As Point3D) As Double
        Dim dblX As Double = Me.X - pt.X
        Dim dblY As Double = Me.Y - pt.Y
        Dim dblZ As Double = Me.Z - pt.Z
        ' Example: (0,0,0) to (1,2,2) gives Sqrt(1 + 4 + 4) = 3.
        Return Math.Sqrt(dblX * dblX + dblY * dblY + dblZ * dblZ)
    End Function

    ''' <summary>
    ''' Returns the squared distance between two points
    ''' </summary>
    Public Function DistanceForSorting(pt As Point3D) As Double
        Dim dblX As Double = Me.X - pt.X
        Dim dblY As Double = Me.Y - pt.Y
        Dim dblZ As Double = Me.Z - pt.Z
        ' Same value as DistanceSquared and DistanceToSquared. Example: (0,0,0) to (1,2,2) gives
        ' 9.
        Return (dblX * dblX + dblY * dblY + dblZ * dblZ)
    End Function

    ''' <summary>
    ''' Returns a vector to a point
    ''' </summary>
    Public Function GetVectorTo(ptDest As Point3D) As Vec3
        Return New Vec3(ptDest.X - Me.X, ptDest.Y - Me.Y, ptDest.Z - Me.Z)
    End Function

#Region " Translations  "

    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub Translate(ByVal v As Vec3)
        Me.X += v.X
        Me.Y += v.Y
        Me.Z += v.Z
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub Translate(ByVal pt As Point3D)
        Me.X += pt.X
        Me.Y += pt.Y
        Me.Z += pt.Z
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub Translate(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.X += x
        Me.Y += y
        Me.Z += z
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub TranslateX(ByVal x As Double)
        Me.X += x
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub TranslateY(ByVal y As Double)
        Me.Y += y
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub TranslateZ(ByVal z As Double)
        Me.Z += z
    End Sub

#End Region

#Region " Scaling "

    ''' <summary>
    ''' Scales the point
    ''' </summary>
    Public Sub Scale(ByVal value As Double)
        ' Scales about the origin. Example: (1,2,3) scaled by 2 becomes (2,4,6).
        Me.X *= value
        Me.Y *= value
        Me.Z *= value
    End Sub

#End Region

#Region " Flipping "

    ''' <summary>
    ''' Flips the point on X
    ''' </summary>
    Public Sub FlipX(ByVal width As Double)
        ' Mirrors about x = width / 2. Example: width 10 turns X 3 into 7.
        Me.X = width - Me.X
    End Sub
    ''' <summary>
    ''' Flips the point on Y
    ''' </summary>
    Public Sub FlipY(ByVal length As Double)
        ' Mirrors about y = length / 2. Applying it twice with the same length restores the
        ' original.
        Me.Y = length - Me.Y
    End Sub
    ''' <summary>
    ''' Flips the point on Z
    ''' </summary>
    Public Sub FlipZ(ByVal height As Double)
        ' Mirrors about z = height / 2.
        Me.Z = height - Me.Z
    End Sub

#End Region

#Region " Rounding "

    ''' <summary>
    ''' Rounds the point's coordinates
    ''' </summary>
    Public Sub Round()
        ' Math.Round with no mode rounds halves to even, so 2.5 becomes 2.
        Me.X = Math.Round(Me.X)
        Me.Y = Math.Round(Me.Y)
        Me.Z = Math.Round(Me.Z)
    End Sub
    ''' <summary>
    ''' Rounds the point's coordinates upwards
    ''' </summary>
    Public Sub Ceiling()
        Me.X = Math.Ceiling(Me.X)
        Me.Y = Math.Ceiling(Me.Y)
        Me.Z = Math.Ceiling(Me.Z)
    End Sub
    ''' <summary>
    ''' Rounds the point's coordinates downwards
    ''' </summary>
    Public Sub Floor()
        Me.X = Math.Floor(Me.X)
        Me.Y = Math.Floor(Me.Y)
        Me.Z = Math.Floor(Me.Z)
    End Sub
    ''' <summary>
    ''' Rounds the point's coordinates with the given number of decimals
    ''' </summary>
    Public Sub Round(ByVal decimals As Integer)
        ' decimals must be between 0 and 15, otherwise Math.Round throws
        ' ArgumentOutOfRangeException.
        Me.X = Math.Round(Me.X, decimals)
        Me.Y = Math.Round(Me.Y, decimals)
        Me.Z = Math.Round(Me.Z, decimals)
    End Sub

#End Region

#Region " ToNewPoints "

    ''' <summary>
    ''' Creates a new point, scaled from this point
    ''' </summary>
    Public Function ToScale(ByVal value As Double) As Point3D
        Return New Point3D(Me.X * value, Me.Y * value, Me.Z * value)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point
    ''' </summary>
    Public Function ToTranslate(ByVal v As Vec3) As Point3D
        Return New Point3D(Me.X + v.X, Me.Y + v.Y, Me.Z + v.Z)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point
    ''' </summary>
    Public Function ToTranslate(ByVal pt As Point3D) As Point3D
        Return New Point3D(Me.X + pt.X, Me.Y + pt.Y, Me.Z + pt.Z)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point on X
    ''' </summary>
    Public Function ToTranslateX(ByVal x As Double) As Point3D
        Return New Point3D(Me.X + x, Me.Y, Me.Z)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point on Y
    ''' </summary>
    Public Function ToTranslateY(ByVal y As Double) As Point3D
        Return New Point3D(Me.X, Me.Y + y, Me.Z)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point on X and Y
    ''' </summary>
    Public Function ToTranslateXY(ByVal x As Double, ByVal y As Double) As Point3D
        ' Z is carried over unchanged.
        Return New Point3D(Me.X + x, Me.Y + y, Me.Z)
    End Function

#End Region

#Region " Shared Methods "

    Public Shared Function FromX(ByVal x As Double) As Point3D
        Return New Point3D(x, 0, 0)
    End Function

    Public Shared Function FromY(ByVal y As Double) As Point3D
        Return New Point3D(0, y, 0)
    End Function

    Public Shared Function FromZ(ByVal z As Double) As Point3D
        Return New Point3D(0, 0, z)
    End Function

#End Region

    ''' <summary>
    ''' Given a direction and a distance calculate a point over a vector defined by them
    ''' </summary>
    ''' <param name="direction">A vector defining the direction</param>
    ''' <param name="distance">the distance in given units</param>
    Public Function GetRelativePoint(direction As Vec3, distance As Double) As Point3D
        direction.Normalise()
        direction.SetMagnitude(distance)
        ' Works on a copy so that this point is left unchanged.
        Dim pt1 As Point3D = New Point3D(Me)
        pt1.Translate(direction)
        Return pt1
    End Function

#Region " XML Serialization "

    ''' <summary>
    ''' Serialization
    ''' </summary>
    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function
    ''' <summary>
    ''' Deserialization
    ''' </summary>
    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements IXmlSerializable.ReadXml
        ' Every attribute, including Z, must be present, otherwise ProcessNumber throws
        ' NullReferenceException. XML written by Point2D has no Z attribute and so cannot be read
        ' here.
        Me.X = ProcessNumber(reader.GetAttribute("X"))
        Me.Y = ProcessNumber(reader.GetAttribute("Y"))
        Me.Z = ProcessNumber(reader.GetAttribute("Z"))
        ' Moves the reader past the whole element so the caller resumes at the next node.
        reader.Skip()
    End Sub
    ''' <summary>
    ''' Serialization
    ''' </summary>
    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements IXmlSerializable.WriteXml
        ' The "en" culture writes a dot as the decimal separator, whatever the machine locale is.
        Dim culture As New CultureInfo("en") 'avoid Locale problems with the comma
        writer.WriteAttributeString("X", Me.X.ToString(culture))
        writer.WriteAttributeString("Y", Me.Y.ToString(culture))
        writer.WriteAttributeString("Z", Me.Z.ToString(culture))
    End Sub
    ''' <summary>
    ''' Local method to avoid locale problems with the separator
    ''' </summary>
    Private Function ProcessNumber(ByVal text As String) As Double
        Dim str As Double
        ' A comma selects "es", where the comma is the decimal separator and the dot separates
        ' thousands, so "1.234,5" reads as 1234.5. Text without a comma is parsed with "en". Text
        ' that the chosen culture rejects makes Double.Parse throw FormatException.
        If text.Contains(",") Then
            Dim culture As New CultureInfo("es") 'avoid Locale problems with the comma
            str = Double.Parse(text, culture)
        Else
            Dim culture As New CultureInfo("en") 'avoid Locale problems with the comma
            str = Double.Parse(text, culture)
        End If
        Return str
    End Function

#End Region

    ''' <summary>
    ''' Returns a vector for this point
    ''' </summary>
    Public Function ToVector() As Vec3
        ' The position vector from the origin to this point.
        Return New Vec3(X, Y, Z)
    End Function

#Region " Static Methods "
    ''' <summary>
    ''' Returns the list of points sorted by distance from a point
    ''' </summary>
    Public Shared Function SortIntersectionPointsByDistanceToPoint(intersectionPoints As List(Of Point3D), startPoint As Point3D) As List(Of Point3D)
        ' Builds a new list and leaves the input untouched. LINQ Order By is stable, so points at
        ' equal distance keep their input order. A Nothing list throws ArgumentNullException.
        Dim sorted = (From p In intersectionPoints
                      Order By p.DistanceTo(startPoint)).ToList
        Return sorted
    End Function
#End Region
    ''' <summary>
    ''' Returns the two dimensional projection of the point
    ''' </summary>
    Public Function ToPoint2D() As Point2D
        ' Drops Z, projecting the point straight onto the XY plane.
        Return New Point2D(Me.X, Me.Y)
    End Function

    Public Function IsOnLineSegment(point1 As Point3D, point2 As Point3D, Optional tolerance As Double = 0.0001) As Boolean
        Dim lineDistSquared = point1.DistanceToSquared(point2)
        ' A segment shorter than tolerance is treated as a single point. This also avoids dividing
        ' by a zero length below.
        If (lineDistSquared < tolerance * tolerance) Then
            Return DistanceToSquared(point1) < tolerance * tolerance OrElse DistanceToSquared(point2) < tolerance * tolerance
        End If
        ' parameterT is the position of this point's projection along point1→point2: 0 at point1
        ' and 1 at point2.
        Dim parameterT = ((X - point1.X) * (point2.X - point1.X) + (Y - point1.Y) * (point2.Y - point1.Y) + (Z - point1.Z) * (point2.Z - point1.Z)) / lineDistSquared
        ' A projection outside the segment is rejected outright. Tolerance is not applied along
        ' the segment's direction, so a point just beyond an endpoint returns False.
        If parameterT < 0 OrElse parameterT > 1 Then
            Return False
        End If
        Dim newPoint As Point3D = New Point3D(point1.X + parameterT * (point2.X - point1.X), point1.Y + parameterT * (point2.Y - point1.Y), point1.Z + parameterT * (point2.Z - point1.Z))
        ' Compares squared distances to avoid a square root. The test is strict, so a point
        ' exactly tolerance away returns False. Example: segment (0,0,0)–(10,0,0) and point
        ' (5,0.00005,0) give 2.5e-9, which is below 1e-8, so True.
        Return DistanceToSquared(newPoint) < tolerance * tolerance
    End Function

    '''<summary>Returns the square of the euclidean distance to the given point.</summary>
    Public Function DistanceSquared(ByVal other As Point3D) As Double
        ' Same value as DistanceToSquared and DistanceForSorting.
        Dim dx = Me.X - other.X
        Dim dy = Me.Y - other.Y
        Dim dz = Me.Z - other.Z
        Return dx * dx + dy * dy + dz * dz
    End Function
    '''<summary>Returns the square of the euclidean distance to the given point.</summary>
    Public Function DistanceToSquared(ByVal other As Point3D) As Double
        Dim dx = Me.X - other.X
        Dim dy = Me.Y - other.Y
        Dim dz = Me.Z - other.Z
        Return dx * dx + dy * dy + dz * dz
    End Function
    '''<summary>Returns the euclidean distance to the given point.</summary>
    Public Function DistanceTo(ByVal p As Point3D) As Double
        Dim dx = Me.X - p.X
        Dim dy = Me.Y - p.Y
        Dim dz = Me.Z - p.Z
        ' Sqrt resolves to Math.Sqrt through the System.Math import.
        Return Sqrt(dx * dx + dy * dy + dz * dz)
    End Function

#End Region

End Structure
End Namespace
