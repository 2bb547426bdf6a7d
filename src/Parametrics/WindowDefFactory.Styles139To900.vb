' Builds catalogue definitions for window styles 139 to 900 as WindowDef objects, with one private
' shared function per style in the WindowDefFactory partial class. Every function takes the same
' path. The WindowDef constructor receives the style name, window type, elevation style, pane
' group, a shared materials list and the shared glazing list. An object initializer then attaches
' the size parameters the elevation exposes, and module width and transom height modes are set
' where used. CalculateCalculatedParameters runs last before the object is returned, and every
' style carries a fixed LibraryId Guid, so a style gets the same id on every build.
Imports System
Imports System.Diagnostics.Contracts
Imports GARTERO.Shared.Interfaces

Namespace Parametrics
Partial Public Class WindowDefFactory


#Region " Custom elevation windows "

    ''' <summary>
    ''' Nine panes in three columns by three rows. All four outer dimensions are exposed (left and
    ''' right widths, top and bottom heights), and the space between them is split by thirds in both
    ''' directions. Like most styles in this region, it is offered with the materials list that
    ''' leaves out aluminium clad; only 142, 142b, 144, 144b, 145 and 162 use the full list.
    ''' </summary>
    Private Shared Function InitStyle139() As WindowDef
        ' The constructor arguments run in a fixed order: name, window type, elevation, pane
        ' group, materials, glazing. The With block assigns its properties after the constructor
        ' has finished, so initializer values replace anything the constructor set for those
        ' properties.
        Dim styleNumber As New WindowDef("Style 139", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementNinePanes, WindowDef.WindowGroupEnum.ThreeByThreePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .BottomHeight = WindowDef.GetBottomHeightParameter(), _
                .LibraryId = New Guid("332a782c-7d4d-4db2-9ba2-6ae4785f9d01")
            }
        ' Both calculation modes are set before CalculateCalculatedParameters. In every function
        ' here that call is the final step before Return, so it runs on the completed parameter
        ' and mode setup.
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Three panes, with a horizontal bar separating a top opener from a right-hand side opener.
    ''' Instead of left, right, top and bottom sizes, it exposes an opener width and an opener
    ''' height. Passing Nothing to GetOpenerWidthParameter is the usual call in this region; 167b is
    ''' the only function that passes a label string instead.
    ''' </summary>
    Private Shared Function InitStyle140() As WindowDef
        Dim styleNumber As New WindowDef("Style 140", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementRightOpenerWithHorizontralBarTopOpenerLeft, WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter()
            }
        ' BarThickness is assigned in every style here whose elevation name mentions a bar: 140,
        ' 140b, 141, 142, 142b, 144, 144b and 155. All of them pass the same three arguments, 50,
        ' 1 and 100.
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        ' Whether LibraryId is set here after the With block or inside the initializer, as in 139,
        ' it is assigned after the constructor has run.
        styleNumber.LibraryId = New Guid("05a0f766-7941-49b9-b7ef-c9fd9a108ed5")
        ' Halves in both directions. The same pair is used by 140b, 147, 153 and 160.
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Mirror of Style 140. Only the name, the elevation (opener sides swapped), the group
    ''' (ThreePanesWithTwoRightPanes) and the LibraryId differ. Bar thickness, opener parameters and
    ''' both modes are identical, so the two can be kept in step when either changes.
    ''' </summary>
    Private Shared Function InitStyle140b() As WindowDef
        Dim styleNumber As New WindowDef("Style 140b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementLeftOpenerWithHorizontralBarTopOpenerRight, WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter()
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        styleNumber.LibraryId = New Guid("00993f40-a8a4-4081-adb7-a2a9dfb143c4")
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Four panes with top and side openers divided by horizontal bars, exposing opener width and
    ''' height. It pairs ThirdWidth across with HalfHeight down, a combination shared only with 148
    ''' and 152 in this region.
    ''' </summary>
    Private Shared Function InitStyle141() As WindowDef
        Dim styleNumber As New WindowDef("Style 141", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersWithHorizontalBars, WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter()
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        styleNumber.LibraryId = New Guid("e855690a-23fb-4744-9314-134827dd3c9c")
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Two side-by-side panes with horizontal bars, the fixed pane on the left and the opener on
    ''' the right. Only the opener width is exposed, the full materials list is allowed, and no
    ''' transom height mode is set before the calculation runs.
    ''' </summary>
    Private Shared Function InitStyle142() As WindowDef
        ' A Description is set only by 142, 142b, 144, 144b, 155 and 162 in this region.
        Dim styleNumber As New WindowDef("Style 142", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsLeftFixedAndRightOpener, WindowDef.WindowGroupEnum.TwoHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With
            {
               .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
               .Description = "Fixed next to side hung horizontal bars"
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        styleNumber.LibraryId = New Guid("de73f1bd-02a4-44b4-ac83-d51a0f68a68b")
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Mirror of Style 142, with the fixed pane on the right and the opener on the left. Apart from
    ''' the elevation, description and LibraryId, the setup is the same: opener width only, the full
    ''' materials list, a bar thickness of 50, 1, 100 and HalfWidth with no transom mode.
    ''' </summary>
    Private Shared Function InitStyle142b() As WindowDef
        Dim styleNumber As New WindowDef("Style 142b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsRightFixedAndLeftOpener, WindowDef.WindowGroupEnum.TwoHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With
            {
               .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
               .Description = "Side hung next to fixed horizontal bars"
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        styleNumber.LibraryId = New Guid("a056285f-aca2-47d8-aad6-2d0db61c19b8")
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Two columns by three rows. Only the left width is exposed across, while both top and bottom
    ''' heights are exposed down. This matches the modes chosen: HalfWidth for the columns and
    ''' ThirdHeight for the rows.
    ''' </summary>
    Private Shared Function InitStyle143() As WindowDef
        Dim styleNumber As New WindowDef("Style 143", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTwoHorizontalByThreeVerticalPanes, WindowDef.WindowGroupEnum.TwoHorizontalByThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .BottomHeight = WindowDef.GetBottomHeightParameter(), _
                .LibraryId = New Guid("0ff6bac1-5522-4f6c-8b7e-f1c7ffb05e19")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Single pane with a right-hand opener and a horizontal bar. 144 and 144b are the only styles
    ''' here that set neither a module width mode nor a transom height mode, so the calculation uses
    ''' no size parameters beyond bar thickness.
    ''' </summary>
    Private Shared Function InitStyle144() As WindowDef
        Dim styleNumber As New WindowDef("Style 144", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementRightOpenHorizontalBar, WindowDef.WindowGroupEnum.SinglePane, _allWindowMaterials, _standardWindowGlazing) With _
            {
                .Description = "Right hand side opener with horizontal bar"
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        ' CanHaveDummyFixedPanels is False for 144, 144b, 147, 148, 162, 166 and 166b. 144 and
        ' 144b assign it after the initializer, and the others assign it inside it.
        styleNumber.CanHaveDummyFixedPanels = False
        styleNumber.LibraryId = New Guid("0da85c6d-5f3f-4bf4-b373-d8339f16a63c")
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Left-hand mirror of Style 144. It has the same bar thickness, the same disabled dummy fixed
    ''' panels and no calculation modes; only the elevation, description and LibraryId differ.
    ''' </summary>
    Private Shared Function InitStyle144b() As WindowDef
        Dim styleNumber As New WindowDef("Style 144b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementLeftOpenHorizontalBar, WindowDef.WindowGroupEnum.SinglePane, _allWindowMaterials, _standardWindowGlazing) With
            {
               .Description = "Left hand side opener with horizontal bar"
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        styleNumber.CanHaveDummyFixedPanels = False
        styleNumber.LibraryId = New Guid("6d5de9d9-c76d-45ac-8e57-baec57c3863f")
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Four panes side by side with centre openers. Left and right widths are exposed, and
    ''' QuarterWidth divides the frame across. Only a module width mode is set, with no transom
    ''' mode, because the group has a single row.
    ''' </summary>
    Private Shared Function InitStyle145() As WindowDef
        Dim styleNumber As New WindowDef("Style 145", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesCentreOpeners, WindowDef.WindowGroupEnum.FourHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .LibraryId = New Guid("d50a33c7-7b80-4530-b3ba-ff949ebb9049")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Eight panes, four across by two high. Left width, right width and top height are exposed,
    ''' with widths split by quarters and heights by halves. 158 and 159 use the same group,
    ''' parameters and modes, differing only in elevation and LibraryId.
    ''' </summary>
    Private Shared Function InitStyle146() As WindowDef
        Dim styleNumber As New WindowDef("Style 146", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesLeftOpenersTopHungCentreRightOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .LibraryId = New Guid("4022c7b3-3328-48a1-b6f1-8016b9dff5b3")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Two-by-two panes with top hung openers. Like 153 and 160, it exposes opener width and height
    ''' and halves in both directions. Unlike them, it sets CanHaveDummyFixedPanels to False inside
    ''' the initializer.
    ''' </summary>
    Private Shared Function InitStyle147() As WindowDef
        Dim styleNumber As New WindowDef("Style 147", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementQuadOpenersTopHung, WindowDef.WindowGroupEnum.TwoByTwoPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter(), _
                .CanHaveDummyFixedPanels = False, _
                .LibraryId = New Guid("720c4999-e13c-48b7-a272-6af98267a288")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Six panes, three across by two high. Here TopHeight comes from GetSideTopHeightParameter and
    ''' MiddleHeight from GetCentreTopHeightParameter, not from GetTopHeightParameter and
    ''' GetMiddleHeightParameter. 152 uses the same pair of calls, the same modes and the same
    ''' group; only 148 disables dummy fixed panels.
    ''' </summary>
    Private Shared Function InitStyle148() As WindowDef
        Dim styleNumber As New WindowDef("Style 148", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesTopHungOpeners, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetSideTopHeightParameter(), _
                .MiddleHeight = WindowDef.GetCentreTopHeightParameter(), _
                .CanHaveDummyFixedPanels = False, _
                .LibraryId = New Guid("1457fe7c-dd57-4b3f-813c-8fb2c020cc6f")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Five equal panes using the Standard elevation rather than a custom one. It passes an extra
    ''' seventh constructor argument, 5, which equals the pane count in FiveHorizontalPanes and the
    ''' divisor in FifthWidth. Only this style and 157 pass that argument, and neither exposes any
    ''' size parameter.
    ''' </summary>
    Private Shared Function InitStyle150() As WindowDef
        Dim styleNumber As New WindowDef("Style 150", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Standard, WindowDef.WindowGroupEnum.FiveHorizontalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing, 5) With
            {
                .LibraryId = New Guid("518c73e5-97b9-4389-ae07-73bcf6293deb")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Six panes, three across by two high, with centre top hung openers. The parameter calls and
    ''' the ThirdWidth and HalfHeight modes are the same as in 148. Dummy fixed panels are left at
    ''' whatever the constructor sets.
    ''' </summary>
    Private Shared Function InitStyle152() As WindowDef
        Dim styleNumber As New WindowDef("Style 152", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesCentreOpenersTopHung, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetSideTopHeightParameter(), _
                .MiddleHeight = WindowDef.GetCentreTopHeightParameter(), _
                .LibraryId = New Guid("089a1d3c-7919-4927-9cd8-7116d027b070")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Two-by-two panes with left top hung openers. Opener width and height are exposed and halved
    ''' in both directions, matching 160 apart from the elevation and LibraryId.
    ''' </summary>
    Private Shared Function InitStyle153() As WindowDef
        Dim styleNumber As New WindowDef("Style 153", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementQuadLeftTopHungOpeners, WindowDef.WindowGroupEnum.TwoByTwoPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter(), _
                .LibraryId = New Guid("1b29a10a-b373-42a7-b195-69d42012511c")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Nine panes with the top centre pane top hung. Its parameters and ThirdWidth and ThirdHeight
    ''' modes are identical to Style 139; only the elevation and LibraryId differ.
    ''' </summary>
    Private Shared Function InitStyle154() As WindowDef
        Dim styleNumber As New WindowDef("Style 154", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementNinePanesTopCentreTopHung, WindowDef.WindowGroupEnum.ThreeByThreePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .BottomHeight = WindowDef.GetBottomHeightParameter(), _
                .LibraryId = New Guid("e699e1ad-0b0e-43e9-a303-c6441f07583f")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Three vertically stacked panes: a top hung opener with a vertical bar over two fixed lights.
    ''' Top and middle heights are exposed and ThirdHeight divides the frame. It is the only style
    ''' here that sets a transom mode without a module width mode.
    ''' </summary>
    Private Shared Function InitStyle155() As WindowDef
        Dim styleNumber As New WindowDef("Style 155", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHungWithVerticalBar, WindowDef.WindowGroupEnum.ThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .MiddleHeight = WindowDef.GetMiddleHeightParameter(), _
                .Description = "Top hung with vertical bar over two fixed lights"
            }
        styleNumber.BarThickness = New BarThicknessParameter(50, 1, 100)
        styleNumber.LibraryId = New Guid("1601f34b-7045-40eb-84c8-bbb1ee60f790")
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Six equal panes using the Standard elevation. The extra constructor argument 6 equals the
    ''' pane count in SixHorizontalPanes and the divisor in SixthWidth, following the same pattern
    ''' as Style 150 with five.
    ''' </summary>
    Private Shared Function InitStyle157() As WindowDef
        Dim styleNumber As New WindowDef("Style 157", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.Standard, WindowDef.WindowGroupEnum.SixHorizontalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing, 6) With _
            {
                .LibraryId = New Guid("9ba975e8-fbd1-4c8c-8bc1-b4645376cae2")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.SixthWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Eight-pane layout with the left centre-top pane as a top hung opener. It has the same group,
    ''' parameters and quarter and half modes as 146 and 159.
    ''' </summary>
    Private Shared Function InitStyle158() As WindowDef
        Dim styleNumber As New WindowDef("Style 158", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopLeftOpenerTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .LibraryId = New Guid("8a14ea9a-8eda-444a-b349-4b0668db8ebb")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Eight-pane layout with both centre-top panes as top hung openers. Only the elevation and
    ''' LibraryId differ from 146 and 158.
    ''' </summary>
    Private Shared Function InitStyle159() As WindowDef
        Dim styleNumber As New WindowDef("Style 159", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .LibraryId = New Guid("1bfeb638-e53a-4a74-b781-040d7f8a3a5a")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Two-by-two panes with right top hung openers. It is the counterpart of 153, with identical
    ''' parameters and modes.
    ''' </summary>
    Private Shared Function InitStyle160() As WindowDef
        Dim styleNumber As New WindowDef("Style 160", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementQuadRightTopHungOpeners, WindowDef.WindowGroupEnum.TwoByTwoPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter(), _
                .LibraryId = New Guid("48428722-bf5a-4e0d-9b48-e026d7f0ce70")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' French casement with two side-by-side openers. It is the only style here that builds its
    ''' OpenerWidthParameter directly, passing WindowDef.SideOpenerDefaultWidth with 400 and 700,
    ''' instead of calling GetOpenerWidthParameter. It is also the only one that sets Popularity,
    ''' which it sets to 100.
    ''' </summary>
    Private Shared Function InitStyle162() As WindowDef
        Dim styleNumber As New WindowDef("Style 162", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners, WindowDef.WindowGroupEnum.TwoHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With _
            {
                .OpenerWidth = New OpenerWidthParameter(WindowDef.SideOpenerDefaultWidth, 400, 700), _
                .LibraryId = New Guid("928fff36-67f8-4524-828d-5cfa9ec64006"), _
                .CanHaveDummyFixedPanels = False, _
                .Description = "French casement with floating mullion", _
                .Popularity = 100
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Three side-by-side openers with left and right widths exposed and a ThirdWidth split. 166b
    ''' is identical except for the elevation, which changes the hanging of the right-hand pane, and
    ''' the LibraryId.
    ''' </summary>
    Private Shared Function InitStyle166() As WindowDef
        '166
        Dim styleNumber As New WindowDef("Style 166", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftLeftRightHung, WindowDef.WindowGroupEnum.ThreeHorizontalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .CanHaveDummyFixedPanels = False, _
                .LibraryId = New Guid("d501ddf0-3142-4222-80e8-773dc24bd231")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Counterpart of Style 166. Only the elevation enum and LibraryId differ, and dummy fixed
    ''' panels are likewise disabled.
    ''' </summary>
    Private Shared Function InitStyle166b() As WindowDef
        Dim styleNumber As New WindowDef("Style 166b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftRightRightHung, WindowDef.WindowGroupEnum.ThreeHorizontalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .LeftWidth = WindowDef.GetLeftWidthParameter(), _
                .RightWidth = WindowDef.GetRightWidthParameter(), _
                .CanHaveDummyFixedPanels = False, _
                .LibraryId = New Guid("d2ea26bf-fef6-45f8-93a4-59e21d9cff3f")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Eight panes: single side openers flanking three double-height centre columns, each with a
    ''' top opener. Opener width and height are exposed, and the frame is split by FifthWidth across
    ''' and HalfHeight down.
    ''' </summary>
    Private Shared Function InitStyle167() As WindowDef
        Dim styleNumber As New WindowDef("Style 167", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSideOpenersWithThreeHorizontalDoublePanesWithTopOpeners, WindowDef.WindowGroupEnum.EightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter(), _
                .LibraryId = New Guid("4a38e394-e2cc-4e3d-97b3-8690f60cea32")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Same pane group and modes as 167, but a different elevation. It exposes TopHeight instead of
    ''' OpenerHeight, and it is the only call in this region that passes a label, "Top Panes Width",
    ''' to GetOpenerWidthParameter.
    ''' </summary>
    Private Shared Function InitStyle167b() As WindowDef
        Dim styleNumber As New WindowDef("Style 167b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes, WindowDef.WindowGroupEnum.EightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter("Top Panes Width"), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .LibraryId = New Guid("157e1b25-e08c-41ba-9596-498aec4f691a")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Six panes: single side openers with three centre panes, each with a top opener. Opener width
    ''' and height are exposed, with FifthWidth across and HalfHeight down, matching 167's modes.
    ''' </summary>
    Private Shared Function InitStyle900() As WindowDef
        Dim styleNumber As New WindowDef("Style 900", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTripleTopAndSideOpeners, WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndThreeCentreTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .OpenerHeight = WindowDef.GetOpenerHeightParameter(), _
                .LibraryId = New Guid("6cbbe311-3a54-4fb7-b7e0-a2b786c57964")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

    ''' <summary>
    ''' Pairs with 900 in the way 167b pairs with 167. It shares the pane group and modes but
    ''' exposes TopHeight instead of OpenerHeight. Unlike 167b, it keeps Nothing as the
    ''' GetOpenerWidthParameter argument.
    ''' </summary>
    Private Shared Function InitStyle900b() As WindowDef
        '900b
        Dim styleNumber As New WindowDef("Style 900b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndThreeCentreTopPanes, WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndThreeCentreTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With _
            {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing), _
                .TopHeight = WindowDef.GetTopHeightParameter(), _
                .LibraryId = New Guid("7fbb77ab-7eb1-4766-a350-9aef2912dd48")
            }
        styleNumber.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        styleNumber.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        styleNumber.CalculateCalculatedParameters()
        Return styleNumber
    End Function

#End Region

End Class
End Namespace
