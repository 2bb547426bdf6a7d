' Models a two-dimensional line segment from Start to End and gathers the geometry a drawing needs
' from it: bounds, midpoint, translation, reversal, intersection, side and angle tests, endpoint
' matching and XML persistence. Methods with a To prefix return a new Line and leave this one
' untouched, while the matching Subs overwrite Start and End in place. Many tests pass Start and
' End on to Functions rather than computing here. IsZeroLength, IsApproxEqual and the join methods
' use a fixed tolerance of 0.0001, and optional precision arguments default to 0.001 except in
' IsHorizontal and IsVertical, where they default to 0.0001.
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports GARTERO.[Shared].Mathematics

Namespace Drawing
Public Class Line
    Implements ILine, IXmlSerializable


#Region " Properites  "

    ''' <summary>
    ''' Point2D is a structure, since it is used as Point2D? below, so Start and End hold values;
    ''' changing a line means assigning new points, as Translate and Reverse do.
    ''' </summary>
    Public Property Start As Point2D Implements ILine.Start
    Public Property [End] As Point2D Implements ILine.End

    Public ReadOnly Property MidPoint As Point2D Implements ILine.MidPoint
        Get
            ' Averages the endpoints with Point2D's own operators; for (0,0) to (4,2) the midpoint
            ' is (2,1).
            Return (Me.Start + Me.End) / 2
        End Get
    End Property

    Public ReadOnly Property IsZeroLength As Boolean
        Get
            ' Uses ApproxEqual with a fixed 0.0001 tolerance, so a line whose ends nearly coincide
            ' also counts as zero length.
            Return Me.Start.ApproxEqual(Me.End, 0.0001)
        End Get
    End Property

    Public ReadOnly Property MaxXCoordinate As Double
        Get
            Return Math.Max(Me.Start.X, Me.End.X)
        End Get
    End Property

    Public ReadOnly Property MinXCoordinate As Double
        Get
            Return Math.Min(Me.Start.X, Me.End.X)
        End Get
    End Property

    Public ReadOnly Property MaxYCoordinate As Double
        Get
            Return Math.Max(Me.Start.Y, Me.End.Y)
        End Get
    End Property

    Public ReadOnly Property MinYCoordinate As Double
        Get
            Return Math.Min(Me.Start.Y, Me.End.Y)
        End Get
    End Property

    ''' <summary>
    ''' When both X values are equal, MaxXPoint returns End while MinXPoint returns Start, so
    ''' together they still name both ends of a vertical line.
    ''' </summary>
    Public ReadOnly Property MaxXPoint As Point2D
        Get
            If Me.Start.X > Me.End.X Then
                Return Me.Start
            End If
            Return Me.End
        End Get
    End Property

    Public ReadOnly Property MinXPoint As Point2D
        Get
            If Me.Start.X <= Me.End.X Then
                Return Me.Start
            End If
            Return Me.End
        End Get
    End Property

    ''' <summary>
    ''' Same tie rule as the X pair: equal Y values give End here and Start from MinYPoint, so a
    ''' horizontal line still yields both endpoints.
    ''' </summary>
    Public ReadOnly Property MaxYPoint As Point2D
        Get
            If Me.Start.Y > Me.End.Y Then
                Return Me.Start
            End If
            Return Me.End
        End Get
    End Property

    Public ReadOnly Property MinYPoint As Point2D
        Get
            If Me.Start.Y <= Me.End.Y Then
                Return Me.Start
            End If
            Return Me.End
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The parameterless constructor lets XML serialization create the object before ReadXml fills
    ''' Start and End.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(start As Point2D, [end] As Point2D)
        Me.Start = start
        Me.End = [end]
    End Sub

    Public Sub New(startX As Double, startY As Double, endX As Double, endY As Double)
        Me.Start = New Point2D(startX, startY)
        Me.End = New Point2D(endX, endY)
    End Sub

#End Region

#Region " Translate "

    Public Sub Translate(v As Vec2)
        Me.Translate(v.X, v.Y)
    End Sub

    ''' <summary>
    ''' The point's coordinates are used as the offset, not as a destination.
    ''' </summary>
    Public Sub Translate(pt As Point2D)
        Me.Translate(pt.X, pt.Y)
    End Sub

    ''' <summary>
    ''' Moves both ends by the same offset, so length and direction are unchanged; (0,0)-(1,1)
    ''' shifted by (2,3) becomes (2,3)-(3,4).
    ''' </summary>
    Public Sub Translate(x As Double, y As Double)
        Start = Start.ToTranslateXY(x, y)
        [End] = [End].ToTranslateXY(x, y)
    End Sub

    Public Sub TranslateX(x As Double)
        Start = Start.ToTranslateX(x)
        [End] = [End].ToTranslateX(x)
    End Sub

    Public Sub TranslateY(y As Double)
        Start = Start.ToTranslateY(y)
        [End] = [End].ToTranslateY(y)
    End Sub

    ''' <summary>
    ''' Returns a shifted copy; this line keeps its position.
    ''' </summary>
    Public Function ToTranslate(v As Vec2) As Line
        Return New Line(Start.ToTranslate(v), [End].ToTranslate(v))
    End Function

    Public Function ToTranslate(pt As Point2D) As Line
        Return New Line(Start.ToTranslate(pt), [End].ToTranslate(pt))
    End Function

    Public Function ToTranslate(x As Double, y As Double) As Line
        Dim ptStart = Start.ToTranslateXY(x, y)
        Dim ptEnd = [End].ToTranslateXY(x, y)

        Return New Line(ptStart, ptEnd)
    End Function

    Public Function ToTranslateX(x As Double) As Line
        Dim ptStart = Start.ToTranslateX(x)
        Dim ptEnd = [End].ToTranslateX(x)

        Return New Line(ptStart, ptEnd)
    End Function

    Public Function ToTranslateY(y As Double) As Line
        Dim ptStart = Start.ToTranslateY(y)
        Dim ptEnd = [End].ToTranslateY(y)

        Return New Line(ptStart, ptEnd)
    End Function

#End Region

#Region " Reverse "

    ''' <summary>
    ''' Swaps the endpoints through a temporary, which also swaps which side GetPointLocationToLine
    ''' reports as Left and which as Right.
    ''' </summary>
    Public Sub Reverse()
        Dim temp = Me.Start
        Me.Start = Me.End
        Me.End = temp
    End Sub

    Public Function ToReverse() As Line
        Return New Line(Me.End, Me.Start)
    End Function

#End Region

    Public Function IsHorizontal(Optional precision As Double = 0.0001) As Boolean
        Return Functions.IsHorizontal(Me.Start, Me.End, precision)
    End Function

    Public Function IsVertical(Optional precision As Double = 0.0001) As Boolean
        Return Functions.IsVertical(Me.Start, Me.End, precision)
    End Function


    ''' <summary>
    ''' Matches the endpoints in either order with a fixed 0.0001 tolerance, giving the same result
    ''' as LinesEqual with ignoreDirection True and precision 0.0001.
    ''' </summary>
    Public Function IsApproxEqual(line As Line) As Boolean
        If Me.Start.ApproxEqual(line.Start, 0.0001) AndAlso Me.End.ApproxEqual(line.End, 0.0001) Then
            Return True
        End If

        If Me.Start.ApproxEqual(line.[End], 0.0001) AndAlso Me.End.ApproxEqual(line.Start, 0.0001) Then
            Return True
        End If

        Return False
    End Function

#Region " DoesIntersect "

    ''' <summary>
    ''' Get intersection point. Returns true if Line intersects this line. Intersect point is not returned if line is collinear (on same plane)
    ''' </summary>
    Public Function DoesLineIntersect(startPoint As Point2D, endPoint As Point2D, ByRef intersectionPoint As Point2D) As Boolean Implements ILine.DoesLineIntersect
        Return Functions.DoesLineIntersect(Me.Start, Me.End, startPoint, endPoint, intersectionPoint)
    End Function

    ''' <summary>
    ''' Get intersection point. Return true of Line intersects this line. Intersect point is not returned if line is collinear (on same plane)
    ''' </summary>
    Public Function DoesLineIntersect(line As Line, ByRef intersectionPoint As Point2D) As Boolean Implements ILine.DoesLineIntersect

        ' Solves Start + t*(End - Start) = line.Start + s*(line.End - line.Start) with 2D cross
        ' products, where t = v/d and s = U/d; the segments meet only when both t and s lie
        ' between 0 and 1.
        Dim x1 As Double = Me.Start.X
        Dim y1 As Double = Me.Start.Y
        Dim x2 As Double = Me.[End].X
        Dim y2 As Double = Me.[End].Y
        Dim x3 As Double = line.Start.X
        Dim y3 As Double = line.Start.Y
        Dim x4 As Double = line.[End].X
        Dim y4 As Double = line.[End].Y


        Dim ax As Double = x2 - x1
        Dim ay As Double = y2 - y1
        Dim bx As Double = x4 - x3
        Dim by As Double = y4 - y3
        Dim cx As Double
        Dim cy As Double
        ' d is the cross product of the two directions; it is exactly zero for parallel or
        ' collinear segments and when either segment has zero length, and in that case
        ' intersectionPoint is left unchanged.
        Dim d As Double = (ax * by) - (bx * ay)

        If d = 0 Then
            ' The lines are parallel - no intersection
            Return False
        End If

        ' Comparing the signs of U and v with the sign of d checks that s and t are not negative
        ' without dividing; a value of exactly zero counts as non-negative.
        Dim sign = d > 0
        cx = x1 - x3
        cy = y1 - y3
        Dim U = (ax * cy) - (ay * cx)
        If (If(U < 0, False, True)) <> sign Then
            Return False
        End If

        Dim v = (bx * cy) - (by * cx)
        If (If(v < 0, False, True)) <> sign Then
            Return False
        End If

        ' Rejects the pair when U or v goes past d in the direction of d's sign, which means s or
        ' t is greater than 1.
        If (U > d) = sign OrElse (v > d) = sign Then
            Return False
        End If

        ' Worked case: this (0,0)-(2,2) against (0,2)-(2,0) gives d = -8, U = -4 and v = -4, so f
        ' = 0.5 and the intersection is (1,1).
        Dim f = v / d
        Dim intersx = x1 + f * ax
        Dim intersy = y1 + f * ay

        intersectionPoint = New Point2D(intersx, intersy)
        Return True

    End Function

    Public Function IsPointOnLine(pt As Point2D, Optional precision As Double = 0.001) As Boolean Implements ILine.IsPointOnLine
        Return Functions.IsPointOnLine(pt, Me.Start, Me.End, precision)
    End Function

    Public Function GetPointLocationToLine(pt As Point2D) As LineSideEnum
        Dim ptStart = Me.Start
        Dim ptEnd = Me.End
        ' 2D cross product of (End - Start) and (pt - Start); a positive value means pt lies
        ' counterclockwise of the direction of travel. With Start (0,0), End (1,0) and pt (0,1)
        ' the value is 1, so the result is Left.
        Dim side = (ptEnd.X - ptStart.X) * (pt.Y - ptStart.Y) - (ptEnd.Y - ptStart.Y) * (pt.X - ptStart.X)

        ' Exact comparison with no tolerance, so On is returned only when the product is exactly
        ' zero.
        If side = 0 Then
            Return LineSideEnum.On
        ElseIf side > 0 Then
            Return LineSideEnum.Left
        Else
            Return LineSideEnum.Right
        End If
    End Function

#End Region

    Public Function Length() As Double Implements ILine.Length
        Return Me.Start.Distance(Me.End)
    End Function

    Public Function LengthForSorting() As Double
        Return Me.Start.DistanceForSorting(Me.End)
    End Function

    Public Function Angle() As Double Implements ILine.Angle
        Return Mathematics.Functions.Angle(Me.Start.X, Me.Start.Y, Me.End.X, Me.End.Y)
    End Function

    Public Function IsParallel(pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Return Me.IsParallel(New Line(pt1, pt2), precision)
    End Function

    ''' <summary>
    ''' Angle may return negative values, so both angles are first raised by Functions.PI2. The
    ''' three comparisons accept equal angles or angles half a turn apart, so lines pointing in
    ''' opposite directions count as parallel; for example, angles 0 and pi match through thisAngle
    ''' + Math.PI.
    ''' </summary>
    Public Function IsParallel(line As Line, Optional precision As Double = 0.001) As Boolean
        Dim thisAngle = Me.Angle
        Dim otherAngle = line.Angle
        If thisAngle < 0 Then thisAngle += Mathematics.Functions.PI2
        If otherAngle < 0 Then otherAngle += Mathematics.Functions.PI2
        If Mathematics.Functions.AngleEquals(thisAngle, otherAngle, precision) OrElse
           Mathematics.Functions.AngleEquals(thisAngle + Math.PI, otherAngle, precision) OrElse
           Mathematics.Functions.AngleEquals(thisAngle, otherAngle + Math.PI, precision) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A point that GetPointLocationToLine reports as On is neither Left nor Right, so IsLeft and
    ''' IsRight can both return False for the same point.
    ''' </summary>
    Public Function IsLeft(pt As Point2D, Optional precision As Double = 0.001) As Boolean
        Return Me.GetPointLocationToLine(pt) = LineSideEnum.Left
    End Function

    Public Function IsRight(pt As Point2D, Optional precision As Double = 0.001) As Boolean
        Return Me.GetPointLocationToLine(pt) = LineSideEnum.Right
    End Function

    Public Function IsLineInline(line As ILine) As Boolean
        Return Functions.AreLinesInline(Me, line, 0.001)
    End Function

    Public Function IsLineInline(pt1 As Point2D, pt2 As Point2D, Optional precision As Double = 0.001) As Boolean
        Return Functions.AreLinesInline(Me, pt1, pt2, precision)
    End Function

    Public Function IsPerp(ptStart1 As Point2D, ptEnd1 As Point2D, Optional precision As Double = 0.001) As Boolean
        Return Functions.IsPerp(Me, ptStart1, ptEnd1, precision)
    End Function

    Public Function IsPerp(line As ILine, Optional precision As Double = 0.001) As Boolean
        Return Functions.IsPerp(Me, line, precision)
    End Function

    Public Function PerpDistance(pt As Point2D) As Double
        Return Functions.PerpDistance(Me, pt)
    End Function

    Public Function PerpPointOnLine(pt As Point2D) As Point2D
        Return Functions.PerpPointOnLine(Me, pt)
    End Function

    Public Function GetVector() As Vec2 Implements ILine.GetVector
        Return Me.Start.GetVectorTo(Me.End)
    End Function

    Public Function GetNormal1() As Vec2 Implements ILine.GetNormal1
        Dim v = Me.Start.GetVectorTo(Me.End)
        Return v.GetNormal1
    End Function

    Public Function GetNormal2() As Vec2 Implements ILine.GetNormal2
        Dim v = Me.Start.GetVectorTo(Me.End)
        Return v.GetNormal2
    End Function

    ''' <summary>
    ''' With ignoreDirection True, the points may match this line's ends in either order; with
    ''' False, pt1 must match Start and pt2 must match End.
    ''' </summary>
    Public Function LinesEqual(pt1 As Point2D, pt2 As Point2D, ignoreDirection As Boolean, Optional precision As Double = 0.001) As Boolean
        If ignoreDirection Then
            If Me.Start.ApproxEqual(pt1, precision) AndAlso Me.End.ApproxEqual(pt2, precision) Then
                Return True
            End If

            If Me.Start.ApproxEqual(pt2, precision) AndAlso Me.End.ApproxEqual(pt1, precision) Then
                Return True
            End If
        Else
            If Me.Start.ApproxEqual(pt1, precision) AndAlso Me.End.ApproxEqual(pt2, precision) Then
                Return True
            End If
        End If


        Return False
    End Function

    ''' <summary>
    ''' Same rule as the point overload, comparing against line.Start and line.End.
    ''' </summary>
    Public Function LinesEqual(line As ILine, ignoreDirection As Boolean, Optional precision As Double = 0.001) As Boolean
        If ignoreDirection Then
            If Me.Start.ApproxEqual(line.Start, precision) AndAlso Me.End.ApproxEqual(line.End, precision) Then
                Return True
            End If

            If Me.Start.ApproxEqual(line.End, precision) AndAlso Me.End.ApproxEqual(line.Start, precision) Then
                Return True
            End If
        Else
            If Me.Start.ApproxEqual(line.Start, precision) AndAlso Me.End.ApproxEqual(line.End, precision) Then
                Return True
            End If
        End If

        Return False
    End Function

    Public Overrides Function ToString() As String
        ' X is shown with one decimal and Y with two, using the current culture; under an English
        ' culture, Start (1234.56, 7.891) prints as 1,234.6, 7.89.
        Return String.Format("{0:n1}, {1:n2} => {2:n1}, {3:n2}", Me.Start.X, Me.Start.Y, Me.End.X, Me.End.Y)
    End Function


