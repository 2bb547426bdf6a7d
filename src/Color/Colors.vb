' Supplies the colour choices for each frame material. GetColorsForFrame maps a FrameMaterialEnum
' value to a ColorGroup holding a default colour and that material's standard list. Its additional
' colours are the RAL classic list with the standard entries removed. The default getters return
' single shared colour instances. The list getters build their list on first call, keep it in a
' shared field and hand back that same list on every later call. No call order is required, since
' each list getter fills its own cache on demand.
Imports GARTERO.Shared.Parametrics

Namespace Color
Public Class Colors

#Region "Static Fields"


    ''' <summary>
    ''' Caches for the list getters below. Nothing means the list is not yet built; each field is
    ''' assigned once by its own getter and then reused.
    ''' </summary>
    Private Shared _ralClassicColors As IEnumerable(Of INamedColor) = Nothing
    Private Shared _standardAluminiumDoorFrameColors As IEnumerable(Of INamedColor) = Nothing
    Private Shared _standardCompositeFrameColors As IEnumerable(Of INamedColor) = Nothing
    Private Shared _standardHardwoodColors As IEnumerable(Of INamedColor) = Nothing
    Private Shared _standardPvcuColors As IEnumerable(Of INamedColor) = Nothing
    Private Shared _standardSoftwoodColors As IEnumerable(Of INamedColor) = Nothing

#End Region

    ''' <summary>
    ''' Builds a new ColorGroup on each call, but its lists are the shared cached ones.
    ''' AdditionalColors is a deferred LINQ Except query, so it is evaluated each time it is
    ''' enumerated. It yields RAL classic entries, without duplicates, that do not compare equal
    ''' under the default comparer to any standard entry.
    ''' </summary>
    Public Shared Function GetColorsForFrame(material As FrameMaterialEnum) As ColorGroup
        Select Case material
            ' None shares the aluminium branch, so an unset material still gets the aluminium
            ' palette with Ral7016 as default. Example: Aluminium gives default Ral7016, the five
            ' standard RAL entries, and the classic list minus those five where they compare
            ' equal. Ral7016 then appears only among the standard colours.
            Case FrameMaterialEnum.Aluminium, FrameMaterialEnum.AluminiumCladSoftwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.None
                Return New ColorGroup() With {
                        .DefaultColor = GetDefaultAluminiumFrameColor(),
                        .StandardColors = GetStandardAluminiumFrameColors(),
                        .AdditionalColors = GetRalClassicColors().Except(GetStandardAluminiumFrameColors())
                    }
            ' PVCu standard entries are PvcuColor NamedColor instances rather than RalColor. The
            ' Except therefore removes only classic entries that compare equal to them under their
            ' Equals.
            Case FrameMaterialEnum.PVCu
                Return New ColorGroup() With {
                        .DefaultColor = GetDefaultPvcuFrameColor(),
                        .StandardColors = GetStandardPvcuFrameColors(),
                        .AdditionalColors = GetRalClassicColors().Except(GetStandardPvcuFrameColors())
                    }
            Case FrameMaterialEnum.Hardwood
                Return New ColorGroup() With {
                        .DefaultColor = GetDefaultHardwoodFrameColor(),
                        .StandardColors = GetStandardHardwoodFrameColors(),
                        .AdditionalColors = GetRalClassicColors().Except(GetStandardHardwoodFrameColors())
                    }
            Case FrameMaterialEnum.Softwood
                Return New ColorGroup() With {
                        .DefaultColor = GetDefaultSoftwoodFrameColor(),
                        .StandardColors = GetStandardSoftwoodFrameColors(),
                        .AdditionalColors = GetRalClassicColors().Except(GetStandardSoftwoodFrameColors())
                    }
            ' The composite standard list mixes CompositeColor entries with Ral5024, Ral7037,
            ' Ral5017 and Ral4007. All four also appear in the classic list, so they are the
            ' entries the Except can drop from the additional colours.
            Case FrameMaterialEnum.Composite
                Return New ColorGroup() With {
                        .DefaultColor = GetDefaultCompositeFrameColor(),
                        .StandardColors = GetStandardCompositeFrameColors(),
                        .AdditionalColors = GetRalClassicColors().Except(GetStandardCompositeFrameColors())
                    }

            ' Any enum value without a branch throws here, including an out-of-range integer cast
            ' to FrameMaterialEnum. A new material needs its own Case, default getter and standard
            ' list.
            Case Else
                Throw New NotImplementedException($"No case for {NameOf(material)} {material}")

        End Select
    End Function

