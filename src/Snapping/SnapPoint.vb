' Wraps a Point2D with a snap type id and an optional source id, index and sub-index recording
' where it came from. Every value except the point is set only in the constructors, and Translate
' is the only way to move the point after construction.
Imports GARTERO.[Shared].Drawing

Namespace Snapping
    ''' <summary>
    ''' Represents a point that be used for snapping to elements.
    ''' </summary>
    Public Class SnapPoint

#Region "Declarations"

        Private _point As Point2D

#End Region

#Region "Properties"

        Public ReadOnly Property Point As Drawing.Point2D
            Get
                Return _point
            End Get
        End Property

        Public ReadOnly Property SourceId As Guid

        Public ReadOnly Property Index As Integer

        Public ReadOnly Property SubIndex As Integer

        Public ReadOnly Property SnapPointTypeId As Guid

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves SourceId, Index and SubIndex at their default values.
        ''' </summary>
        Public Sub New(pt As Point2D, snapPointTypeId As Guid)
            _point = pt
            _SnapPointTypeId = snapPointTypeId
        End Sub

        Public Sub New(pt As Point2D, snapPointTypeId As Guid, sourceId As Guid, index As Integer, subIndex As Integer)
            _point = pt
            _SnapPointTypeId = snapPointTypeId
            _SourceId = sourceId
            _Index = index
            _SubIndex = subIndex
        End Sub

        Public Sub New(snapPoint As SnapPoint)
            _point = snapPoint.Point
            _SnapPointTypeId = snapPoint.SnapPointTypeId
            _SourceId = snapPoint.SourceId
            _Index = snapPoint.Index
            _SubIndex = snapPoint.SubIndex
        End Sub

        ''' <summary>
        ''' Moves only the point; type, source and indexes stay as they are.
        ''' </summary>
        Public Sub Translate(offset As Point2D)
            _point = Point.ToTranslate(offset)
        End Sub

        ''' <summary>
        ''' Takes all metadata from the given snap point but puts it at a different position.
        ''' </summary>
        Public Sub New(snapPoint As SnapPoint, pt As Point2D)
            _point = pt
            _SnapPointTypeId = snapPoint.SnapPointTypeId
            _SourceId = snapPoint.SourceId
            _Index = snapPoint.Index
            _SubIndex = snapPoint.SubIndex
        End Sub

        Public Function Distance(pt As Point2D) As Double
            Return Point.Distance(pt)
        End Function

        ''' <summary>
        ''' Compares positions only, with type and source ignored.
        ''' </summary>
        Public Function Distance(snapPoint As SnapPoint) As Double
            Return Point.Distance(snapPoint.Point)
        End Function

#End Region

    End Class
End Namespace
