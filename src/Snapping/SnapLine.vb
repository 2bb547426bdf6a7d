' Holds a snapping segment between two Point2D endpoints, along with a type id, an optional owner
' object and several Boolean flags that this class only stores and never reads itself. Midpoint,
' length, zero-length state, angle and orientation are recomputed on each call from the current
' endpoints, so they follow any Translate or setter change. Copies and the copy constructor carry
' over the endpoints, type id and parent but none of the flags. Geometric comparisons go through
' the Drawing and Mathematics helpers, using either fixed tolerances or a precision the caller
' passes in.
Imports GARTERO.[Shared].Drawing
Imports GARTERO.[Shared].Mathematics

Namespace Snapping
    Public Class SnapLine

#Region "Declarations"

        Private _startPoint As Point2D
        Private _endPoint As Point2D
        ''' <summary>
        ''' These two flags, like the four flags below, are only stored here and start as False on
        ''' every new or copied instance.
        ''' </summary>
        Private _IsStartPointOnLine As Boolean
        Private _IsEndPointOnLine As Boolean
        ''' <summary>
        ''' Stays Nothing unless the four-argument constructor or a copy sets it.
        ''' </summary>
        Private _Parent As Object
        ''' <summary>
        ''' Fixed at construction and passed on unchanged to every copy and to the temporary line
        ''' that IsParallel builds.
        ''' </summary>
        Private _SnapLineTypeId As Guid
        Private _IsActive As Boolean
        Private _IsHidden As Boolean
        Private _ExcludeMidPoint As Boolean
        Private _ExcludeIntersectionSnapPoints As Boolean

#End Region

#Region "Public Properties"

        Public Property StartPoint As Point2D
            Get
                Return _startPoint
            End Get
            Set(value As Point2D)
                _startPoint = value
            End Set
        End Property
        Public Property EndPoint As Point2D
            Get
                Return _endPoint
            End Get
            Set(value As Point2D)
                _endPoint = value
            End Set
        End Property
        Public ReadOnly Property MidPoint As Point2D
            Get
                ' Evaluated on each read, so a Translate or endpoint change moves the midpoint
                ' too.
                Return (StartPoint + EndPoint) / 2
            End Get
        End Property
        Public Property IsStartPointOnLine As Boolean
            Get
                Return _IsStartPointOnLine
            End Get
            Set(value As Boolean)
                _IsStartPointOnLine = value
            End Set
        End Property
        Public Property IsEndPointOnLine As Boolean
            Get
                Return _IsEndPointOnLine
            End Get
            Set(value As Boolean)
                _IsEndPointOnLine = value
            End Set
        End Property
        Public ReadOnly Property IsZeroLength As Boolean
            Get
                ' True when the endpoints match within the fixed tolerance of 0.0001, whatever
                ' precision other checks use.
                Return StartPoint.ApproxEqual(EndPoint, 0.0001)
            End Get
        End Property
        ''' <summary>
        ''' A reference to an object that owns the <see cref="SnapLine"/>.
        ''' </summary>
        Public ReadOnly Property Parent As Object
            Get
                Return _Parent
            End Get
        End Property
        Public ReadOnly Property SnapLineTypeId As Guid
            Get
                Return _SnapLineTypeId
            End Get
        End Property
        ''' <summary>
        ''' Set this to true in order to trigger additional calculations of intersection points with other elements.
        ''' </summary>
        Public Property IsActive As Boolean
            Get
                Return _IsActive
            End Get
            Set(value As Boolean)
                _IsActive = value
            End Set
        End Property
        ''' <summary>
        ''' Flag that is set if the current SnapLine is conceptually hidden, but its intersection points should still be visible -
        ''' this mean snapped elements should be visible.
        ''' </summary>
        Public Property IsHidden As Boolean
            Get

                Return _IsHidden
            End Get
            Set(value As Boolean)
                _IsHidden = value
            End Set
        End Property
        ''' <summary>
        ''' Exclude MidPoint of Minimum Soft Wall
        ''' </summary>
        Public Property ExcludeMidPoint As Boolean
            Get
                Return _ExcludeMidPoint
            End Get
            Set(value As Boolean)
                _ExcludeMidPoint = value
            End Set
        End Property
        ''' <summary>
        ''' Exclude Intersection point during the snap of Minimum Soft Wall
        ''' </summary>
        Public Property ExcludeIntersectionSnapPoints As Boolean
            Get
                Return _ExcludeIntersectionSnapPoints
            End Get
            Set(value As Boolean)
                _ExcludeIntersectionSnapPoints = value
            End Set
        End Property


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves Parent as Nothing and all flags False.
        ''' </summary>
        Public Sub New(startPoint As Point2D, endPoint As Point2D, snapLineTypeId As Guid)
            _startPoint = startPoint
            _endPoint = endPoint
            _SnapLineTypeId = snapLineTypeId
        End Sub
        Public Sub New(startPoint As Point2D, endPoint As Point2D, snapLineTypeId As Guid, parent As Object)
            _startPoint = startPoint
            _endPoint = endPoint
            _SnapLineTypeId = snapLineTypeId
            _Parent = parent
        End Sub
        ''' <summary>
        ''' Copies geometry, type id and parent only, so IsActive, IsHidden, the on-line flags and
        ''' the exclusion flags revert to False on the new instance.
        ''' </summary>
        Public Sub New(spanPoint As SnapLine)
            _startPoint = spanPoint.StartPoint
            _endPoint = spanPoint.EndPoint
            _SnapLineTypeId = spanPoint.SnapLineTypeId
            _Parent = spanPoint.Parent
        End Sub