#Region " Serialisation "

    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        ' Returning Nothing is the usual IXmlSerializable pattern when no schema is supplied.
        Return Nothing
    End Function

    Public Sub ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml
        Dim startText = reader.GetAttribute("Start")
        Dim endText = reader.GetAttribute("End")

        ' The separator is chosen from the Start text only: '|' when it is present, as WriteXml
        ' writes it, and ',' otherwise; End is split with the same character.
        Dim splitter As Char
        If startText.Contains("|") Then
            splitter = "|"c
        Else
            splitter = ","c
        End If

        ' Each attribute must split into at least two parts, with index 0 read as X and index 1 as
        ' Y.
        Dim startPts = startText.Split({splitter})
        Dim endPts = endText.Split({splitter})

        ' ProcessNumber reads each part on its own, so "1,5|2" yields (1.5, 2), while "1.5,2" is
        ' split on the comma and also yields (1.5, 2).
        Me.Start = New Point2D(Me.ProcessNumber(startPts(0)), Me.ProcessNumber(startPts(1)))
        Me.End = New Point2D(Me.ProcessNumber(endPts(0)), Me.ProcessNumber(endPts(1)))

        ' Skip moves the reader past this element so the caller resumes at the next node, as
        ' ReadXml must do; nothing inside the element is read.
        reader.Skip()

    End Sub

    Public Sub WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml
        ' English formatting writes '.' as the decimal separator, so it cannot clash with the '|'
        ' separator or with ProcessNumber's comma check; Start (1.5, -2) is written as
        ' Start="1.5|-2".
        Dim culture = New CultureInfo("en")
        writer.WriteAttributeString("Start", String.Format("{0}|{1}", Me.Start.X.ToString(culture), Me.Start.Y.ToString(culture)))
        writer.WriteAttributeString("End", String.Format("{0}|{1}", Me.End.X.ToString(culture), Me.End.Y.ToString(culture)))
    End Sub

    ''' <summary>
    ''' A comma is taken to be a decimal separator and the text is parsed with Spanish rules;
    ''' otherwise English rules apply, so both "2,25" and "2.25" give 2.25.
    ''' </summary>
    Private Function ProcessNumber(text As String) As Double
        If text.Contains(",") Then
            Dim culture As New CultureInfo("es")
            Return Double.Parse(text, culture)
        Else
            Dim culture As New CultureInfo("en")
            Return Double.Parse(text, culture)
        End If
    End Function

