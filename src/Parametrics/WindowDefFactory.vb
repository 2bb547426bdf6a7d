' Builds the fixed catalogue of parametric window definitions. Each private factory constructs one
' WindowDef from a style name, window type, elevation style, pane group, allowed frame materials
' and allowed glazing, then sets its properties and calculation modes, and always ends by calling
' CalculateCalculatedParameters. GetStandardWindowDefs and GetSashWindowDefs call the factories in
' a fixed order, and GetWindowDefs joins the two lists with the standard styles first.
' GetWindowDefGroups pairs one representative style per pane group with an optional full list and
' sorts the groups by the representative's column, row and opener counts. The public methods keep
' no cache and build their lists again on every call, while the material and glazing arrays are
' shared across all factories and GetUvaluesForWindow.
Imports GARTERO.Shared.Parametrics

Namespace Parametrics

    Partial Public Class WindowDefFactory

        ''' <summary>
        ''' Four frame materials, with both AluminiumClad values left out. In this file the
        ''' three-row styles 13 to 18 and Style 20 take this list, and every other style here takes
        ''' _allWindowMaterials, so a new material has to be added to whichever arrays should offer
        ''' it.
        ''' </summary>
        Shared _windowMaterialsExcludingAluminiumClad() As FrameMaterialEnum = {FrameMaterialEnum.PVCu, FrameMaterialEnum.Aluminium,
                                                                                FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood}

        ''' <summary>
        ''' All six FrameMaterialEnum values used in this file: the four plain materials plus
        ''' AluminiumClad PVCu and AluminiumClad softwood. Styles 1 to 12 and Style 19 accept every
        ''' one of them.
        ''' </summary>
        Shared _allWindowMaterials() As FrameMaterialEnum = {FrameMaterialEnum.PVCu, FrameMaterialEnum.Aluminium, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood,
            FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}

        ''' <summary>
        ''' Glazing choices for standard styles. Every standard factory shown here passes this
        ''' array, and GetUvaluesForWindow either returns it as is or returns a filtered view
        ''' without Custom.
        ''' </summary>
        Shared _standardWindowGlazing() As GlazingTypeEnum = {GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.TripleGlazed, GlazingTypeEnum.Custom}

        ''' <summary>
        ''' Sash glazing leaves out TripleGlazed, so a sash style offers only DoubleGlazed or
        ''' Custom. With Custom excluded, GetUvaluesForWindow leaves a single value.
        ''' </summary>
        Shared _sashWindowGlazing() As GlazingTypeEnum = {GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.Custom}

        ''' <summary>
        ''' Like the other Shared field initialisers, this runs once during type initialisation,
        ''' passing BrickPlus2Joints and a count of 16 to BrickSizing.GetHeight. If that call threw,
        ''' type initialisation would fail, and every Shared member of this class would then raise
        ''' TypeInitializationException.
        ''' </summary>
        Shared _height16Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 16)

        ''' <summary>
        ''' Enumerates the standard window definitions (e.g. Window Style 1, 2 etc) sash window defs
        ''' </summary>
        Public Shared Function GetSashWindowDefs() As List(Of WindowDef)
            ' Sash styles are added S01 through S15 in ascending order. GetWindowDefs appends this
            ' list after the standard styles and keeps this order.
            Dim l As New List(Of WindowDef)
            l.Add(InitStyleS01())
            l.Add(InitStyleS02())
            l.Add(InitStyleS03())

            l.Add(InitStyleS04())
            l.Add(InitStyleS05())
            l.Add(InitStyleS06())
            l.Add(InitStyleS07())
            l.Add(InitStyleS08())
            l.Add(InitStyleS09())
            l.Add(InitStyleS10())
            l.Add(InitStyleS11())
            l.Add(InitStyleS12())
            l.Add(InitStyleS13())
            l.Add(InitStyleS14())
            l.Add(InitStyleS15())

            Return l
        End Function

        ''' <summary>
        ''' Enumerates the standard window definitions (e.g. Window Style 1, 2 etc) standard windows only
        ''' </summary>
        Public Shared Function GetStandardWindowDefs() As List(Of WindowDef)
            ' The collection initialiser calls each factory once, in the order written. That order
            ' is mostly numeric but not strictly: 104 follows 114, 097 follows 131, and lettered
            ' variants such as 028b and 028c sit right after their base style. Anything that
            ' relies on list position sees this written order. A new standard style needs its
            ' factory listed here to appear in this list and in GetWindowDefs.
            Return New List(Of WindowDef) From {
            InitStyle001(), InitStyle002(), InitStyle003(),
            InitStyle004(), InitStyle005(), InitStyle006(), InitStyle007(), InitStyle008(), InitStyle009(), InitStyle010(), InitStyle011(), InitStyle012(), InitStyle013(), InitStyle014(), InitStyle015(), InitStyle016(), InitStyle017(), InitStyle018(), InitStyle019(), InitStyle020(), InitStyle021(), InitStyle022(), InitStyle023(), InitStyle024(), InitStyle025(),
            InitStyle026(), InitStyle027(), InitStyle028(), InitStyle028b(), InitStyle028c(), InitStyle029(), InitStyle029b(), InitStyle029c(), InitStyle030(), InitStyle031(), InitStyle032(), InitStyle033(), InitStyle034(), InitStyle035(), InitStyle036(), InitStyle037(), InitStyle038(), InitStyle038b(), InitStyle039(), InitStyle040(), InitStyle041(), InitStyle042(), InitStyle043(),
            InitStyle044(), InitStyle045(), InitStyle046(), InitStyle047(), InitStyle048(), InitStyle049(), InitStyle050(), InitStyle051(), InitStyle052(), InitStyle053(), InitStyle054(), InitStyle055(), InitStyle056(), InitStyle057(), InitStyle058(), InitStyle059(), InitStyle060(),
            InitStyle061(), InitStyle062(), InitStyle062b(), InitStyle063(), InitStyle064(), InitStyle065(), InitStyle066(), InitStyle067(), InitStyle068(), InitStyle069(), InitStyle070(), InitStyle070b(), InitStyle071(), InitStyle072(), InitStyle073(), InitStyle074(), InitStyle075(), InitStyle076(),
            InitStyle077(), InitStyle078(), InitStyle078b(), InitStyle079(), InitStyle079b(), InitStyle080(), InitStyle081(), InitStyle082(), InitStyle083(), InitStyle084(), InitStyle084b(), InitStyle085(), InitStyle086(), InitStyle087(), InitStyle087b(), InitStyle088(), InitStyle088b(), InitStyle089(), InitStyle091(), InitStyle108(), InitStyle109(), InitStyle111(), InitStyle112(), InitStyle113(), InitStyle114(), InitStyle104(), InitStyle115(),
            InitStyle116(), InitStyle116b(), InitStyle117(), InitStyle118(), InitStyle119(), InitStyle120(), InitStyle121(), InitStyle122(), InitStyle125(), InitStyle126(), InitStyle127(), InitStyle128(), InitStyle129(), InitStyle130(), InitStyle131(), InitStyle097(), InitStyle132(), InitStyle133(), InitStyle134(), InitStyle135(), InitStyle136(), InitStyle137(), InitStyle138(), InitStyle139(), InitStyle140(), InitStyle140b(), InitStyle141(), InitStyle142(), InitStyle142b(), InitStyle143(), InitStyle144(), InitStyle144b(), InitStyle145(), InitStyle146(), InitStyle147(), InitStyle148(), InitStyle150(), InitStyle152(), InitStyle153(), InitStyle154(), InitStyle155(), InitStyle157(), InitStyle158(), InitStyle159(), InitStyle160(), InitStyle162(), InitStyle166(), InitStyle166b(), InitStyle167(), InitStyle167b(), InitStyle900(), InitStyle900b()
        }
        End Function

        ''' <summary>
        ''' Gets the set of Uvalues permitted for Standard or Sash window styles
        ''' </summary>
        Public Shared Function GetUvaluesForWindow(windowStyle As WindowDef.WindowStyleEnum, excludeCustom As Boolean) As IEnumerable(Of GlazingTypeEnum)
            ' The result depends only on the style kind. Standard and Sash are the only handled
            ' values.
            Select Case windowStyle
                Case WindowDef.WindowStyleEnum.Standard
                    ' When Custom is kept, the shared array instance itself is returned rather
                    ' than a new sequence.
                    If excludeCustom = False Then
                        Return _standardWindowGlazing
                    Else
                        ' Except is deferred, so the filtering runs each time the result is
                        ' enumerated. It keeps source order and drops duplicates, which here
                        ' yields DoubleGlazed then TripleGlazed.
                        Return _standardWindowGlazing.Except(New List(Of GlazingTypeEnum) From {GlazingTypeEnum.Custom})
                    End If

                Case WindowDef.WindowStyleEnum.Sash

                    If excludeCustom = False Then
                        Return _sashWindowGlazing
                    Else
                        ' The same filtering on the sash array leaves only DoubleGlazed.
                        Return _sashWindowGlazing.Except(New List(Of GlazingTypeEnum) From {GlazingTypeEnum.Custom})
                    End If

                Case Else
                    ' Any other WindowStyleEnum value throws instead of returning an empty set.
                    ' The message is "No case for WindowStyleEnum " followed by the value's name.
                    Throw New NotImplementedException(String.Format("No case for {0} {1}", "WindowStyleEnum", windowStyle))
            End Select
        End Function

        ''' <summary>
        ''' Gets the groups of window definitions as a list of WindowDefGroup. These can be used to drive the UI
        ''' </summary>
        Public Shared Function GetWindowDefGroups(populateWindowDefs As Boolean) As List(Of WindowDefGroup)
            'this could come from a database

            Dim windowDefs As New List(Of WindowDef)
            ' When populateWindowDefs is False, every group receives the same empty list created
            ' above, so only the representative definitions get built. When it is True, every
            ' standard and sash definition is built once, and that single list is handed to all
            ' the groups.
            If populateWindowDefs Then
                windowDefs = GetWindowDefs()
            End If

            Dim wds As New List(Of WindowDefGroup)
            ' Each Add calls a factory again to get the group's representative. For the factories
            ' shown, that produces a new WindowDef, distinct from the matching entry in windowDefs
            ' even when the list is populated. Every group receives Nothing as its last argument.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.SinglePane, InitStyle001(), windowDefs,
                    Nothing))

            ' Style 19 is a single row of two panes side by side, while Style 2 below stacks two
            ' panes. That difference in columns and rows is what separates these two groups when
            ' sorted.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.TwoHorizontalPanes, InitStyle019(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.TwoVerticalPanes, InitStyle002(), windowDefs, Nothing))

            ' Style 20 represents this group. It is the only style shown that sets both a module
            ' width mode and a transom height mode.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes, InitStyle020(), windowDefs, Nothing))

            ' Style 13 is the plain three-row fixed style. Its group shares the restricted
            ' material list of Styles 13 to 18.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreeVerticalPanes, InitStyle013(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreeHorizontalPanes, InitStyle054(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.TwoByTwoPanes, InitStyle021(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreeByThreePanes, InitStyle139(), windowDefs, Nothing))

            ' Several groups use a lettered variant rather than the base style as representative,
            ' for example 028b instead of 028. The representative's counts also decide where the
            ' group falls in the sort below.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes, InitStyle028b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes, InitStyle029b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes, InitStyle038b(), windowDefs, Nothing))

            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FivePanesWithDoubleSidePanes, InitStyle053(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, InitStyle055(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.TwoHorizontalByThreeVerticalPanes, InitStyle143(), windowDefs, Nothing))

            ' The groups from here down are listed in rough order of pane count, but that order
            ' only matters for ties, because the sort below reorders them by the representative's
            ' counts.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourPanesWithThreeTopPanes, InitStyle070b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourPanesWithSingleLeftPaneAndTwoTopPanes, InitStyle078b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourPanesWithSingleRightPaneAndTwoTopPanes, InitStyle079b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourHorizontalPanes, InitStyle080(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes, InitStyle062b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, InitStyle081(), windowDefs, Nothing))

            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FivePanesWithSingleSidePanesAndTwoCentreTopPanes, InitStyle084b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndThreeCentreTopPanes, InitStyle900b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.EightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes, InitStyle167b(), windowDefs, Nothing))

            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.SixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes, InitStyle087b(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes, InitStyle088b(), windowDefs, Nothing))

            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FourHorizontalByThreeVerticalPanes, InitStyle104(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, InitStyle097(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.FiveHorizontalPanes, InitStyle150(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.SixHorizontalPanes, InitStyle157(), windowDefs, Nothing))

            'sash windows

            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.SingleSash, InitStyleS01(), windowDefs, Nothing))
            ' Sash groups are added after the standard ones. The sort below ignores insertion
            ' order except to break exact ties, so sash groups can end up among the standard
            ' groups.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.DoubleSash, InitStyleS13(), windowDefs, Nothing))
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.TripleSash, InitStyleS14(), windowDefs, Nothing))
            ' This group is built from the standard Style 116b, even though it sits with the sash
            ' groups.
            wds.Add(New WindowDefGroup(WindowDef.WindowGroupEnum.DoubleSingleDoubleSingleDoublePanes, InitStyle116b(), windowDefs, Nothing))

            ' Groups are sorted by the representative's ColumnCount, then RowCount, then
            ' NumberOfOpenerPanesForSortingFiltering. For example, a representative with 1 column
            ' and 3 rows comes before one with 2 columns and 1 row, because columns are compared
            ' first. OrderBy and ThenBy are stable, so groups equal on all three keys keep the
            ' order of the Add calls above.
            Dim l As IOrderedEnumerable(Of WindowDefGroup) = wds.OrderBy(Function(x) x.GroupWindowDef.ColumnCount).ThenBy(Function(x) x.GroupWindowDef.RowCount).ThenBy(Function(x) x.GroupWindowDef.NumberOfOpenerPanesForSortingFiltering)
            ' ToList runs the ordering once here, so callers get a list that is not sorted again
            ' on each enumeration.
            Return l.ToList

        End Function

        ''' <summary>
        ''' Enumerates the standard window definitions (e.g. Window Style 1, 2 etc) standard windows and sash windows
        ''' </summary>
        Public Shared Function GetWindowDefs() As List(Of WindowDef)
            Dim l As New List(Of WindowDef)

            ' Concat puts the standard definitions first and the sash definitions after them, and
            ' ToList copies the result into a new list. Each call runs every factory in both lists
            ' again.
            Return GetStandardWindowDefs.Concat(GetSashWindowDefs).ToList
        End Function

        ''' <summary>
        ''' Single fixed pane. The constructor arguments are the style name, window type, elevation
        ''' style, pane group, allowed materials and allowed glazing. No transom or module width
        ''' mode is set.
        ''' </summary>
        Private Shared Function InitStyle001() As WindowDef
            Dim wd As New WindowDef("Style 1", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Standard, WindowDef.WindowGroupEnum.SinglePane, _allWindowMaterials, _standardWindowGlazing) With {
                .Description = "Fixed light",
                .LibraryId = New Guid("1809d0f6-21bc-4833-87a9-9ed42fa33db5"),
                .Popularity = 60
            }
            ' Every factory in this file ends with this call, made after the With initialiser and
            ' after any calculation-mode setters, so it sees the finished set of inputs for the
            ' style.
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        Private Shared Function InitStyle002() As WindowDef
            ' The offset is built from WindowDef.TopOpenerDefaultHeight, 400 and 2000. Style 20
            ' builds the same parameter with 3000 as its last value.
            Dim mullionOffsetParameter As New MullionOffestParameter(WindowDef.TopOpenerDefaultHeight, 400, 2000)
            ' Unlike Style 1, this passes a seventh constructor argument of 1. Styles 19 and 20
            ' pass 2, and the other styles here omit it.
            Dim wd As New WindowDef("Style 2", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopVerticalMullions, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing, 1) With {
                .MullionOffset = mullionOffsetParameter,
                .Description = "Fixed light over fixed light",
                .LibraryId = New Guid("7dffd52b-c1a4-4c4c-b8cf-26ae0e0edbc0"),
                .Popularity = 60
            }
            ' HalfHeight is the transom mode for the two-row styles 2 and 6 to 12, and for Style
            ' 20. The three-row styles 13 to 18 use ThirdHeight instead.
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Styles 3, 4 and 5 differ only in elevation style, GUID and description. All three set
        ''' CanHaveDummyFixedPanels to False and Popularity to 100, the highest value used here,
        ''' which they share with Style 6.
        ''' </summary>
        Private Shared Function InitStyle003() As WindowDef
            Dim wd As New WindowDef("Style 3", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpen, WindowDef.WindowGroupEnum.SinglePane, _allWindowMaterials, _standardWindowGlazing) With {
                .LibraryId = New Guid("a59bf0fd-0692-4423-a3e3-0eefe486bc74"),
                .Description = "Top hung opener",
                .CanHaveDummyFixedPanels = False,
                .Popularity = 100
            }
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Left-hung single opener. It has the same settings as Style 3 apart from the elevation
        ''' style, GUID and description.
        ''' </summary>
        Private Shared Function InitStyle004() As WindowDef
            Dim wd As New WindowDef("Style 4", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementLeftOpen, WindowDef.WindowGroupEnum.SinglePane, _allWindowMaterials, _standardWindowGlazing) With {
                .LibraryId = New Guid("4b0f2c56-8639-42a0-b37c-e6b93749ed06"),
                .CanHaveDummyFixedPanels = False,
                .Description = "Left hand side opener",
                .Popularity = 100
            }
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Right-hung single opener, the mirror of Style 4, with the same flags and popularity.
        ''' </summary>
        Private Shared Function InitStyle005() As WindowDef
            Dim wd As New WindowDef("Style 5", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementRightOpen, WindowDef.WindowGroupEnum.SinglePane, _allWindowMaterials, _standardWindowGlazing) With {
                .LibraryId = New Guid("ff605671-da47-4ecd-ace4-ab0b8130a504"),
                .CanHaveDummyFixedPanels = False,
                .Description = "Right hand side opener",
                .Popularity = 100
            }
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        Private Shared Function InitStyle006() As WindowDef
            ' Style 6 is the only style here whose OpenerHeight comes from
            ' GetOpenerHeightParameter. Styles 7 to 12 fill OpenerHeight from
            ' GetTopHeightParameter instead.
            Dim openerHeightParameter As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()
            Dim wd As New WindowDef("Style 6", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpener, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = openerHeightParameter,
                .LibraryId = New Guid("7f37be30-4e90-4347-bf78-b3fa79930a30"),
                .Description = "Top hung opener over fixed",
                .Popularity = 100
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Same pane group and transom mode as Style 6, but with a bottom opener elevation style
        ''' and Popularity 60.
        ''' </summary>
        Private Shared Function InitStyle007() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As New WindowDef("Style 7", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementBottomOpener, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = topHeightParameter,
                .LibraryId = New Guid("2d9a621e-4ef6-459e-921a-c8b95e79abba"),
                .Description = "Top hung opener under fixed",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Left-hand variant of Style 7. Only the elevation style, GUID and description differ.
        ''' </summary>
        Private Shared Function InitStyle008() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As New WindowDef("Style 8", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementBottomOpenerLeft, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = topHeightParameter,
                .LibraryId = New Guid("6d5787c3-8ec0-43e0-921c-5345ae00cc2b"),
                .Description = "Left hand opener under fixed",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Right-hand variant of Style 7, the mirror of Style 8.
        ''' </summary>
        Private Shared Function InitStyle009() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As New WindowDef("Style 9", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementBottomOpenerRight, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = topHeightParameter,
                .LibraryId = New Guid("b9c0b483-e79e-4c92-b026-1f256ee7e192"),
                .Description = "Right hand opener under fixed",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Styles 10, 11 and 12 have an opener in both rows and set CanHaveDummyFixedPanels to
        ''' False, as Styles 3 to 5 do. Styles 7 to 9 do not set that property.
        ''' </summary>
        Private Shared Function InitStyle010() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As New WindowDef("Style 10", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpenerBottomOpener, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = topHeightParameter,
                .LibraryId = New Guid("8818e881-1d24-4d11-9fd3-d53839c046b3"),
                .CanHaveDummyFixedPanels = False,
                .Description = "Top hung over top hung opener",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Top opener over a left-hung opener. Its settings match Style 10 apart from the elevation
        ''' style.
        ''' </summary>
        Private Shared Function InitStyle011() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As New WindowDef("Style 11", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpenerLeftOpener, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = topHeightParameter,
                .LibraryId = New Guid("be08b3f1-9c77-4f40-bd5e-01d109dad70d"),
                .CanHaveDummyFixedPanels = False,
                .Description = "Top hung opener over left hand side opener",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Top opener over a right-hung opener, the mirror of Style 11.
        ''' </summary>
        Private Shared Function InitStyle012() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As New WindowDef("Style 12", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpenerRightOpener, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .OpenerHeight = topHeightParameter,
                .LibraryId = New Guid("b9bfb4f2-64f4-4ea5-a8d9-c9a7a7a6c252"),
                .CanHaveDummyFixedPanels = False,
                .Description = "Top hung opener over right hand side opener",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Three-row styles 13 to 18 each get their own TopHeight and MiddleHeight parameter
        ''' objects from the WindowDef helpers. They take the restricted material list and
        ''' ThirdHeight transom mode, and differ only in which of the rows open.
        ''' </summary>
        Private Shared Function InitStyle013() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim middleHeightParameter As MiddleHeightParameter = WindowDef.GetMiddleHeightParameter()
            Dim wd As New WindowDef("Style 13", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3Panel, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .TopHeight = topHeightParameter,
                .MiddleHeight = middleHeightParameter,
                .LibraryId = New Guid("9361bc56-0f1f-49b0-b9cd-dfb42378956d"),
                .Description = "Three fixed light sections"
            }
            ' ThirdHeight is applied before CalculateCalculatedParameters, matching the order the
            ' two-row styles use for HalfHeight.
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.Popularity = 60
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Middle row is a top-hung opener with fixed lights above and below. It has the same
        ''' height parameters and mode as Style 13.
        ''' </summary>
        Private Shared Function InitStyle014() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim middleHeightParameter As MiddleHeightParameter = WindowDef.GetMiddleHeightParameter()
            Dim wd As New WindowDef("Style 14", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerTopHung, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .TopHeight = topHeightParameter,
                .MiddleHeight = middleHeightParameter,
                .Description = "Top hung opener fixed lights top and bottom",
                .LibraryId = New Guid("76ab847b-f09f-4c71-84f2-db30128e1c4a")
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Middle row is a left-hung opener. It uses the same structure as Style 14.
        ''' </summary>
        Private Shared Function InitStyle015() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim middleHeightParameter As MiddleHeightParameter = WindowDef.GetMiddleHeightParameter()
            Dim wd As New WindowDef("Style 15", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerLeftHung, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .TopHeight = topHeightParameter,
                .MiddleHeight = middleHeightParameter,
                .LibraryId = New Guid("2981ef2d-1fde-4705-b70e-744dc54baf76"),
                .Description = "Left hand side hung fixed lights top and bottom"
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.Popularity = 60
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Middle row is a right-hung opener. This is the only three-row style that sets Popularity
        ''' inside the initialiser rather than as a later statement.
        ''' </summary>
        Private Shared Function InitStyle016() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim middleHeightParameter As MiddleHeightParameter = WindowDef.GetMiddleHeightParameter()
            Dim wd As New WindowDef("Style 16", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerRightHung, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .TopHeight = topHeightParameter,
                .MiddleHeight = middleHeightParameter,
                .LibraryId = New Guid("beac5a22-5d2f-434c-9bdf-9cd4e8ee64dc"),
                .Description = "Right hand side hung fixed lights top and bottom",
                .Popularity = 60
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Only the top row opens here, top hung, above two fixed rows.
        ''' </summary>
        Private Shared Function InitStyle017() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim middleHeightParameter As MiddleHeightParameter = WindowDef.GetMiddleHeightParameter()
            Dim wd As New WindowDef("Style 17", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHung, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .TopHeight = topHeightParameter,
                .MiddleHeight = middleHeightParameter,
                .LibraryId = New Guid("7eb93c1b-9b52-4304-9fc2-831757b0db9a"),
                .Description = "Top hung over two fixed lights"
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.Popularity = 60
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Top and middle rows are both top-hung openers, with a fixed bottom row.
        ''' </summary>
        Private Shared Function InitStyle018() As WindowDef
            Dim topHeightParameter As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim middleHeightParameter As MiddleHeightParameter = WindowDef.GetMiddleHeightParameter()
            Dim wd As New WindowDef("Style 18", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3PanelTopAndMiddleOpenerTopHung, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .TopHeight = topHeightParameter,
                .MiddleHeight = middleHeightParameter,
                .LibraryId = New Guid("6541dc18-c7b8-4251-8e23-d7eb8cda27ab"),
                .Description = "Top hung openers top and centre fixed light bottom"
            }
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.Popularity = 60
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        ''' <summary>
        ''' Two fixed panes side by side. The seventh constructor argument is 2, and HalfWidth
        ''' module mode is set where the stacked styles set a transom mode instead.
        ''' </summary>
        Private Shared Function InitStyle019() As WindowDef
            Dim wd As New WindowDef("Style 19", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Standard, WindowDef.WindowGroupEnum.TwoHorizontalPanes, _allWindowMaterials, _standardWindowGlazing, 2) With {
                .LibraryId = New Guid("6edf3249-5489-4b19-92e1-c6bc02522562")
            }
            ' HalfWidth is set before Description, Popularity and the final calculation. Style 20
            ' sets the same mode for its columns.
            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            wd.Description = "Double fixed light"
            wd.Popularity = 60
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

        Private Shared Function InitStyle020() As WindowDef
            ' Same construction as in Style 2, except that 3000 replaces 2000 as the last value.
            Dim mullionOffsetParameter As New MullionOffestParameter(WindowDef.TopOpenerDefaultHeight, 400, 3000)
            ' Three panes with two on top, using the restricted material list and passing 2 as the
            ' seventh constructor argument, as Style 19 does.
            Dim wd As New WindowDef("Style 20", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopVerticalMullions, WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing, 2) With {
                .MullionOffset = mullionOffsetParameter,
                .LibraryId = New Guid("b73557b1-9980-4f88-8d68-1dc9df464891")
            }
            ' Both modes are set here, HalfWidth for the columns and HalfHeight for the transom,
            ' and both before CalculateCalculatedParameters, as every other factory orders its
            ' setters.
            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()
            Return wd
        End Function

    End Class

End Namespace
