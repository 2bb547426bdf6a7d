' Builds a fixed set of casement window styles, one private shared function per style, each
' returning a fully initialised WindowDef. Every function follows the same sequence. It gets its
' dimension parameter objects from WindowDef's shared Get factories, then constructs the WindowDef
' with a display name, the Standard window type, an elevation style, a pane group and the class's
' shared materials and glazing fields. An object initializer attaches those parameters and a fixed
' LibraryId, then the function sets a module width mode and, where a height parameter exists, a
' transom height mode. CalculateCalculatedParameters is always the last step before the definition
' is returned.
Namespace Parametrics
    Partial Public Class WindowDefFactory

        ''' <summary>
        ''' Style 73 attaches left width, right width and a single top height, and uses the
        ''' four-pane group whose top row holds three panes. The other functions in this file repeat
        ''' this construction, changing only the enums, the attached parameters, the calculation
        ''' modes and the Guid.
        ''' </summary>
        Private Shared Function InitStyle073() As WindowDef
            ' Each width and height parameter comes from WindowDef's shared factories rather than
            ' a constructor, so any default or limit it carries is whatever those factories supply
            ' to every style that calls them.
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            ' The constructor runs before the With block, so the parameters and LibraryId are
            ' assigned to an already-built definition. The Guid is a literal, so every call gives
            ' this style the same LibraryId. Every Guid in this file is different, and a new style
            ' should get its own rather than reuse one.
            Dim wd As WindowDef = New WindowDef("Style 73", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesCentrePaneTopHungOneLowerPane, WindowDef.WindowGroupEnum.FourPanesWithThreeTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("afbcfa85-a6b6-4985-9f8b-2f2a55fc0db9")
            }

            ' Across this file the width mode pairs with the across-count in the group name:
            ' ThirdWidth with three columns, QuarterWidth with four, FifthWidth with five and
            ' HalfWidth with two. A new style should follow the same pairing.
            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            ' The transom mode pairs the same way with rows. HalfHeight is used where the group
            ' has two rows and ThirdHeight where it has three. Styles that attach no height
            ' parameter (80, 82 and 83) set no transom mode at all.
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            ' This call comes after every parameter and both modes are assigned, so the derived
            ' values are computed from the style's complete setup. Moving it above either Set call
            ' would run the calculation before that mode is applied.
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 74 differs from Style 73 only in its elevation style, its group (single side panes
        ''' with two centre panels) and its Guid. The attached parameters and both calculation modes
        ''' are the same.
        ''' </summary>
        Private Shared Function InitStyle074() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 74", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSideOpenersTwoVerticalCentrePanels, WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("04571cba-5564-4485-8f2c-6c8d0a71934a")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 75 is the first of the three-across-by-two-up styles, and these attach two height
        ''' parameters. A side top height is assigned to TopHeight and a centre top height to
        ''' MiddleHeight. The 76, 77 and 91 styles use the same pair.
        ''' </summary>
        Private Shared Function InitStyle075() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim sideHeight As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter()
            Dim centreHeight As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 75", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesBottomSideOpenersAndTopSideOpenersTopHung, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = sideHeight,
                .MiddleHeight = centreHeight,
                .LibraryId = New Guid("9680fabe-8eaf-4d20-ab91-b8d00555c633")
            }

            ' Unlike its neighbours, this style sets the transom mode before the width mode. Both
            ' are still set before CalculateCalculatedParameters, which is the ordering every
            ' function here keeps.
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)

            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 76 shares Style 75's parameters, group and modes, and only its elevation style and
        ''' Guid change. The width mode is set first here, as in most of the file.
        ''' </summary>
        Private Shared Function InitStyle076() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim sideHeight As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter()
            Dim centreHeight As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 76", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesFiveTopHungOpeners, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = sideHeight,
                .MiddleHeight = centreHeight,
                .LibraryId = New Guid("c633a3ec-2c42-4d94-a141-ce8cbd8a6b49")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 77 is built the same way as Styles 75 and 76, on the three-by-two group with side
        ''' and centre top heights. Its elevation style names three upper top-hung openers and two
        ''' side openers.
        ''' </summary>
        Private Shared Function InitStyle077() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim sideHeight As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter()
            Dim centreHeight As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 77", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = sideHeight,
                .MiddleHeight = centreHeight,
                .LibraryId = New Guid("64cf5ae8-48d0-456f-a897-a724efcc4e46")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 78 uses the group with a single left pane and two top panes. The group holds four
        ''' panes, but it takes ThirdWidth, matching the three columns across that its name
        ''' describes: the left pane beside the two top panes.
        ''' </summary>
        Private Shared Function InitStyle078() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 78", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementLeftSideOpenerWithTwoHorizontalUpperOpeners, WindowDef.WindowGroupEnum.FourPanesWithSingleLeftPaneAndTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("be08afb4-4676-4fce-bff8-33f1b67a0ccf")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 78b keeps Style 78's group, parameters and modes but uses the elevation style
        ''' whose name repeats the group name. The other b variants in this file follow the same
        ''' naming pattern against their group.
        ''' </summary>
        Private Shared Function InitStyle078b() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 78b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleLeftPaneAndTwoTopPanes, WindowDef.WindowGroupEnum.FourPanesWithSingleLeftPaneAndTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("e6420ea9-0d1b-4968-bb6d-6f3e3c9568a9")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 79 mirrors Style 78 using the group with the single pane on the right. Its
        ''' parameters, ThirdWidth and HalfHeight are unchanged.
        ''' </summary>
        Private Shared Function InitStyle079() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 79", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementRightSideOpenerWithTwoHorizontalUpperOpeners, WindowDef.WindowGroupEnum.FourPanesWithSingleRightPaneAndTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("611fdb07-3cea-4dd8-87c2-0928da5fb1d3")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 79b is to Style 79 what Style 78b is to Style 78: the same group and settings,
        ''' with the elevation style named after the group, plus its own Guid.
        ''' </summary>
        Private Shared Function InitStyle079b() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 79b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleRightPaneAndTwoTopPanes, WindowDef.WindowGroupEnum.FourPanesWithSingleRightPaneAndTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("c2550c47-ceb6-42c7-a623-52441a3ceadc")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 80 has no height parameter, so TopHeight is left as the constructor set it and no
        ''' transom mode is chosen. Only the two widths and QuarterWidth feed the calculation.
        ''' </summary>
        Private Shared Function InitStyle080() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim wd As WindowDef = New WindowDef("Style 80", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourHorizontalPanes, WindowDef.WindowGroupEnum.FourHorizontalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .LibraryId = New Guid("2a80121b-a354-44c2-9cbf-15b050defb07")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 81 is the eight-pane form of the four-across layout. It attaches the same two
        ''' widths as Style 80 plus a top height, and with that height it also sets HalfHeight for
        ''' its two rows.
        ''' </summary>
        Private Shared Function InitStyle081() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 81", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanes, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("45064c73-de07-4b37-9460-39cc40cb0021")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 82 is one of only two styles here that receive _allWindowMaterials instead of
        ''' _windowMaterialsExcludingAluminiumClad, so it is offered a different material set from
        ''' the rest. Like Style 80, it has no height parameter and sets no transom mode.
        ''' </summary>
        Private Shared Function InitStyle082() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()


            Dim wd As WindowDef = New WindowDef("Style 82", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .LibraryId = New Guid("8bee04b8-59b7-4d23-823b-28d1c00158e1")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 83 matches Style 82 in its parameters, materials and width mode, and only the
        ''' elevation style and Guid differ. It is the other style passed _allWindowMaterials.
        ''' </summary>
        Private Shared Function InitStyle083() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim wd As WindowDef = New WindowDef("Style 83", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpeners, WindowDef.WindowGroupEnum.FourHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .LibraryId = New Guid("e8f16a79-0dcd-402c-b470-a83ae9e0d053")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 84 attaches an opener width and an opener height instead of left, right and top
        ''' dimensions. GetOpenerWidthParameter receives Nothing here, whereas Style 84b passes a
        ''' label string. How Nothing is handled is decided inside that factory.
        ''' </summary>
        Private Shared Function InitStyle084() As WindowDef
            Dim width As OpenerWidthParameter = WindowDef.GetOpenerWidthParameter(Nothing)
            Dim height As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 84", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementDoubleTopAndSideOpeners, WindowDef.WindowGroupEnum.FivePanesWithSingleSidePanesAndTwoCentreTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .OpenerWidth = width,
                .OpenerHeight = height,
                .LibraryId = New Guid("aacc0ca6-b8f5-49e6-90bc-6ff951076e97")
            }

            ' Both calculation modes are set even though no LeftWidth, RightWidth or TopHeight is
            ' attached. QuarterWidth matches the four columns across in the group name: a side
            ' pane, two centre top panes and a side pane.
            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 84b uses the same group and modes as Style 84 but attaches a top height and an
        ''' opener width labelled Top Panes Width. It attaches no opener height.
        ''' </summary>
        Private Shared Function InitStyle084b() As WindowDef
            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim width As OpenerWidthParameter = WindowDef.GetOpenerWidthParameter("Top Panes Width")

            Dim wd As WindowDef = New WindowDef("Style 84b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFivePanesWithSingleSidePanesAndTwoCentreTopPanes, WindowDef.WindowGroupEnum.FivePanesWithSingleSidePanesAndTwoCentreTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .OpenerWidth = width,
                .TopHeight = height,
                .LibraryId = New Guid("9387b941-7b30-4037-8846-18cb400731ef")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 85 has five panes but uses ThirdWidth. Its group name describes double side panes
        ''' around a large centre pane, which gives three columns across.
        ''' </summary>
        Private Shared Function InitStyle085() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            ' This is the one style here that builds its height parameter with its constructor
            ' instead of a WindowDef.Get factory.
            Dim topHeight As SideTopHeightParameter = New SideTopHeightParameter(WindowDef.TopOpenerDefaultHeight, WindowDef.WindowPanelMinHeight, WindowDef.WindowPanelMaxHeight)

            ' TopHeight is assigned a SideTopHeightParameter here, the same type Styles 75 to 77
            ' assign to it. Unlike those styles, this one attaches no MiddleHeight.
            Dim wd As WindowDef = New WindowDef("Style 85", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneUpperSideOpeners, WindowDef.WindowGroupEnum.FivePanesWithDoubleSidePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = topHeight,
                .LibraryId = New Guid("f710184d-7cd7-4013-a7b3-9f00c5506fd2")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 86 shares Style 81's group, parameters and modes, so only the elevation style and
        ''' Guid distinguish it. Its elevation style names corner openers in both rows, with the top
        ''' ones hung at the top.
        ''' </summary>
        Private Shared Function InitStyle086() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 86", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersTopCornerOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("2e131c18-6c7f-4498-b6ed-c75934181b83")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 87's group has double side panes and two horizontal centre panes, four columns
        ''' across, and it takes QuarterWidth with HalfHeight. It otherwise follows the Style 81
        ''' construction.
        ''' </summary>
        Private Shared Function InitStyle087() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As WindowDef = New WindowDef("Style 87", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesCornerOpenersWithTwoVerticalCentrePanes, WindowDef.WindowGroupEnum.SixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("5363b255-a53e-4815-b5f4-2fd9bc4580c1")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 87b is Style 87's group and settings with the elevation style named after the
        ''' group. As with every b variant, it carries a separate Guid.
        ''' </summary>
        Private Shared Function InitStyle087b() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As WindowDef = New WindowDef("Style 87b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes, WindowDef.WindowGroupEnum.SixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("0adccecd-cc1b-41f2-83a9-4532a79996b0")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 88's group places single side panes around a two-by-two centre block. That makes
        ''' four columns across and two rows, which matches QuarterWidth and HalfHeight.
        ''' </summary>
        Private Shared Function InitStyle088() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As WindowDef = New WindowDef("Style 88", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSideOpenersWithQuadCentrePanesTopOpenersTopHung, WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("f601298e-7d8c-418d-a931-a863712ffda3")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 88b is Style 88's group, parameters and modes with the elevation style that
        ''' repeats the group name.
        ''' </summary>
        Private Shared Function InitStyle088b() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim wd As WindowDef = New WindowDef("Style 88b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndTwoByTwoCentrePanes, WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("62685209-e419-441b-9889-7cbc4db47a31")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 89 is a third elevation style on the same group, parameters and modes as Styles 81
        ''' and 86. Here the top openers sit in the centre rather than at the corners.
        ''' </summary>
        Private Shared Function InitStyle089() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 89", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .LibraryId = New Guid("a22a42b6-62d1-448a-9a79-36913ba0faab")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function

        ''' <summary>
        ''' Style 91 returns to the three-by-two group with side and centre top heights, as in
        ''' Styles 75 to 77. Its elevation style names lower side openers only.
        ''' </summary>
        Private Shared Function InitStyle091() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim sideHeight As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter()
            Dim centreHeight As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 91", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpeners, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = sideHeight,
                .MiddleHeight = centreHeight,
                .LibraryId = New Guid("760a4798-7d7e-41a2-94da-c75c343d44de")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 97 is the only style here that attaches a CentreWidth parameter and the only one
        ''' using FifthWidth. Left, right and centre widths accompany its five-across, two-up group.
        ''' </summary>
        Private Shared Function InitStyle097() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim centreWidth As CentreWidthParameter = WindowDef.GetCentreWidthParameter()

            ' CentreWidth is set alongside LeftWidth and RightWidth. Removing it would leave this
            ' style with the same parameter set as the four-across styles while its width mode
            ' still divides by five.
            Dim wd As WindowDef = New WindowDef("Style 97", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFiveHorizontalByTwoVerticalPanes, WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height,
                .CentreWidth = centreWidth,
                .LibraryId = New Guid("9ff03e0f-5b34-4120-a25f-b164ab1bd881")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 104 is the one four-across style with three rows. It adds a bottom height
        ''' parameter alongside the top height and switches the transom mode to ThirdHeight.
        ''' </summary>
        Private Shared Function InitStyle104() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()
            Dim rightWidth As RightWidthParameter = WindowDef.GetRightWidthParameter()

            Dim height1 As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim height2 As BottomHeightParameter = WindowDef.GetBottomHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 104", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourHorizontalByThreeVerticalPanes, WindowDef.WindowGroupEnum.FourHorizontalByThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .RightWidth = rightWidth,
                .TopHeight = height1,
                .BottomHeight = height2,
                .LibraryId = New Guid("182b12db-edfc-4ccb-970e-9835f31921d9")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
            ' ThirdHeight goes with the three rows in the group name. The top and bottom heights
            ' are both attached before this mode is set and before the calculation runs.
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 108 attaches only a left width, with no right width, and uses HalfWidth for its
        ''' two-across group. Its top and bottom heights pair with ThirdHeight for three rows.
        ''' </summary>
        Private Shared Function InitStyle108() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()

            Dim height1 As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim height2 As BottomHeightParameter = WindowDef.GetBottomHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 108", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung, WindowDef.WindowGroupEnum.TwoHorizontalByThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .TopHeight = height1,
                .BottomHeight = height2,
                .LibraryId = New Guid("bece5524-2347-4707-a782-c50587f284aa")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
        ''' <summary>
        ''' Style 109 matches Style 108 in every setting except the elevation style and the Guid.
        ''' Its elevation style's name puts the top-hung opener on the right instead of the left.
        ''' </summary>
        Private Shared Function InitStyle109() As WindowDef
            Dim leftWidth As LeftWidthParameter = WindowDef.GetLeftWidthParameter()

            Dim height1 As TopHeightParameter = WindowDef.GetTopHeightParameter()
            Dim height2 As BottomHeightParameter = WindowDef.GetBottomHeightParameter()

            Dim wd As WindowDef = New WindowDef("Style 109", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung, WindowDef.WindowGroupEnum.TwoHorizontalByThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
                .LeftWidth = leftWidth,
                .TopHeight = height1,
                .BottomHeight = height2,
                .LibraryId = New Guid("572ec8a2-28e2-49f2-903f-4e13e6c67bd3")
            }

            wd.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            wd.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
            wd.CalculateCalculatedParameters()

            Return wd
        End Function
    End Class
End Namespace
