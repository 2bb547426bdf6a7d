Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.Styles047To072.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfStyles047To072 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
        {ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungTwoFixedLower, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadTopOpenersTopHungBottomOpeners, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePane, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerLeftHung, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerRightHung, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesOpenersTopHung, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersTopHung, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleSidePanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners, {1, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpenersCentreTopOpener, {1, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpenersCentreTopOpener, {1, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung, {0, 0, 4, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesSideOpenersOneLowerPane, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourPanesWithThreeTopPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesTopHungOneLowerPane, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener, {0, 0, 1, 0, 0}}
    }

    ''' <summary>
    ''' Six pane styles: TopHeight (side top height) splits the side columns, MiddleHeight (centre
    ''' top height) the centre column.
    ''' </summary>
    <Fact>
    Public Sub SixPanes_CentreColumnSplitsAtTheCentreTopHeight()
        ' The window is found by its style enum, not its name, and First takes the first
        ' definition with that style.
        Dim wd = WindowDefFactory.GetWindowDefs().First(Function(w) w.ParametricWindowElevationStyle = ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpenersCentreTopOpener)
        ' Without FromParameter, TopHeight and MiddleHeight would not set the transom positions
        ' checked below.
        wd.TransomHeightCalculationMode = TransomHeightCalculationModeEnum.FromParameter
        ' With a height of 1500, the side top height (500) and the centre top height (900) lead to
        ' different transom lines, so mixing the two parameters up would show in the result.
        wd.Height.Value = 1500
        wd.TopHeight.Value = 500
        wd.MiddleHeight.Value = 900
        Dim panels = PanelFactory.GetWindowPanels(wd.GetWindowData())
        ' Single also asserts that this style has exactly one top-hung opener and exactly one
        ' left-hung opener.
        Dim centreTop = panels.Single(Function(p) p.OpenerHingeOrientation.Equals(OpenerHingeOrientationEnum.Up))
        Dim lowerLeft = panels.Single(Function(p) p.OpenerHingeOrientation.Equals(OpenerHingeOrientationEnum.Left))
        ' The expected values trace as follows. The centre top pane is 900/1500 = 0.6 high and
        ' centred at 1 − 0.3 = 0.7, so it spans 0.4 to 1.0. The lower left pane is (1500 −
        ' 500)/1500 ≈ 0.666667 high and centred at about 0.333333. Rounding to six places makes
        ' the thirds comparable.
        Assert.Equal({0.6, 0.7, 0.666667, 0.333333}, {centreTop.YSize, centreTop.YPos, lowerLeft.YSize, lowerLeft.YPos}.Select(Function(x) Math.Round(x, 6)))
    End Sub

End Class
