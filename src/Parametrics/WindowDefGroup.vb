' Holds the window definitions that share one group value, along with one archetypal definition of
' that group. The constructor checks that the archetype's group matches and keeps only the
' matching definitions from the supplied list. The properties then read from that fixed state:
' default sizes come from the archetype, and the min/max limits are computed across the filtered
' list.
Namespace Parametrics
Public Class WindowDefGroup

    Private _GroupWindowDef As WindowDef
    Private _Name As String
    Private _WindowDefs As List(Of WindowDef)
    Private _WindowGroup As WindowDef.WindowGroupEnum

    Public Sub New(group As WindowDef.WindowGroupEnum,
                   archetypalWindowDef As WindowDef,
                   possibleWindowDefs As List(Of WindowDef),
                   Optional name As String = Nothing)

        ' Rejecting a mismatched archetype guarantees that DefaultHeight and DefaultWidth always
        ' come from a definition of this group.
        If archetypalWindowDef.Group <> group Then Throw New Exception("groupWindowDef.Group <> group")
        _WindowGroup = group
        _GroupWindowDef = archetypalWindowDef
        ' Definitions from other groups are dropped without error, and the archetype is not added
        ' unless it appears in the list. ToList builds a new list, so later edits to
        ' possibleWindowDefs do not reach this group.
        _WindowDefs = possibleWindowDefs.Where(Function(x) x.Group = group).ToList
        _Name = name
    End Sub

    ''' <summary>
    ''' Defaults come from the archetype alone, not from WindowDefs.
    ''' </summary>
    Public ReadOnly Property DefaultHeight() As Double
        Get
            Return GroupWindowDef.Height.DefaultValue
        End Get
    End Property
    Public ReadOnly Property DefaultWidth() As Double
        Get
            Return GroupWindowDef.Width.DefaultValue
        End Get
    End Property
    Public ReadOnly Property GroupWindowDef() As WindowDef
        Get
            Return _GroupWindowDef
        End Get
    End Property

    ''' <summary>
    ''' Only the enum values listed here count as common; any other group value returns False.
    ''' </summary>
    Public ReadOnly Property IsCommonGroup As Boolean
        Get
            Select Case WindowGroup
                Case WindowDef.WindowGroupEnum.SingleSash,
                     WindowDef.WindowGroupEnum.DoubleSash,
                     WindowDef.WindowGroupEnum.TripleSash,
                     WindowDef.WindowGroupEnum.TwoVerticalPanes,
                     WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                     WindowDef.WindowGroupEnum.SinglePane,
                     WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
                     WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                     WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                     WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes,
                     WindowDef.WindowGroupEnum.ThreeVerticalPanes,
                     WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes,
                     WindowDef.WindowGroupEnum.TwoByTwoPanes,
                     WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MaxHeightForGroup() As Double
        Get
            ' Returning 0 avoids the exception Max throws on an empty sequence. For example,
            ' definitions with maxima 1200 and 1500 give 1500.
            If WindowDefs.Count = 0 Then Return 0
            Return WindowDefs.Select(Function(x) x.Height.MaxValue).Max
        End Get
    End Property

    Public ReadOnly Property MaxWidthForGroup() As Double
        Get
            If WindowDefs.Count = 0 Then Return 0
            Return WindowDefs.Select(Function(x) x.Width.MaxValue).Max
        End Get
    End Property

    Public ReadOnly Property MinHeightForGroup() As Double
        Get
            ' With minima 300 and 450, the result is 300; an empty group returns 0, which looks
            ' the same as a real zero minimum.
            If WindowDefs.Count = 0 Then Return 0
            Return WindowDefs.Select(Function(x) x.Height.MinValue).Min
        End Get
    End Property

    Public ReadOnly Property MinWidthForGroup() As Double
        Get
            If WindowDefs.Count = 0 Then Return 0
            Return WindowDefs.Select(Function(x) x.Width.MinValue).Min
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the constructor's optional name was omitted.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal list itself, so caller changes alter the min/max results.
    ''' </summary>
    Public ReadOnly Property WindowDefs() As List(Of WindowDef)
        Get
            Return _WindowDefs
        End Get
    End Property
    Public ReadOnly Property WindowGroup() As WindowDef.WindowGroupEnum
        Get
            Return _WindowGroup
        End Get
    End Property
End Class
End Namespace
