Namespace Parametrics
''' <summary>
''' Values run from 0 to 250 with no gaps. Every member is numbered explicitly, so reordering lines
''' keeps each value. Converting an integer outside 0 to 250 does not fail in Visual Basic; it gives
''' an unnamed value that no member matches.
''' </summary>
Public Enum ParametricWindowElevationStyleEnum
    ''' <summary>
    ''' Standard is 0, so an unassigned field of this type reads as Standard.
    ''' </summary>
    Standard = 0
    Bay45Degree = 1
    Bay60Degree = 2
    BullsEye = 3
    Casement2TopAndSideOpeners = 4
    Casement2TopAndSideOpenersMullion = 5
    ''' <summary>
    ''' Members that share a name stem are spread across the range. Casement2TopOpeners is 6, while
    ''' longer names built on it take 56, 62, 119 and 120, so find a style by its member rather than
    ''' by scanning a block of numbers.
    ''' </summary>
    Casement2TopOpeners = 6
    CasementBottomOpener = 7
    CasementBottomOpenerLeft = 8
    CasementBottomOpenerRight = 9
    CasementFixed = 10
    CasementHorizontalAndVerticalMullions = 11
    ''' <summary>
    ''' CasementLeftOpen (12) and CasementLeftOpener (13) are separate styles with separate values,
    ''' as are the Open and Opener pairs at 22 and 23 and at 32 and 33.
    ''' </summary>
    CasementLeftOpen = 12
    CasementLeftOpener = 13
    CasementTopOpenerLeft = 14
    CasementTopOpenerRight = 15
    ''' <summary>
    ''' CasementLeftOpeners (16) and CasementLeftOpener (13) differ only by a trailing s and are
    ''' separate values, as are CasementRightOpeners (24) and CasementRightOpener (23).
    ''' </summary>
    CasementLeftOpeners = 16
    CasementLeftOpenerTop = 17
    CasementLeftOpenerTopOpener = 18
    CasementLeftOpenerTopOpenerMullion = 19
    CasementLeftOpenerTopOpenerRight = 20
    CasementMultiTopOpener = 21 'VEE FORM TRANSOM
    CasementRightOpen = 22
    CasementRightOpener = 23
    CasementRightOpeners = 24
    CasementRightOpenerTop = 25
    CasementRightOpenerTopOpener = 26
    CasementRightOpenerTopOpenerLeft = 27
    CasementRightOpenerTopOpenerMullion = 28
    CasementSideOpeners = 29
    CasementSideOpeners4Pane = 30
    ''' <summary>
    ''' The TopAndSideOpeners stem recurs at 4, 5, 31, 53, 135, 156, 196 and 216. Each is its own
    ''' member with its own value, and none is an alias of another.
    ''' </summary>
    CasementTopAndSideOpeners = 31
    CasementTopOpen = 32
    CasementTopOpener = 33
    CasementTopOpenerBottomOpener = 34
    CasementTopOpenerLeftBottomOpener = 35
    CasementTopOpenerLeftOpener = 36
    CasementTopOpenerRightBottomOpener = 37
    CasementTopOpenerRightOpener = 38
    CasementTopVerticalMullions = 39
    CentreHorizontalMullion = 40
    ''' <summary>
    ''' Names containing Arch take 41 to 43, 46, 63 and 64. The digits in FullArched1 and
    ''' FullArched2 are part of the names and carry no value of their own.
    ''' </summary>
    FullArched1 = 41
    FullArched2 = 42
    PlainArched = 43
    Sash = 44
    SquareBay = 45
    VariableArch = 46
    ''' <summary>
    ''' From here on, members follow in order of value rather than name, so the next free value for
    ''' an added style is 251. Reusing a lower number would give two names one value, and ToString
    ''' on that number could then return either name.
    ''' </summary>
    CasementRightAndLeftOpeners = 47
    CasementLeftRightRightOpeners = 48
    CasementLeftLeftRightOpeners = 49
    ''' <summary>
    ''' CasementLeftRightClosedRightOpeners (50) is a different member from
    ''' CasementLeftRightClosedOpeners (82), even though the names differ by one word.
    ''' </summary>
    CasementLeftRightClosedRightOpeners = 50
    CasementLeftClosedLeftRightOpeners = 51
    CasementClosedLeftRightClosedOpeners = 52
    Casement2MiddleTopAndSideOpeners = 53
    CasementLeftOpenWith2By2BarsInUpperSection = 54
    Casement2OpenersCentre2SideOpeners = 55
    Casement2TopOpeners2FixedLowerPanes = 56
    CasementSideOpenersTopHung = 57
    WideSash1VerticalMullion = 58
    WideSash2VerticalMullions = 59
    WideSash2VerticalMullionsSidesTopHung = 60
    CasementTopOpenerWithHorns = 61
    Casement2TopOpeners2FixedLowerPanesWithHorns = 62
    Arched8Pane = 63
    Arched13Pane = 64
    WideSash1VerticalMullionWithUpperCrossbars = 65
    WideSash2VerticalMullionsWithUpperCrossbars = 66
    ''' <summary>
    ''' StandardWithUpperCrossbars (67) and StandardVertical (96) are the only other members whose
    ''' names begin with Standard.
    ''' </summary>
    StandardWithUpperCrossbars = 67
    SashWithUpperCrossbars = 68
    ''' <summary>
    ''' The bar count in these names climbs with the value: for 69 to 71 the count equals the value
    ''' minus 68, so 70 gives 2. The same step holds for 72 to 74 (minus 71) and 75 to 77 (minus
    ''' 74), but nothing in the enum enforces it beyond these members.
    ''' </summary>
    SashWith1HorizontalBar = 69
    SashWith2HorizontalBars = 70
    SashWith3HorizontalBars = 71
    WideSash1VerticalMullionWithHorizontalBar = 72
    WideSash1VerticalMullionWith2HorizontalBars = 73
    WideSash1VerticalMullionWith3HorizontalBars = 74
    WideSash2VerticalMullionsWithHorizontalBar = 75
    WideSash2VerticalMullionsWith2HorizontalBars = 76
    WideSash2VerticalMullionsWith3HorizontalBars = 77
    SashWithVerticalBars = 78
    SashWithMarginalBars = 79
    ''' <summary>
    ''' WideSash1VerticalMullion variants sit at 58, 65, 72 to 74 and 80. WideSash2VerticalMullions
    ''' variants sit at 59, 60, 66, 75 to 77 and 81.
    ''' </summary>
    WideSash1VerticalMullionWithMarginalBars = 80
    WideSash2VerticalMullionsWithMarginalBars = 81
    CasementLeftRightClosedOpeners = 82
    CasementLeftRightClosedClosedOpeners = 83
    ''' <summary>
    ''' Names ending in WithHorns take 61, 62 and 84 to 86.
    ''' </summary>
    CasementLeftRightOpenersWithHorns = 84
    CasementLeftOpenerWithHorns = 85
    CasementRightOpenerWithHorns = 86
    ''' <summary>
    ''' Members whose names contain Closed are at 50 to 52, 82, 83 and 87 to 89, and the order of
    ''' the words differs from one to the next, so match on the whole name.
    ''' </summary>
    CasementLeftClosedClosedClosedRightOpeners = 87
    CasementClosedLeftRightOpeners = 88
    CasementClosedClosedLeftRightOpeners = 89
    ''' <summary>
    ''' Tilt and turn styles take 90 to 95. Left and right hinging are separate members.
    ''' </summary>
    TiltAndTurnSingleLeftHinged = 90
    ''' <summary>
    ''' A range test of 90 to 95 picks out exactly the six members whose names begin with
    ''' TiltAndTurn. TiltAndTurn also appears inside the names at 174, 175, 206 and 207, and such a
    ''' test misses those.
    ''' </summary>
    TiltAndTurnSingleRightHinged = 91
    TiltAndTurnNextToFixedLeftOpener = 92
    TiltAndTurnNextToFixedRightOpener = 93
    TiltAndTurnOverFixedLeftHinged = 94
    TiltAndTurnOverFixedRightHinged = 95
    ''' <summary>
    ''' The Vertical3Panel variants follow at 97 to 102, and one more,
    ''' Vertical3PanelTopOpenerTopHungWithVerticalBar, is at 212.
    ''' </summary>
    StandardVertical = 96
    Vertical3Panel = 97
    Vertical3PanelMiddleOpenerTopHung = 98
    Vertical3PanelMiddleOpenerLeftHung = 99
    Vertical3PanelMiddleOpenerRightHung = 100
    Vertical3PanelTopOpenerTopHung = 101
    Vertical3PanelTopAndMiddleOpenerTopHung = 102
    TwoByTwo = 103
    CasementHorizontalTopOpeners = 104
    CasementTopLeftOpenerTopHung = 105
    CasementTopRightOpenerTopHung = 106
    CasementTopAndBottomLeftOpenerTopHung = 107
    CasementTopAndBottomRightOpenerTopHung = 108
    CasementLeftOpenerTopHungTopRightOpenerTopHung = 109
    CasementRightOpenerTopHungTopLeftOpenerTopHung = 110
    CasementBottomLeftOpenerLeftHung = 111
    CasementBottomRightOpenerRightHung = 112
    CasementBottomOpenersTopHung = 113
    CasementBottomOpenersLeftAndRightHung = 114
    CasementTopAndBottomLeftOpenersTopAndLeftHung = 115
    CasementTopAndBottomRightOpenersTopAndRightHung = 116
    CasementTopAndBottomLeftRightOpenersTopHung = 117
    CasementTopAndBottomLeftRightOpeners = 118
    Casement2TopOpenersTopHungOneFixedLower = 119
    Casement2TopOpenersTopHungTwoFixedLower = 120
    ''' <summary>
    ''' The CasementQuad members run from 121 to 125 and appear again at 173 to 175, 204, 209 and
    ''' 210.
    ''' </summary>
    CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener = 121
    CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener = 122
    CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener = 123
    CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener = 124
    CasementQuadTopOpenersTopHungBottomOpeners = 125
    ''' <summary>
    ''' CasementFivePanelLargeCentrePane is 126, and the longer names built on it are 138, 140, 141
    ''' and 157.
    ''' </summary>
    CasementFivePanelLargeCentrePane = 126
    CasementThreeHorizontalPanes = 127
    ''' <summary>
    ''' The CasementSixPanes and CasementSixPanel stems are different and share no values. SixPanel
    ''' takes 162, 163 and 198. SixPanes also takes 136, 137, 139, 147 to 149, 159, 190, 191, 205 to
    ''' 208, 232 and 243 to 245.
    ''' </summary>
    CasementSixPanes = 128
    CasementThreeHorizontalPanesCentreOpenerTopHung = 129
    CasementThreeHorizontalPanesCentreOpenerLeftHung = 130
    CasementThreeHorizontalPanesCentreOpenerRightHung = 131
    CasementThreeHorizontalPanesSideOpenersTopHung = 132
    CasementThreeHorizontalPanesSideOpeners = 133
    CasementThreeHorizontalPanesOpenersTopHung = 134
    CasementTopAndSideOpenersTopHung = 135
    CasementSixPanesLowerSideOpenersCentreTopOpener = 136
    CasementSixPanesUpperSideOpeners = 137
    CasementFivePanelLargeCentrePaneLowerSideOpeners = 138
    CasementSixPanesUpperSideOpenersCentreTopOpener = 139
    CasementFivePanelLargeCentrePaneSideOpenersTopHung = 140
    CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung = 141
    CasementThreeHorizontalTopPanesSideOpenersOneLowerPane = 142
    CasementThreeHorizontalTopPanesTopHungOneLowerPane = 143
    CasementThreeHorizontalTopPanesCentrePaneTopHungOneLowerPane = 144
    CasementLargeSidePanelsCentrePaneWithTopOpener = 145
    CasementSideOpenersTwoVerticalCentrePanels = 146
    CasementSixPanesBottomSideOpenersAndTopSideOpenersTopHung = 147
    CasementSixPanesFiveTopHungOpeners = 148
    CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners = 149
    CasementLeftSideOpenerWithTwoHorizontalUpperOpeners = 150
    CasementRightSideOpenerWithTwoHorizontalUpperOpeners = 151
    CasementFourHorizontalPanes = 152
    ''' <summary>
    ''' Names beginning with CasementEightPanes take 153, 158, 161, 172, 176 to 183 and 248.
    ''' </summary>
    CasementEightPanes = 153
    CasementFourHorizontalPanesSideOpenersTopHung = 154
    CasementFourHorizontalPanesSideOpeners = 155
    CasementDoubleTopAndSideOpeners = 156
    CasementFivePanelLargeCentrePaneUpperSideOpeners = 157
    CasementEightPanesBottomCornerOpenersTopCornerOpenersTopHung = 158
    CasementSixPanesCornerOpenersWithTwoVerticalCentrePanes = 159
    CasementSideOpenersWithQuadCentrePanesTopOpenersTopHung = 160
    CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung = 161
    CasementSixPanelVerticalTopLeftOpenerTopHung = 162
    CasementSixPanelVerticalTopRightOpenerTopHung = 163
    CasementFourHorizontalOpenersTopHung = 164
    CasementTopLeftOpenerTopHungOneFixedLower = 165
    CasementTopRightOpenerTopHungOneFixedLower = 166
    CasementTopLeftOpenerFixedLower = 167
    CasementTopRightOpenerFixedLower = 168
    CasementTwelvePanesTwoTopCentreOpenersTopHung = 169
    CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener = 170
    CasementFiveHorizontalPanesWithTopOpenersToSideAndCentre = 171
    CasementEightPanesTopOpeners = 172
    CasementQuadBottomOpeners = 173
    CasementQuadLeftOpenersTiltAndTurnTopRightOpenerAndBottomRightOpenerLeftHung = 174
    CasementQuadRightOpenersTiltAndTurnTopLeftOpenerAndBottomLeftOpenerRightHung = 175
    CasementEightPanesTopCornerOpenersTopHung = 176
    CasementEightPanesCentreTopLeftOpenerTopHung = 177
    CasementEightPanesCentreTopRightOpenerTopHung = 178
    CasementEightPanesTopLeftOpenerTopHungCentreTopRightOpenerTopHung = 179
    CasementEightPanesTopRightOpenerTopHungCentreTopLeftOpenerTopHung = 180
    CasementEightPanesLeftOpenersTopHungCentreRightOpenersTopHung = 181
    CasementEightPanesRightOpenersTopHungCentreLeftOpenersTopHung = 182
    CasementEightPanesCentreTopOpenersTopHung = 183
    ''' <summary>
    ''' The CasementTenPanes members form one unbroken run, 184 to 188, with no relatives elsewhere
    ''' in the range.
    ''' </summary>
    CasementTenPanesCentreLeftAndRightTopOpeners = 184
    CasementTenPanesLeftAndCentreTopOpeners = 185
    CasementTenPanesRightAndCentreTopOpeners = 186
    CasementTenPanesLeftRightAndCentreTopOpeners = 187
    CasementTenPanesThreeCentreTopOpeners = 188
    CasementSidePanesWithQuadCentrePanesTopOpenersTopHung = 189
    CasementSixPanesTopCornerOpenersWithTwoVerticalCentrePanes = 190
    CasementSixPanesTopCornerOpernersTopHungBottomCentreRightHung = 191
    CasementRightAndLeftOpenersWithHorizontalBars = 192
    CasementSideOpenersWithHorizontalBarsAndTwoVerticalCentrePanels = 193
    ''' <summary>
    ''' CasementNinePanes is 194, with one longer name built on it at 211.
    ''' </summary>
    CasementNinePanes = 194
    CasementRightOpenerWithHorizontralBarTopOpenerLeft = 195
    CasementTopAndSideOpenersWithHorizontalBars = 196
    CasementWithHorizontalBarsLeftFixedAndRightOpener = 197
    CasementSixPanelVertical = 198
    CasementLeftOpenHorizontalBar = 199
    CasementRightOpenHorizontalBar = 200
    CasementWithHorizontalBarsRightFixedAndLeftOpener = 201
    CasementLeftOpenerWithHorizontralBarTopOpenerRight = 202
    CasementFourHorizontalPanesCentreOpeners = 203
    CasementQuadOpenersTopHung = 204
    CasementSixPanesTopHungOpeners = 205
    CasementSixPanesTiltAndTurnSidePanesCentreBottomLeftOpenerCentreTopOpener = 206
    CasementSixPanesTiltAndTurnSidePanesCentreBottomRightOpenerCentreTopOpener = 207
    CasementSixPanesCentreOpenersTopHung = 208
    CasementQuadLeftTopHungOpeners = 209
    CasementQuadRightTopHungOpeners = 210
    CasementNinePanesTopCentreTopHung = 211
    Vertical3PanelTopOpenerTopHungWithVerticalBar = 212
    CasementSixHorizontalPanes = 213
    CasementThreeOpenersLeftLeftRightHung = 214
    CasementThreeOpenersLeftRightRightHung = 215
    CasementTripleTopAndSideOpeners = 216
    ''' <summary>
    ''' Sash variants from 217 to 231 are grouped here, apart from the earlier Sash (44) and the
    ''' Sash styles with bars (68 to 71, 78, 79).
    ''' </summary>
    SashHalfCentreBar = 217
    SashCentreBar = 218
    SashAsymmetric = 219
    SashThreeLight = 220
    SashMarginal3Light = 221
    SashMarginalBorder = 222
    SashFullGeorgian = 223
    SashHalfGeorgian = 224
    SashGeorgianVariant = 225
    SashTwoFifthsTHSSplit = 226
    SashOneThirdRDSplit = 227
    ''' <summary>
    ''' ThreePanesWithOneRightSidePane (228) and ThreePanesWithOneLeftSidePane (229) lie inside the
    ''' Sash run from 217 to 231, although their names do not start with Sash.
    ''' </summary>
    ThreePanesWithOneRightSidePane = 228
    ThreePanesWithOneLeftSidePane = 229
    SashTwoPaneCoupled = 230
    SashThreePaneCoupled = 231
    CasementSixPanesLowerSideOpeners = 232
    CasementTopLeftOpenerLeftHungOneFixedLower = 233
    CasementTopRightOpenerRightHungOneFixedLower = 234
    CasementSideOpenersWithThreeHorizontalDoublePanesWithTopOpeners = 235
    CasementThreePanesWithTwoBottomPanes = 236
    CasementTwoHorizontalByThreeVerticalPanes = 237
    CasementFourPanesWithThreeTopPanes = 238
    CasementFourPanesWithSingleLeftPaneAndTwoTopPanes = 239
    CasementFourPanesWithSingleRightPaneAndTwoTopPanes = 240
    CasementFourPanesWithSingleSidePanes = 241
    CasementFivePanesWithSingleSidePanesAndTwoCentreTopPanes = 242
    CasementSixPanesWithSingleSidePanesAndThreeCentreTopPanes = 243
    CasementSixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes = 244
    CasementSixPanesWithSingleSidePanesAndTwoByTwoCentrePanes = 245
    CasementFourHorizontalByThreeVerticalPanes = 246
    CasementFiveHorizontalByTwoVerticalPanes = 247
    CasementEightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes = 248
    CasementDoubleSingleDoubleSingleDoublePanes = 249
    ''' <summary>
    ''' SashOneThirdSplitNoBars holds the highest value, 250, and is a separate member from
    ''' SashOneThirdRDSplit (227). The enum has no As clause, so its underlying type is Integer and
    ''' values above 255 are allowed. For an unnamed value such as 251, ToString returns the digits
    ''' "251" rather than a name, and [Enum].IsDefined returns False.
    ''' </summary>
    SashOneThirdSplitNoBars = 250
End Enum
End Namespace