#Region "Default Colours"

    ''' <summary>
    ''' Each default getter returns an entry that is also in the matching standard list: Ral7016
    ''' here, Ral5017 for composite, Ral8007 for hardwood, White for PVCu and Ral1015 for softwood.
    ''' The default is therefore listed with the standard colours and removed from the additional
    ''' ones, so keep the two in step when editing either.
    ''' </summary>
    Public Shared Function GetDefaultAluminiumFrameColor() As INamedColor
        Return RalColor.Ral7016
    End Function

    Public Shared Function GetDefaultCompositeFrameColor() As INamedColor
        Return RalColor.Ral5017
    End Function

    Public Shared Function GetDefaultHardwoodFrameColor() As INamedColor
        Return RalColor.Ral8007
    End Function

    ''' <summary>
    ''' Returns the same shared PvcuColor.White instance that is placed first in the PVCu standard
    ''' list.
    ''' </summary>
    Public Shared Function GetDefaultPvcuFrameColor() As INamedColor
        Return PvcuColor.White
    End Function

    Public Shared Function GetDefaultSoftwoodFrameColor() As INamedColor
        Return RalColor.Ral1015
    End Function

#End Region

#Region "Named Colour Groups"


    ''' <summary>
    ''' classic color portfolio. Preferred in most other instances. If not a specific color will be quoted. Hardwood doorsets and hardwoodAccelerator are a good example of this.
    ''' </summary>
    Public Shared Function GetRalClassicColors() As IEnumerable(Of INamedColor)

        ' ReSharper disable once InvertIf
        If _ralClassicColors Is Nothing Then

            ' Storing a List(Of RalColor) in this IEnumerable(Of INamedColor) field relies on
            ' IEnumerable covariance, which needs RalColor to implement INamedColor. Entries are
            ' grouped and sorted by RAL number.
            _ralClassicColors = New List(Of RalColor) From {
                    RalColor.Ral1000, RalColor.Ral1001, RalColor.Ral1002, RalColor.Ral1003, RalColor.Ral1004, RalColor.Ral1005, RalColor.Ral1006, RalColor.Ral1007,
                    RalColor.Ral1011, RalColor.Ral1012, RalColor.Ral1013, RalColor.Ral1014, RalColor.Ral1015, RalColor.Ral1016, RalColor.Ral1017, RalColor.Ral1018, RalColor.Ral1019,
                    RalColor.Ral1020, RalColor.Ral1021, RalColor.Ral1023, RalColor.Ral1024, RalColor.Ral1026, RalColor.Ral1027, RalColor.Ral1028, RalColor.Ral1032, RalColor.Ral1033, RalColor.Ral1034,
                    RalColor.Ral1035, RalColor.Ral1036, RalColor.Ral1037,
                    RalColor.Ral2000, RalColor.Ral2001, RalColor.Ral2002, RalColor.Ral2003, RalColor.Ral2004, RalColor.Ral2005, RalColor.Ral2007, RalColor.Ral2008,
                    RalColor.Ral2009, RalColor.Ral2010, RalColor.Ral2011, RalColor.Ral2012, RalColor.Ral2013, RalColor.Ral2017,
                    RalColor.Ral3000, RalColor.Ral3001, RalColor.Ral3002, RalColor.Ral3003, RalColor.Ral3004, RalColor.Ral3005, RalColor.Ral3007, RalColor.Ral3009,
                    RalColor.Ral3011, RalColor.Ral3012, RalColor.Ral3013, RalColor.Ral3014, RalColor.Ral3015, RalColor.Ral3016, RalColor.Ral3017, RalColor.Ral3018,
                    RalColor.Ral3020, RalColor.Ral3022, RalColor.Ral3024, RalColor.Ral3026, RalColor.Ral3027, RalColor.Ral3028, RalColor.Ral3031, RalColor.Ral3032,
                    RalColor.Ral3033,
                    RalColor.Ral4001, RalColor.Ral4002, RalColor.Ral4003, RalColor.Ral4004, RalColor.Ral4005, RalColor.Ral4006, RalColor.Ral4007, RalColor.Ral4008,
                    RalColor.Ral4009, RalColor.Ral4010, RalColor.Ral4011, RalColor.Ral4012,
                    RalColor.Ral5000, RalColor.Ral5001, RalColor.Ral5002, RalColor.Ral5003, RalColor.Ral5004, RalColor.Ral5005, RalColor.Ral5007, RalColor.Ral5008,
                    RalColor.Ral5009, RalColor.Ral5010, RalColor.Ral5011, RalColor.Ral5012, RalColor.Ral5013, RalColor.Ral5014, RalColor.Ral5015, RalColor.Ral5017, RalColor.Ral5018, RalColor.Ral5019, RalColor.Ral5020, RalColor.Ral5021, RalColor.Ral5022, RalColor.Ral5023, RalColor.Ral5024, RalColor.Ral5025,
                    RalColor.Ral5026,
                    RalColor.Ral6000, RalColor.Ral6001, RalColor.Ral6002, RalColor.Ral6003, RalColor.Ral6004, RalColor.Ral6005, RalColor.Ral6006, RalColor.Ral6007,
                    RalColor.Ral6008, RalColor.Ral6009, RalColor.Ral6010, RalColor.Ral6011, RalColor.Ral6012, RalColor.Ral6013, RalColor.Ral6014, RalColor.Ral6015, RalColor.Ral6016, RalColor.Ral6017, RalColor.Ral6018, RalColor.Ral6019, RalColor.Ral6020, RalColor.Ral6021, RalColor.Ral6022, RalColor.Ral6024, RalColor.Ral6025, RalColor.Ral6026, RalColor.Ral6027,
                    RalColor.Ral6028, RalColor.Ral6029, RalColor.Ral6032, RalColor.Ral6033, RalColor.Ral6034, RalColor.Ral6035, RalColor.Ral6036, RalColor.Ral6037, RalColor.Ral6038, RalColor.Ral6039,
                    RalColor.Ral7000, RalColor.Ral7001, RalColor.Ral7002, RalColor.Ral7003, RalColor.Ral7004, RalColor.Ral7005, RalColor.Ral7006, RalColor.Ral7008, RalColor.Ral7009, RalColor.Ral7010, RalColor.Ral7011, RalColor.Ral7012, RalColor.Ral7013, RalColor.Ral7015, RalColor.Ral7016, RalColor.Ral7021, RalColor.Ral7022, RalColor.Ral7023, RalColor.Ral7024, RalColor.Ral7026, RalColor.Ral7030, RalColor.Ral7031,
                    RalColor.Ral7032, RalColor.Ral7033, RalColor.Ral7034, RalColor.Ral7035, RalColor.Ral7036, RalColor.Ral7037, RalColor.Ral7038, RalColor.Ral7039, RalColor.Ral7040, RalColor.Ral7042, RalColor.Ral7043, RalColor.Ral7044, RalColor.Ral7045, RalColor.Ral7046, RalColor.Ral7047, RalColor.Ral7048,
                    RalColor.Ral8000, RalColor.Ral8001, RalColor.Ral8002, RalColor.Ral8003, RalColor.Ral8004, RalColor.Ral8007, RalColor.Ral8008, RalColor.Ral8011, RalColor.Ral8012, RalColor.Ral8014, RalColor.Ral8015, RalColor.Ral8016,
                    RalColor.Ral8017, RalColor.Ral8019, RalColor.Ral8022, RalColor.Ral8023, RalColor.Ral8024, RalColor.Ral8025, RalColor.Ral8028, RalColor.Ral8029,
                    RalColor.Ral9001, RalColor.Ral9002, RalColor.Ral9003, RalColor.Ral9004, RalColor.Ral9005, RalColor.Ral9006, RalColor.Ral9007, RalColor.Ral9010, RalColor.Ral9011, RalColor.Ral9012, RalColor.Ral9016,
                    RalColor.Ral9017, RalColor.Ral9018, RalColor.Ral9022, RalColor.Ral9023}


        End If


        ' Every caller, including each branch of GetColorsForFrame, receives this same list
        ' instance.
        Return _ralClassicColors
    End Function

    Public Shared Function GetStandardAluminiumFrameColors() As IEnumerable(Of INamedColor)

        ' Built on the first call only, so both calls made by the aluminium branch of
        ' GetColorsForFrame get this one list.
        If _standardAluminiumDoorFrameColors Is Nothing Then

            _standardAluminiumDoorFrameColors = New List(Of INamedColor) From {
                RalColor.Ral9016, RalColor.Ral9001, RalColor.Ral9006, RalColor.Ral7016, RalColor.Ral9005
                }

        End If

        Return _standardAluminiumDoorFrameColors
    End Function

    Public Shared Function GetStandardCompositeFrameColors() As IEnumerable(Of INamedColor)

        If _standardCompositeFrameColors Is Nothing Then

            ' Entry order here is the order callers see in StandardColors, and
            ' CompositeColor.White comes first although the default is Ral5017.
            _standardCompositeFrameColors = New List(Of INamedColor) From {
                    CompositeColor.White,
                    CompositeColor.OxfordBlue,
                    CompositeColor.BalmoralGreen,
                    CompositeColor.Red,
                    CompositeColor.LightOak,
                    CompositeColor.ChartwellGreen,
                    RalColor.Ral5024, 'blue
                    RalColor.Ral7037, 'grey
                    CompositeColor.AnthraciteGrey,
                    CompositeColor.Cream,
                    RalColor.Ral5017, 'blue
                    RalColor.Ral4007 'purple
                }

        End If

        Return _standardCompositeFrameColors
    End Function

    Public Shared Function GetStandardHardwoodFrameColors() As IEnumerable(Of INamedColor)

        If _standardHardwoodColors Is Nothing Then

            ' All six hardwood entries are RAL colours that also appear in the classic list. For
            ' hardwood the additional colours are the classic list minus these six, where they
            ' compare equal.
            _standardHardwoodColors = New List(Of INamedColor) From {
                RalColor.Ral1011, 'brown
                RalColor.Ral8001, 'brown
                RalColor.Ral2013, 'brown
                RalColor.Ral8007, 'brown
                RalColor.Ral8012, 'brown
                RalColor.Ral8019 'grey brown
                }

        End If

        Return _standardHardwoodColors
    End Function

    Public Shared Function GetStandardPvcuFrameColors() As IEnumerable(Of INamedColor)

        If _standardPvcuColors Is Nothing Then

            ' Lists all nine PvcuColor fields, with White first as the default; none of them is a
            ' RalColor.
            _standardPvcuColors = New List(Of INamedColor) From {
                PvcuColor.White,
                PvcuColor.Rosewood,
                PvcuColor.GoldenOak,
                PvcuColor.Black,
                PvcuColor.AnthraciteGrey,
                PvcuColor.ChartwellGreen,
                PvcuColor.IrishOak,
                PvcuColor.Cream,
                PvcuColor.WhiteFoil
                }

        End If

        Return _standardPvcuColors
    End Function

    Public Shared Function GetStandardSoftwoodFrameColors() As IEnumerable(Of INamedColor)

        If _standardSoftwoodColors Is Nothing Then

            ' Ten RAL entries, each also in the classic list. Ral9016, Ral9001 and Ral7016 are
            ' shared with the aluminium list, but this list is a separate cached instance.
            _standardSoftwoodColors = New List(Of INamedColor) From {
                    RalColor.Ral9016, RalColor.Ral9001, RalColor.Ral1015, RalColor.Ral3001, RalColor.Ral5024, RalColor.Ral6019, RalColor.Ral6028, RalColor.Ral7040, RalColor.Ral7016, RalColor.Ral9017
                }

        End If
        Return _standardSoftwoodColors
    End Function

#End Region

End Class

End Namespace
