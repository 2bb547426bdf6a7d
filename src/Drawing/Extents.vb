' Holds an axis-aligned rectangle as four mutable Double edges, with Y growing upward so Top is
' expected above Bottom. The properties derive corners, midpoints and size from the edges on each
' call, while the methods change the edges in place. Because this is a Structure, a method called
' on a copy changes only that copy.
Namespace Drawing

    Public Structure Extents

#Region " PUBLIC FIELDS "

        Public Bottom As Double
        Public Left As Double
        Public Right As Double
        Public Top As Double

#End Region

#Region " CONSTRUCTORS "

        ''' <summary>
        ''' Arguments come in bottom, left, top, right order, unlike the field order, so positional
        ''' calls must follow this signature.
        ''' </summary>
        Public Sub New(bottom As Double, left As Double,
                   top As Double, right As Double)
            Me.Bottom = bottom
            Me.Left = left
            Me.Top = top
            Me.Right = right
        End Sub

#End Region

#Region " PUBLIC PROPERTIES "

        Public ReadOnly Property BottomLeft As Point2D
            Get
                Return New Point2D(Left, Bottom)
            End Get
        End Property

        Public ReadOnly Property BottomMid As Point2D
            Get
                Return New Point2D((Left + Right) / 2, Bottom)
            End Get
        End Property

        Public ReadOnly Property BottomRight As Point2D
            Get
                Return New Point2D(Right, Bottom)
            End Get
        End Property

        Public ReadOnly Property Centre As Point2D
            Get
                Return New Point2D((Right + Left) / 2,
                               (Top + Bottom) / 2)
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return Math.Abs(Top - Bottom)
            End Get
        End Property

        ''' <summary>
        ''' True only when all four edges coincide; a strip such as Left = Right = 3, Bottom = 0,
        ''' Top = 5 is not empty.
        ''' </summary>
        Public ReadOnly Property IsEmpty() As Boolean
            Get
                Return Bottom = Top AndAlso
                   Top = Left AndAlso Left = Right
            End Get
        End Property

        Public ReadOnly Property LeftMid As Point2D
            Get
                Return New Point2D(Left, (Top + Bottom) / 2)
            End Get
        End Property

        Public ReadOnly Property RightMid As Point2D
            Get
                Return New Point2D(Right, (Top + Bottom) / 2)
            End Get
        End Property

        Public ReadOnly Property TopLeft As Point2D
            Get
                Return New Point2D(Left, Top)
            End Get
        End Property

        Public ReadOnly Property TopMid As Point2D
            Get
                Return New Point2D((Left + Right) / 2, Top)
            End Get
        End Property

        Public ReadOnly Property TopRight As Point2D
            Get
                Return New Point2D(Right, Top)
            End Get
        End Property

        Public ReadOnly Property Width As Double
            Get
                Return Math.Abs(Right - Left)
            End Get
        End Property

#End Region

#Region " PUBLIC METHODS "

        ''' <summary>
        ''' Clamps the point in place, one axis bound at a time, assuming Left &lt;= Right and
        ''' Bottom &lt;= Top; X = 12 with Left = 0 and Right = 10 becomes 10.
        ''' </summary>
        Public Sub CoercePoint(ByRef pt As Point2D)
            If pt.X < Left Then pt.X = Left
            If pt.X > Right Then pt.X = Right
            If pt.Y < Bottom Then pt.Y = Bottom
            If pt.Y > Top Then pt.Y = Top
        End Sub

        ''' <summary>
        ''' Grows this rectangle to the union with the other; it never shrinks.
        ''' </summary>
        Public Sub Combine(extents As Extents)
            If extents.Left < Left Then Left = extents.Left
            If extents.Right > Right Then Right = extents.Right
            If extents.Bottom < Bottom Then Bottom = extents.Bottom
            If extents.Top > Top Then Top = extents.Top
        End Sub

        ''' <summary>
        ''' Pushes every edge outward by the same amount; a negative value shrinks instead.
        ''' </summary>
        Public Sub Expand(value As Double)
            Left -= value
            Top += value
            Right += value
            Bottom -= value
        End Sub

        ''' <summary>
        ''' Each argument moves only its own edge outward, so Expand(1, 0, 0, 0) widens just the
        ''' left side.
        ''' </summary>
        Public Sub Expand(left As Double, top As Double, right As Double, bottom As Double)
            Me.Left -= left
            Me.Top += top
            Me.Right += right
            Me.Bottom -= bottom
        End Sub

        ''' <summary>
        ''' The vertex order is BottomLeft, TopLeft, TopRight, BottomRight, which Face3D.IsClockwise
        ''' rates as clockwise when Top is above Bottom.
        ''' </summary>
        Public Function GetPoly() As Poly
            Return New Poly(
            {BottomLeft, TopLeft, TopRight, BottomRight})
        End Function

        ''' <summary>
        ''' The point acts as an offset, so the size stays the same.
        ''' </summary>
        Public Sub Move(pt As Point2D)
            Me.Left += pt.X
            Me.Right += pt.X
            Me.Top += pt.Y
            Me.Bottom += pt.Y
        End Sub

        ''' <summary>
        ''' Rescales about the centre: with Left = 0, Right = 10 and factor 2, halfWidth is 10 and
        ''' centre X is 5, giving Left = -5 and Right = 15. Width and Height use Abs, so a positive
        ''' factor also leaves Left below Right and Bottom below Top.
        ''' </summary>
        Public Sub Scale(factor As Double)
            Dim halfWidth = Width * factor / 2
            Dim halfHeight = Height * factor / 2
            Dim centrePt = Me.Centre
            Me.Left = centrePt.X - halfWidth
            Me.Right = centrePt.X + halfWidth
            Me.Top = centrePt.Y + halfHeight
            Me.Bottom = centrePt.Y - halfHeight
        End Sub

        ''' <summary>
        ''' Same centred rescale as Scale, touching only Left and Right.
        ''' </summary>
        Public Sub ScaleX(factor As Double)
            Dim halfWidth = Width * factor / 2
            Dim centrePt = Me.Centre
            Me.Left = centrePt.X - halfWidth
            Me.Right = centrePt.X + halfWidth
        End Sub

        Public Sub ScaleY(factor As Double)
            Dim halfHeight = Height * factor / 2
            Dim centrePt = Me.Centre
            Me.Top = centrePt.Y + halfHeight
            Me.Bottom = centrePt.Y - halfHeight
        End Sub

#End Region

    End Structure

End Namespace
