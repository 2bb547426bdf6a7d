Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Globalization
Imports GARTERO.[Shared].Mathematics

Namespace Drawing
''' <summary>
''' 2D Point
''' </summary>
<Serializable()> _
Public Structure Point2D
    Implements System.Xml.Serialization.IXmlSerializable

#Region " Member Variables "

    ''' <summary>
    ''' Point2D is a structure, so copies are independent. A mutating method called on a copy, such
    ''' as a property's return value or a For Each variable, changes only that copy.
    ''' </summary>
    Public X As Double
    Public Y As Double

#End Region

#Region " Constructors "

    Public Sub New(ByVal x As Double, ByVal y As Double)
        Me.X = x
        Me.Y = y
    End Sub

    Public Sub New(ByVal pt As Point2D)
        Me.X = pt.X
        Me.Y = pt.Y
    End Sub

#End Region

#Region " Public Methods "

    Public Overrides Function ToString() As String
        ' Formats with the current culture, so the decimal separator follows the machine locale.
        ' WriteXml always writes a dot.
        Return String.Format("{0}, {1}", X, Y)
    End Function

#Region " Operators "

    'ADDITION
    Public Shared Operator +(ByVal pt1 As Point2D, ByVal pt2 As Point2D) As Point2D
        Return New Point2D(pt1.X + pt2.X, pt1.Y + pt2.Y)
    End Operator

    'SUBTRACTION
    Public Shared Operator -(ByVal pt1 As Point2D, ByVal pt2 As Point2D) As Point2D
        Return New Point2D(pt1.X - pt2.X, pt1.Y - pt2.Y)
    End Operator

    'MULTIPLICATION
    Public Shared Operator *(ByVal pt1 As Point2D, ByVal dblFactor As Double) As Point2D
        Return New Point2D(pt1.X * dblFactor, pt1.Y * dblFactor)
    End Operator
    ''' <summary>
    ''' The Decimal factor widens to Double before multiplying, so the result carries Double
    ''' precision, not Decimal precision.
    ''' </summary>
    Public Shared Operator *(ByVal pt1 As Point2D, ByVal dblFactor As Decimal) As Point2D
        Return New Point2D(pt1.X * dblFactor, pt1.Y * dblFactor)
    End Operator

    Public Shared Operator *(ByVal dblFactor As Double, ByVal pt1 As Point2D) As Point2D
        Return New Point2D(pt1.X * dblFactor, pt1.Y * dblFactor)
    End Operator

    Public Shared Operator *(ByVal dblFactor As Decimal, ByVal pt1 As Point2D) As Point2D
        Return New Point2D(pt1.X * dblFactor, pt1.Y * dblFactor)
    End Operator

    'DIVISION
    Public Shared Operator /(ByVal pt1 As Point2D, ByVal dblFactor As Double) As Point2D
        Return New Point2D(pt1.X / dblFactor, pt1.Y / dblFactor)
    End Operator

    'EQUALS
    Public Shared Operator =(ByVal pt1 As Point2D, ByVal pt2 As Point2D) As Boolean
        ' Exact comparison with no tolerance, so computed coordinates that differ only by rounding
        ' compare unequal. Use ApproxEqual for those. A NaN coordinate makes = False and <> True,
        ' even against the same point.
        Dim bIsEqual As Boolean = False
        If pt1.X = pt2.X AndAlso pt1.Y = pt2.Y Then bIsEqual = True
        Return bIsEqual
    End Operator

    'NOT EQUALS
    Public Shared Operator <>(ByVal pt1 As Point2D, ByVal pt2 As Point2D) As Boolean
        Dim bIsEqual As Boolean = False
        If pt1.X = pt2.X AndAlso pt1.Y = pt2.Y Then bIsEqual = True
        Return Not bIsEqual
    End Operator

#End Region

    ''' <summary>
    ''' Checks if point has approximately the same coordinates as the given point
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqual(ByVal pt As Point2D, Optional ByVal delta As Double = 0.0001) As Boolean
        ' Each axis is tested separately against delta, so the accepted region around this point
        ' is a square, not a circle.
        Return Mathematics.Functions.ApproxEquals(Me.X, pt.X, delta) AndAlso
               Mathematics.Functions.ApproxEquals(Me.Y, pt.Y, delta)
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as all the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAll(ParamArray pts As Point2D()) As Boolean
        ' Uses the same default tolerance as ApproxEqual.
        Return ApproxEqualAll(0.0001, pts)
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as all the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAll(ByVal delta As Double, ParamArray pts As Point2D()) As Boolean
        ' An empty list returns True, because no point fails the test.
        For Each pt As Point2D In pts
            If Not Me.ApproxEqual(pt, delta) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as any of the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAny(ParamArray pts As Point2D()) As Boolean
        Return ApproxEqualAny(0.0001, pts)
    End Function

    ''' <summary>
    ''' Checks if this point has approximately the same coordinates as any of the given points
    ''' Useful for sorting and avoiding numerical fragility
    ''' </summary>
    Public Function ApproxEqualAny(ByVal delta As Double, ParamArray pts As Point2D()) As Boolean
        ' An empty list returns False, because no point can match.
        For Each pt As Point2D In pts
            If Me.ApproxEqual(pt, delta) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the linear distance between two points
    ''' </summary>
    Public Function Distance(pt As Point2D) As Double
        Dim dblX As Double = Me.X - pt.X
        Dim dblY As Double = Me.Y - pt.Y
        ' Example: (0,0) to (3,4) gives dx 3 and dy 4, so Sqrt(9 + 16) = 5.
        Return Math.Sqrt(dblX * dblX + dblY * dblY)
    End Function

    ''' <summary>
    ''' Returns the squared distance between two points
    ''' </summary>
    Public Function DistanceForSorting(pt As Point2D) As Double
        Dim dblX As Double = Me.X - pt.X
        Dim dblY As Double = Me.Y - pt.Y
        ' Skips the square root. The order of results is the same as Distance because the square
        ' root only ever increases. Example: (0,0) to (3,4) gives 25, not 5.
        Return dblX * dblX + dblY * dblY
    End Function

    ''' <summary>
    ''' Calculates the angle between the points in radians
    ''' </summary>
    Public Function GetAngleInRadians(ByVal pt As Point2D) As Double
        Dim dblDX As Double = pt.X - Me.X
        ' Atan2 takes Y first. The result is the direction from this point to pt, measured from
        ' the +X axis, in the range -π to π. Coincident points give 0.
        Return Math.Atan2(pt.Y - Me.Y, dblDX)
    End Function

    ''' <summary>
    ''' Calculates the angle between the points in degrees
    ''' </summary>
    Public Function GetAngleInDegrees(ByVal pt As Point2D) As Double
        Dim dblDX As Double = pt.X - Me.X
        ' Same angle in degrees, from -180 to 180. Example: from (0,0) to (0,1) gives 90.
        Return Math.Atan2(pt.Y - Me.Y, dblDX) * 180 / Math.PI
    End Function


    ''' <summary>
    ''' Checks if the point is approximately on a line generated from given points within a given precision
    ''' </summary>
    Public Function IsPointOnLine(ByVal pt1 As Point2D, ByVal pt2 As Point2D, Optional ByVal precision As Double = 0.001) As Boolean
        Return Functions.IsPointOnLine(Me, pt1, pt2, precision)
    End Function


    ''' <summary>
    ''' Calculates the point on a line generated from given points closest to this point
    ''' </summary>
    Public Function PerpPointOnLine(pt1 As Point2D, pt2 As Point2D) As Point2D
        Dim x1 As Double = pt1.X
        Dim y1 As Double = pt1.Y
        Dim x2 As Double = pt2.X
        Dim y2 As Double = pt2.Y
        Dim x3 As Double = Me.X
        Dim y3 As Double = Me.Y

        ' u scales the line's normal (dy, -dx) so that stepping back along it lands on the
        ' infinite line through pt1 and pt2, not only the segment. When pt1 equals pt2 the
        ' denominator is 0 and the result is NaN. Example: pt1 (0,0), pt2 (10,0), this (3,4): u =
        ' -40/100 = -0.4, giving (3,0).
        Dim u As Double = ((y2 - y1) * (x3 - x1) - (x2 - x1) * (y3 - y1)) / ((y2 - y1) ^ 2 + (x2 - x1) ^ 2)
        Dim x4 As Double = x3 - u * (y2 - y1)
        Dim y4 As Double = y3 + u * (x2 - x1)
        Return New Point2D(x4, y4)
    End Function

    Public Function GetVectorTo(ptDest As Point2D) As Vec2
        ' The vector runs from this point to ptDest, that is, ptDest minus this point.
        Return New Vec2(ptDest.X - Me.X, ptDest.Y - Me.Y)
    End Function

#Region " Translations  "

    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub Translate(ByVal v As Vec2)
        Me.X += v.X
        Me.Y += v.Y
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub Translate(ByVal pt As Point2D)
        ' Treats pt's coordinates as an offset, the same as Translate with a vector.
        Me.X += pt.X
        Me.Y += pt.Y
    End Sub
    ''' <summary>
    ''' Translates the point
    ''' </summary>
    Public Sub Translate(ByVal x As Double, ByVal y As Double)
        Me.X += x
        Me.Y += y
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

