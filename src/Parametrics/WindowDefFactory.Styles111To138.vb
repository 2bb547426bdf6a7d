' Builds the parametric casement window definitions for styles numbered between 111 and 138, plus
' a 116b variant, with one shared initialiser function per style. Each function takes dimension
' parameter objects from WindowDef's shared getters and passes the style name, window type,
' elevation style, window group and the class's shared material and glazing collections to the
' WindowDef constructor. It then assigns the dimension parameters and a fixed LibraryId, and sets
' the module width and/or transom height calculation modes. Every initialiser ends with
' CalculateCalculatedParameters and returns the configured instance. Because many styles differ
' only in elevation style and Guid, changes to one usually need to be repeated on its siblings.
Namespace Parametrics
Partial Public Class WindowDefFactory

#Region "Shared fields"

#End Region ' Shared fields

#Region "Initialisers"


    ''' <summary>
    ''' Builds the four-pane style with top-hung openers from left and right width parameters.
    ''' Unlike most styles here, it accepts the full _allWindowMaterials set instead of the set that
    ''' excludes aluminium clad.
    ''' </summary>
    Private Shared Function InitStyle111() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        ' Sets CanHaveDummyFixedPanels to False; Style 137 is the only other initialiser in this
        ' file that does so, and the remaining styles leave the value the constructor gives.
        Dim wDef As New WindowDef("Style 111", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFourHorizontalOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .LibraryId = New Guid("56005eb5-70ce-49c6-900d-10b9f4538674"),
            .CanHaveDummyFixedPanels = False
        }
        ' QuarterWidth is the only mode set here; without a SetTransomHeightCalculationMode call,
        ' the definition keeps whatever transom mode it was constructed with.
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        ' Called last, once every property and mode on wDef is in place; each initialiser in this
        ' file keeps this order before returning.
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Builds the three-pane style with a top-left top-hung opener over one fixed lower pane. It is
    ''' sized by opener width and height rather than by edge widths, and it sets both a width mode
    ''' and a height mode.
    ''' </summary>
    Private Shared Function InitStyle112() As WindowDef
        Dim ow = WindowDef.GetOpenerWidthParameter(Nothing)
        Dim oh = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 112", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHungOneFixedLower, WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
            .OpenerHeight = oh,
            .LibraryId = New Guid("40c6939e-8ffd-4755-8da8-dfb4493d1d6c")
        }
        ' HalfWidth and HalfHeight are independent settings, and both are applied before the final
        ' calculation so that it runs with the two modes already in place.
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Same construction as Style 112, with the top-right opener elevation and its own LibraryId;
    ''' keep the two in step when changing either one.
    ''' </summary>
    Private Shared Function InitStyle113() As WindowDef
        Dim ow = WindowDef.GetOpenerWidthParameter(Nothing)
        Dim oh = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 113", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHungOneFixedLower, WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
            .OpenerHeight = oh,
            .LibraryId = New Guid("fd7f860d-64af-41f9-a8be-6bc559821143")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Builds the twelve-pane grid with two top centre openers. It is the only initialiser here
    ''' that assigns BottomHeight in addition to left width, right width and top height.
    ''' </summary>
    Private Shared Function InitStyle114() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim bh = WindowDef.GetBottomHeightParameter
        ' The FourHorizontalByThreeVerticalPanes group is used with QuarterWidth and ThirdHeight
        ' below, giving one mode per axis.
        Dim wDef As New WindowDef("Style 114", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTwelvePanesTwoTopCentreOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalByThreeVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .BottomHeight = bh,
            .LibraryId = New Guid("e4538199-b1f9-4df4-bbbb-6ec23f4ca40e")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        ' ThirdHeight appears nowhere else in this file; every other style that sets a transom
        ' mode uses HalfHeight.
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.ThirdHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds the five-column style with double openers at the sides and a centre top opener,
    ''' adding a CentreWidth parameter to the left and right widths and the top height.
    ''' </summary>
    Private Shared Function InitStyle115() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 115", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener, WindowDef.WindowGroupEnum.DoubleSingleDoubleSingleDoublePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("88fb8b66-4557-4208-a6db-540164cf0b7a")
        }
        ' FifthWidth is set for styles 115, 116, 116b and 127 to 131, and each of those also
        ' assigns CentreWidth; no other style here assigns CentreWidth.
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Identical to Style 115 in parameters, group, materials and modes; only the elevation style,
    ''' which places top openers at the sides and centre, and the LibraryId differ.
    ''' </summary>
    Private Shared Function InitStyle116() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 116", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithTopOpenersToSideAndCentre, WindowDef.WindowGroupEnum.DoubleSingleDoubleSingleDoublePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("89318d3e-1477-4f86-b581-5c2b3feb2f32")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' The 116b variant shares Style 116's group, parameters and modes. Its name string carries the
    ''' b suffix, and its Guid differs from 116's, so the two remain separate definitions.
    ''' </summary>
    Private Shared Function InitStyle116b() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        ' Here the elevation enum is the one named after the DoubleSingleDoubleSingleDoublePanes
        ' layout, while 115 and 116 pair that same group with opener-specific elevations.
        Dim wDef As New WindowDef("Style 116b", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementDoubleSingleDoubleSingleDoublePanes, WindowDef.WindowGroupEnum.DoubleSingleDoubleSingleDoublePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("c4ac2ac3-30f8-4acc-9a3c-163446ae0f7a")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Left-hung counterpart of Style 112, using the same group, materials, opener parameters and
    ''' modes; it differs only in elevation style and LibraryId.
    ''' </summary>
    Private Shared Function InitStyle117() As WindowDef
        Dim oh = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 117", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopLeftOpenerLeftHungOneFixedLower, WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
            .OpenerHeight = oh,
            .LibraryId = New Guid("dddb7aba-e7c3-4afa-a8c9-e7404569a44f")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Right-hung counterpart of Style 113, built the same way as Style 117.
    ''' </summary>
    Private Shared Function InitStyle118() As WindowDef
        Dim oh = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 118", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopRightOpenerRightHungOneFixedLower, WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
            .OpenerHeight = oh,
            .LibraryId = New Guid("4007c820-9d36-4b48-a6af-c3b3718cdfa0")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds the two-pane style with a left top opener over a fixed pane. Only OpenerHeight is
    ''' supplied, held in a local named th, and a Description string is attached.
    ''' </summary>
    Private Shared Function InitStyle119() As WindowDef
        Dim th = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 119", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpenerLeft, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
            .OpenerHeight = th,
            .Description = "Left hand side opener over fixed",
            .LibraryId = New Guid("a5e8e4a5-62f4-41a5-a8a4-644f58a01654")
        }
        ' Only a transom mode is set; with no SetModuleWidthCalculationMode call, width derivation
        ' uses whatever mode the new definition already has.
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Mirror of Style 119 for the right-hand side; it differs only in elevation style, Description
    ''' text and LibraryId.
    ''' </summary>
    Private Shared Function InitStyle120() As WindowDef
        Dim th = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 120", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTopOpenerRight, WindowDef.WindowGroupEnum.TwoVerticalPanes, _allWindowMaterials, _standardWindowGlazing) With {
            .OpenerHeight = th,
            .Description = "Right hand side opener over fixed",
            .LibraryId = New Guid("667551cd-07c5-446b-85d3-25786da369cc")
        }
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds the eight-pane, four-by-two style with top openers from left width, right width and
    ''' top height, using QuarterWidth with HalfHeight. Styles 125, 126, 135 and 136 repeat this
    ''' exact setup.
    ''' </summary>
    Private Shared Function InitStyle121() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 121", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesTopOpeners, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("d9ed2822-33a5-4a9e-b363-58ad12850113")
                           }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Builds the two-by-two style with bottom openers. Like Style 112, it is sized by opener width
    ''' and height rather than by edge widths, and it uses HalfWidth and HalfHeight.
    ''' </summary>
    Private Shared Function InitStyle122() As WindowDef
        Dim oh = WindowDef.GetOpenerHeightParameter
        Dim wDef As New WindowDef("Style 122", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementQuadBottomOpeners, WindowDef.WindowGroupEnum.TwoByTwoPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
            .OpenerHeight = oh,
            .LibraryId = New Guid("77399381-c106-4bb2-a3ef-6a2fd355d26f")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Same group, parameters and modes as Style 121; its elevation places top-hung openers in the
    ''' top corners.
    ''' </summary>
    Private Shared Function InitStyle125() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 125", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesTopCornerOpenersTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("18eb90d5-60af-4f7b-8be9-bee7d5daf72d")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Same setup as Style 121 with an elevation that puts a top-hung opener at the centre top
    ''' right; only the enum and Guid change.
    ''' </summary>
    Private Shared Function InitStyle126() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 126", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopRightOpenerTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("bc4958d9-df1f-4466-93bb-fa8378fb74ed")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds the ten-pane, five-by-two style with centre-left and centre-right top openers. Styles
    ''' 127 to 131 share this exact setup and differ only in elevation style and LibraryId.
    ''' </summary>
    Private Shared Function InitStyle127() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 127", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTenPanesCentreLeftAndRightTopOpeners, WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("93ae4aaf-6c6e-41ac-a214-4a02c6ea15d3")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Ten-pane sibling of Style 127 whose elevation places top openers at the right and centre.
    ''' </summary>
    Private Shared Function InitStyle128() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 128", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTenPanesRightAndCentreTopOpeners, WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("447e98a7-782d-44fe-a319-9a65d8199449")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Ten-pane sibling of Style 127 whose elevation places top openers at the left and centre.
    ''' </summary>
    Private Shared Function InitStyle129() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 129", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTenPanesLeftAndCentreTopOpeners, WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("e69f8dcf-b294-4723-b049-8bc9ef14f98a")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Ten-pane sibling of Style 127 whose elevation places top openers at the left, right and
    ''' centre.
    ''' </summary>
    Private Shared Function InitStyle130() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 130", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTenPanesLeftRightAndCentreTopOpeners, WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("1778fa1b-ea14-4fa4-984e-2b2c92ca89a8")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Ten-pane sibling of Style 127 whose elevation places three top openers in the centre.
    ''' </summary>
    Private Shared Function InitStyle131() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim cw = WindowDef.GetCentreWidthParameter
        Dim wDef As New WindowDef("Style 131", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementTenPanesThreeCentreTopOpeners, WindowDef.WindowGroupEnum.FiveHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .CentreWidth = cw,
            .LibraryId = New Guid("779a3e33-b3d0-455b-a7e7-819550f868e9")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.FifthWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Builds six panes, with single side panes around a two-by-two centre. It reuses Style 121's
    ''' parameter and mode combination but with the
    ''' SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes group.
    ''' </summary>
    Private Shared Function InitStyle132() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 132", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSidePanesWithQuadCentrePanesTopOpenersTopHung, WindowDef.WindowGroupEnum.SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("522c26c0-eed4-42a0-87f4-7c16cd10d7b7")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds six panes with top corner openers and two vertical centre panes. The parameters and
    ''' modes match Style 132, but the group and elevation enums differ.
    ''' </summary>
    Private Shared Function InitStyle133() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 133", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpenersWithTwoVerticalCentrePanes, WindowDef.WindowGroupEnum.SixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("1cb283d1-84b6-4b18-92c2-74476f2cb3bf")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds the six-pane, three-by-two style. It is the only initialiser here that draws its
    ''' heights from GetSideTopHeightParameter and GetCentreTopHeightParameter, and it assigns them
    ''' to TopHeight and MiddleHeight.
    ''' </summary>
    Private Shared Function InitStyle134() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        ' The local named th holds the side top height rather than the GetTopHeightParameter
        ' result that other styles store under the same name.
        Dim th = WindowDef.GetSideTopHeightParameter
        Dim mh = WindowDef.GetCentreTopHeightParameter
        Dim wDef As New WindowDef("Style 134", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpernersTopHungBottomCentreRightHung, WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .MiddleHeight = mh,
            .LibraryId = New Guid("ddd3d5af-cb14-4671-9dfc-fec39aa07072")
        }
        ' ThirdWidth is set here and in Style 138, and in no other initialiser in this file.
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Same setup as Style 121; its elevation combines a top-right top-hung opener with a centre
    ''' top-left top-hung opener.
    ''' </summary>
    Private Shared Function InitStyle135() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 135", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesTopRightOpenerTopHungCentreTopLeftOpenerTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("229997fc-e493-4f4c-a0ae-062fc97b4e54")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

    ''' <summary>
    ''' Mirror of Style 135, swapping which side the corner and centre top-hung openers sit on; the
    ''' parameters and modes are unchanged.
    ''' </summary>
    Private Shared Function InitStyle136() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 136", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementEightPanesTopLeftOpenerTopHungCentreTopRightOpenerTopHung, WindowDef.WindowGroupEnum.FourHorizontalByTwoVerticalPanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th,
            .LibraryId = New Guid("ec75f7f8-f1ac-4154-9db2-e5662de6e704")
        }
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.QuarterWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds two side-hung openers with horizontal bars from one opener width parameter. The bar
    ''' thickness, the dummy-panel flag and LibraryId are assigned as separate statements after
    ''' construction, which still precedes the final calculation.
    ''' </summary>
    Private Shared Function InitStyle137() As WindowDef
        Dim ow = WindowDef.GetOpenerWidthParameter(Nothing)
        Dim wDef As New WindowDef("Style 137", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementRightAndLeftOpenersWithHorizontalBars, WindowDef.WindowGroupEnum.TwoHorizontalPanes, _allWindowMaterials, _standardWindowGlazing) With {
            .OpenerWidth = ow,
            .Description = "Double side hung opener horizontal bars"
        }
        ' A new BarThicknessParameter is created inside each call, so Styles 137 and 138 get
        ' separate instances even though their constructor arguments are equal.
        Dim bt As New BarThicknessParameter(50, 1, 100)
        wDef.BarThickness = bt
        ' Turns off dummy fixed panels, which Style 111 is the only other initialiser here to do.
        wDef.CanHaveDummyFixedPanels = False
        wDef.LibraryId = New Guid("34618bdc-03d0-4a5f-b653-d23344afd365")
        ' Only a module width mode is set; this style has no transom height mode call.
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function


    ''' <summary>
    ''' Builds four panes with opening side panes, horizontal bars and two vertical centre panels.
    ''' It combines edge widths and top height with a bar thickness parameter.
    ''' </summary>
    Private Shared Function InitStyle138() As WindowDef
        Dim lw = WindowDef.GetLeftWidthParameter
        Dim rw = WindowDef.GetRightWidthParameter
        Dim th = WindowDef.GetTopHeightParameter
        Dim wDef As New WindowDef("Style 138", WindowTypeEnum.Standard, ParametricWindowElevationStyleEnum.CasementSideOpenersWithHorizontalBarsAndTwoVerticalCentrePanels, WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes, _windowMaterialsExcludingAluminiumClad, _standardWindowGlazing) With {
            .LeftWidth = lw,
            .RightWidth = rw,
            .TopHeight = th
        }
        ' Built with the same three arguments as Style 137's bar thickness, but as its own object.
        Dim bt As New BarThicknessParameter(50, 1, 100)
        wDef.BarThickness = bt
        wDef.LibraryId = New Guid("986f269f-4c9b-48f4-b55b-b4b6846820f9")
        ' ThirdWidth is paired here with the FourPanesWithSingleSidePanes group, together with a
        ' HalfHeight transom mode.
        wDef.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        wDef.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
        wDef.CalculateCalculatedParameters()
        Return wDef
    End Function

#End Region  ' Initialisers

End Class
End Namespace
