Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.Styles021To046.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfStyles021To046 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
        {ParametricWindowElevationStyleEnum.TwoByTwo, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpenerTop, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpenerTop, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpener, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpener, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementHorizontalTopOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.ThreePanesWithOneRightSidePane, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopLeftOpenerFixedLower, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.ThreePanesWithOneLeftSidePane, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopRightOpenerFixedLower, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenerTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenerTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpener, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpener, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomLeftOpenerLeftHung, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreePanesWithTwoBottomPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomOpenersLeftAndRightHung, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenersTopAndLeftHung, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpenersTopHung, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpeners, {1, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungOneFixedLower, {0, 0, 2, 0, 0}}
    }

    ''' <summary>
    ''' Sized from the parameters rather than in halves: OpenerHeight is the top row even where the
    ''' opener is a bottom pane, style 38b sizes its bottom row from BottomHeight, and OpenerWidth is
    ''' the column of the opener the name gives first (in style 36 the full height side hung one).
    ''' </summary>
    <Fact>
    Public Sub Styles021To046_ParametersPlaceTransomAndMullion()
        ' The helper builds a 1000 by 1000 window, so each parameter in units maps directly to a
        ' fraction: 300 becomes 0.3 and 600 becomes 0.6. It returns one line per panel: type and
        ' hinge, centre X and Y, then width and height.
        Dim layout = Function(name As String)
                         Dim wd = GetCatalogueWindow(name)
                         wd.Width.Value = 1000
                         wd.Height.Value = 1000
                         ' With both modes set to FromParameter, OpenerWidth and OpenerHeight (or
                         ' BottomHeight) place the mullion and transom. Without them the layout
                         ' would not follow the values set here.
                         wd.ModuleWidthCalculationMode = ModuleWidthCalculationModeEnum.FromParameter
                         wd.TransomHeightCalculationMode = TransomHeightCalculationModeEnum.FromParameter
                         wd.OpenerWidth.Value = 300
                         ' Some styles have no OpenerHeight, Style 38b among them. For those, the
                         ' bottom row is sized through BottomHeight instead.
                         If wd.OpenerHeight Is Nothing Then wd.BottomHeight.Value = 600 Else wd.OpenerHeight.Value = 600
                         ' Invariant formatting with at most three decimals yields "0.5" rather
                         ' than "0.500" and keeps a dot separator under any culture, so the
                         ' expected strings compare exactly. Y runs upward from the bottom edge.
                         Return PanelFactory.GetWindowPanels(wd.GetWindowData()).Select(Function(p) FormattableString.Invariant($"{p.PanelType}{p.OpenerHingeOrientation} {p.XPos:0.###} {p.YPos:0.###} {p.XSize:0.###} {p.YSize:0.###}")).ToArray()
                     End Function
        ' In Style 38 the full-width top row spans 0.4 to 1.0 (OpenerHeight 0.6). Below it, the
        ' left-hinged opener is 0.3 wide (OpenerWidth) and the fixed pane takes the remaining 0.7.
        Assert.Equal({"Fixed 0.5 0.7 1 0.6", "OpenerLeft 0.15 0.2 0.3 0.4", "Fixed 0.65 0.2 0.7 0.4"}, layout("Style 38"))
        ' In Style 38b, BottomHeight 0.6 makes the bottom row span 0 to 0.6 and leaves 0.4 for the
        ' top row, with the same 0.3 and 0.7 column split.
        Assert.Equal({"Fixed 0.5 0.8 1 0.4", "Fixed 0.15 0.3 0.3 0.6", "Fixed 0.65 0.3 0.7 0.6"}, layout("Style 38b"))
        ' In Style 36 the left opener runs the full height at 0.3 wide. The right column splits
        ' into a top-hung opener spanning 0.4 to 1.0 (OpenerHeight) and a fixed pane below it.
        Assert.Equal({"OpenerLeft 0.15 0.5 0.3 1", "OpenerUp 0.65 0.7 0.7 0.6", "Fixed 0.65 0.2 0.7 0.4"}, layout("Style 36"))
    End Sub

End Class
