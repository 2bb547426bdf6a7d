Namespace Parametrics
''' <summary>
''' Collects the door defs of one DoorGroupEnum around an archetype. The defaults come from the
''' archetype, and the size limits span the whole filtered list.
''' </summary>
Public Class DoorDefGroup

    Private _GroupDoorDef As DoorDef
    Private _Name As String
    Private _DoorDefs As List(Of DoorDef)
    Private _DoorGroup As DoorDef.DoorGroupEnum

    ''' <summary>
    ''' possibleDoorDefs may hold defs of any group; only those matching group are kept. The
    ''' archetype need not be in the list.
    ''' </summary>
    Public Sub New(group As DoorDef.DoorGroupEnum,
                   archetypalDoorDef As DoorDef,
                   possibleDoorDefs As List(Of DoorDef),
                   Optional name As String = Nothing)

        ' An archetype from another group would supply defaults that do not fit this group's defs.
        ' A Nothing archetype raises NullReferenceException here, before any field is set.
        If archetypalDoorDef.Group <> group Then Throw New Exception("groupDoorDef.Group <> group")
        _DoorGroup = group
        _GroupDoorDef = archetypalDoorDef
        ' ToList builds a new list, so later changes to possibleDoorDefs do not reach this
        ' group. An empty result is allowed, and a Nothing list raises ArgumentNullException.
        _DoorDefs = possibleDoorDefs.Where(Function(x) x.Group = group).ToList
        _Name = name
    End Sub

    ''' <summary>
    ''' The default sizes read only the archetype, never DoorDefs.
    ''' </summary>
    Public ReadOnly Property DefaultHeight() As Double
        Get
            Return GroupDoorDef.Height.DefaultValue
        End Get
    End Property
    Public ReadOnly Property DefaultWidth() As Double
        Get
            Return GroupDoorDef.Width.DefaultValue
        End Get
    End Property
    Public ReadOnly Property GroupDoorDef() As DoorDef
        Get
            Return _GroupDoorDef
        End Get
    End Property

    Public ReadOnly Property MaxHeightForGroup() As Double
        Get
            ' Max and Min throw InvalidOperationException on an empty sequence. Because of this
            ' guard, a group with no defs reports 0 for all four limits.
            If DoorDefs.Count = 0 Then Return 0
            ' The limits are the widest across the group. Heights of 400–1800 and 600–2400 give a
            ' maximum of 2400 and a minimum of 400.
            Return DoorDefs.Select(Function(x) x.Height.MaxValue).Max
        End Get
    End Property

    Public ReadOnly Property MaxWidthForGroup() As Double
        Get
            If DoorDefs.Count = 0 Then Return 0
            Return DoorDefs.Select(Function(x) x.Width.MaxValue).Max
        End Get
    End Property

    Public ReadOnly Property MinHeightForGroup() As Double
        Get
            If DoorDefs.Count = 0 Then Return 0
            Return DoorDefs.Select(Function(x) x.Height.MinValue).Min
        End Get
    End Property

    Public ReadOnly Property MinWidthForGroup() As Double
        Get
            If DoorDefs.Count = 0 Then Return 0
            Return DoorDefs.Select(Function(x) x.Width.MinValue).Min
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    ''' <summary>
    ''' This returns the internal list itself. Adding or removing items changes the min and max
    ''' results and is not checked against DoorGroup.
    ''' </summary>
    Public ReadOnly Property DoorDefs() As List(Of DoorDef)
        Get
            Return _DoorDefs
        End Get
    End Property
    Public ReadOnly Property DoorGroup() As DoorDef.DoorGroupEnum
        Get
            Return _DoorGroup
        End Get
    End Property
End Class
End Namespace