#End Region

#Region " Scaling "

    ''' <summary>
    ''' Scales the point
    ''' </summary>
    Public Sub Scale(ByVal value As Double)
        ' Scales about the origin, not about the point itself. Example: (2,3) scaled by 2 becomes
        ' (4,6).
        Me.X *= value
        Me.Y *= value
    End Sub

#End Region

#Region " Flipping "

    ''' <summary>
    ''' Flips the point on X
    ''' </summary>
    Public Sub FlipX(ByVal width As Double)
        ' Mirrors about x = width / 2. Example: width 10 turns X 3 into 7. Applying it twice with
        ' the same width restores the original.
        Me.X = width - Me.X
    End Sub

    ''' <summary>
    ''' Flips the point on Y
    ''' </summary>
    Public Sub FlipY(ByVal height As Double)
        Me.Y = height - Me.Y
    End Sub

#End Region

#Region " Rounding "

    ''' <summary>
    ''' Rounds the point's coordinates
    ''' </summary>
    Public Sub Round()
        ' Math.Round with no mode rounds halves to even: 2.5 becomes 2 and 3.5 becomes 4.
        Me.X = Math.Round(Me.X)
        Me.Y = Math.Round(Me.Y)
    End Sub
    ''' <summary>
    ''' Rounds the point's coordinates upwards
    ''' </summary>
    Public Sub Ceiling()
        ' Rounds toward positive infinity, so -1.5 becomes -1.
        Me.X = Math.Ceiling(Me.X)
        Me.Y = Math.Ceiling(Me.Y)
    End Sub
    ''' <summary>
    ''' Rounds the point's coordinates downwards
    ''' </summary>
    Public Sub Floor()
        Me.X = Math.Floor(Me.X)
        Me.Y = Math.Floor(Me.Y)
    End Sub
    ''' <summary>
    ''' Rounds the point's coordinates with the given number of decimals
    ''' </summary>
    Public Sub Round(ByVal decimals As Integer)
        ' decimals must be between 0 and 15, otherwise Math.Round throws
        ' ArgumentOutOfRangeException.
        Me.X = Math.Round(Me.X, decimals)
        Me.Y = Math.Round(Me.Y, decimals)
    End Sub

#End Region

#Region " ToNewPoints "

    ''' <summary>
    ''' Creates a new point, scaled from this point
    ''' </summary>
    Public Function ToScale(ByVal value As Double) As Point2D
        Return New Point2D(Me.X * value, Me.Y * value)
    End Function

    ''' <summary>
    ''' Creates a new point, flipped on Y from this point
    ''' </summary>
    Public Function ToFlipY(ByVal height As Double) As Point2D
        Return New Point2D(Me.X, height - Me.Y)
    End Function

    ''' <summary>
    ''' Creates a new point, translated from this point
    ''' </summary>
    Public Function ToTranslate(ByVal v As Vec2) As Point2D
        Return New Point2D(Me.X + v.X, Me.Y + v.Y)
    End Function

    ''' <summary>
    ''' Creates a new point, translated from this point
    ''' </summary>
    Public Function ToTranslate(ByVal pt As Point2D) As Point2D
        Return New Point2D(Me.X + pt.X, Me.Y + pt.Y)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point on X
    ''' </summary>
    Public Function ToTranslateX(ByVal x As Double) As Point2D
        Return New Point2D(Me.X + x, Me.Y)
    End Function

    ''' <summary>
    ''' Creates a new point, translated from this point on Y
    ''' </summary>
    Public Function ToTranslateY(ByVal y As Double) As Point2D
        Return New Point2D(Me.X, Me.Y + y)
    End Function
    ''' <summary>
    ''' Creates a new point, translated from this point  on X and Y
    ''' </summary>
    Public Function ToTranslateXY(ByVal x As Double, ByVal y As Double) As Point2D
        Return New Point2D(Me.X + x, Me.Y + y)
    End Function