#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Goes through the property setters and replaces both endpoints, leaving the flags and
        ''' Parent unchanged.
        ''' </summary>
        Public Sub Translate(offset As Point2D)
            StartPoint = StartPoint.ToTranslate(offset)
            EndPoint = EndPoint.ToTranslate(offset)
        End Sub
        ''' <summary>
        ''' Gets the Length of the <see cref="SnapLine"/>.
        ''' </summary>
        Public Function Length() As Double
            Return StartPoint.Distance(EndPoint)

        End Function
        ''' <summary>
        ''' Creates a copy of the <see cref="SnapLine"/>.
        ''' </summary>
        Public Function Copy() As SnapLine
            Return New SnapLine(StartPoint, EndPoint, SnapLineTypeId, Parent)
        End Function
        ''' <summary>
        ''' Gives the copy new geometry but keeps this line's type id and parent; like Copy(), it
        ''' drops all flags.
        ''' </summary>
        Public Function Copy(startPoint As Point2D, endPoint As Point2D) As SnapLine
            Return New SnapLine(startPoint, endPoint, SnapLineTypeId, Parent)
        End Function
        ''' <summary>
        ''' Creates a new <see cref="Line"/> with the same start and end points as the <see cref="SnapLine"/>.
        ''' </summary>
        Public Function ToLine() As Line
            Return New Line(StartPoint, EndPoint)
        End Function
        Public Overrides Function ToString() As String
            Return String.Format("{0}: {1} / {2}", SnapLineTypeId, StartPoint, EndPoint)
        End Function
        ''' <summary>
        ''' Endpoint order is ignored, so (0,0)-(1,0) and (1,0)-(0,0) match through the second
        ''' check, each point within 0.0001.
        ''' </summary>
        Public Function IsApproxEqual(snapLine As SnapLine) As Boolean
            If StartPoint.ApproxEqual(snapLine.StartPoint, 0.0001) AndAlso EndPoint.ApproxEqual(snapLine.EndPoint, 0.0001) Then Return True
            If StartPoint.ApproxEqual(snapLine.EndPoint, 0.0001) AndAlso EndPoint.ApproxEqual(snapLine.StartPoint, 0.0001) Then Return True
            Return False
        End Function

#End Region

#Region "Public Functions - Point Checks"

        ''' <summary>
        ''' The line's own precision is not used; the caller's value, or 0.001 by default, goes to
        ''' the shared Drawing helper together with both endpoints.
        ''' </summary>
        Public Function IsPointOnLine(pt As Point2D, Optional ByVal precision As Double = 0.001) As Boolean
            Return Drawing.IsPointOnLine(pt, StartPoint, EndPoint, precision)
        End Function

#End Region

#Region "Public Functions - To be removed"

        Public Function Angle() As Double
            ' Measured from StartPoint towards EndPoint, so reversing the endpoints changes the
            ' result, which is why IsParallel also checks angles offset by pi.
            Return Mathematics.Angle(StartPoint.X, StartPoint.Y, EndPoint.X, EndPoint.Y)
        End Function
        Public Function IsParallel(pt1 As Point2D, pt2 As Point2D, Optional ByVal precision As Double = 0.001) As Boolean
            ' The temporary line only supplies an angle, so its type id has no effect on the
            ' result.
            Return IsParallel(New SnapLine(pt1, pt2, SnapLineTypeId), precision)
        End Function
        Public Function IsHorizontal() As Boolean
            ' The tolerance here is fixed at 0.0001 and does not follow IsParallel's precision; a
            ' zero-length line passes both this check and IsVertical.
            Return ApproxEquals(StartPoint.Y, EndPoint.Y, 0.0001)
        End Function
        Public Function IsVertical() As Boolean
            Return ApproxEquals(StartPoint.X, EndPoint.X, 0.0001)
        End Function
        ''' <summary>
        ''' Example: angles 0.1 and 0.1 + pi match through the second check, so antiparallel lines
        ''' count as parallel.
        ''' </summary>
        Public Function IsParallel(line As SnapLine, Optional ByVal precision As Double = 0.001) As Boolean
            Dim Line1Angle As Double = Angle()
            Dim Line2Angle As Double = line.Angle()
            ' Adding or subtracting pi lets opposite directions count as parallel, whichever side
            ' of the range the two angles fall on. AngleEquals also sees angles across the wrap at
            ' 2pi as equal.
            If (AngleEquals(Line1Angle, Line2Angle, precision) OrElse
                AngleEquals(Line1Angle + Math.PI, Line2Angle, precision) OrElse
                AngleEquals(Line1Angle - Math.PI, Line2Angle, precision)) Then
                Return True
            End If
            Return False
        End Function

#End Region

    End Class
End Namespace