#End Region


    ''' <summary>
    ''' True when any end of this line lies within 0.0001 of any end of the other line; all four
    ''' pairings are checked.
    ''' </summary>
    Public Function IsJoinedTo(line As ILine) As Boolean
        If Me.Start.ApproxEqual(line.Start, 0.0001) Then
            Return True
        End If
        If Me.Start.ApproxEqual(line.End, 0.0001) Then
            Return True
        End If

        If Me.End.ApproxEqual(line.Start, 0.0001) Then
            Return True
        End If
        If Me.End.ApproxEqual(line.End, 0.0001) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checks Start-Start, End-Start, Start-End and End-End in that order and returns this line's
    ''' matching point, so two identical lines give Start; Nothing means the lines share no end
    ''' within the tolerance.
    ''' </summary>
    Public Function GetJoinedPoint(line As ILine) As Point2D?
        If Me.Start.ApproxEqual(line.Start, 0.0001) Then
            Return Me.Start
        End If
        If Me.End.ApproxEqual(line.Start, 0.0001) Then
            Return Me.End
        End If

        If Me.Start.ApproxEqual(line.End, 0.0001) Then
            Return Me.Start
        End If
        If Me.End.ApproxEqual(line.End, 0.0001) Then
            Return Me.End
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same order as the other overload but also sets otherPoint to the other line's
    ''' unshared end, and leaves otherPoint unchanged when Nothing is returned. For example, this
    ''' (0,0)-(1,0) against (1,0)-(1,1) returns (1,0) with otherPoint (1,1).
    ''' </summary>
    Public Function GetJoinedPoint(line As ILine, ByRef otherPoint As Point2D) As Point2D?
        If Me.Start.ApproxEqual(line.Start, 0.0001) Then
            otherPoint = line.End
            Return Me.Start
        End If
        If Me.End.ApproxEqual(line.Start, 0.0001) Then
            otherPoint = line.End
            Return Me.End
        End If

        If Me.Start.ApproxEqual(line.End, 0.0001) Then
            otherPoint = line.Start
            Return Me.Start
        End If
        If Me.End.ApproxEqual(line.End, 0.0001) Then
            otherPoint = line.Start
            Return Me.End
        End If

        Return Nothing
    End Function

End Class
End Namespace