#End Region

#Region " Shared Methods "

    Public Shared Function FromX(ByVal x As Double) As Point2D
        Return New Point2D(x, 0)
    End Function

    Public Shared Function FromY(ByVal y As Double) As Point2D
        Return New Point2D(0, y)
    End Function

#End Region

    ''' <summary>
    ''' Compare 2 points to a line and see what side the point is (clockwies or counter)
    ''' </summary>
    ''' <returns>LineSideEnum</returns>
    Public Function GetPointLocationToLine(pt1 As Point2D, pt2 As Point2D) As LineSideEnum
        ' 2D cross product of (pt2 - pt1) and (this - pt1). It is positive when this point lies
        ' counterclockwise of the direction pt1→pt2 with Y pointing up. Example: pt1 (0,0), pt2
        ' (1,0), this (0,1) gives 1, which is Left. The zero test is exact, so nearly collinear
        ' points are reported as Left or Right.
        Dim dblTest As Double = (pt2.X - pt1.X) * (Me.Y - pt1.Y) - (pt2.Y - pt1.Y) * (Me.X - pt1.X)
        If dblTest = 0 Then
            Return LineSideEnum.On
        ElseIf dblTest > 0 Then
            Return LineSideEnum.Left
        Else
            Return LineSideEnum.Right
        End If
    End Function

    ''' <summary>
    ''' Given a direction and a distance calculate a point over a vector defined by them
    ''' </summary>
    ''' <param name="direction">A vector defining the direction</param>
    ''' <param name="distance">the distance in given units</param>
    Public Function GetRelativePoint(direction As Vec2, distance As Double) As Point2D
        direction.Normalise()
        direction.SetMagnitude(distance)
        ' Works on a copy so that this point is left unchanged.
        Dim pt1 As Point2D = New Point2D(Me)
        pt1.Translate(direction)
        Return pt1
    End Function

#Region " XML Serialization "

    ''' <summary>
    ''' Serialization
    ''' </summary>
    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        ' IXmlSerializable implementations return Nothing here. No schema is provided.
        Return Nothing
    End Function
    ''' <summary>
    ''' Deserialization
    ''' </summary>
    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements IXmlSerializable.ReadXml
        ' A missing attribute gives Nothing, and ProcessNumber then throws NullReferenceException
        ' on text.Contains.
        Me.X = ProcessNumber(reader.GetAttribute("X"))
        Me.Y = ProcessNumber(reader.GetAttribute("Y"))
        ' Moves the reader past the whole element, including its end tag, so the caller resumes at
        ' the next node.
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
    End Sub
    ''' <summary>
    ''' Local method to avoid locale problems with the separator
    ''' </summary>
    Private Function ProcessNumber(ByVal text As String) As Double
        Dim str As Double
        ' Text with a comma is parsed with "es", where the comma is the decimal separator, so
        ' "1,5" reads as 1.5. Other text is parsed with "en", so "1.5" reads as 1.5. Text that
        ' neither culture accepts makes Double.Parse throw FormatException.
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

#End Region

End Structure
End Namespace
