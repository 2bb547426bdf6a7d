Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.Styles073To109.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfStyles073To109 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
        {ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesCentrePaneTopHungOneLowerPane, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSideOpenersTwoVerticalCentrePanels, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesBottomSideOpenersAndTopSideOpenersTopHung, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesFiveTopHungOpeners, {0, 0, 5, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners, {1, 1, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftSideOpenerWithTwoHorizontalUpperOpeners, {1, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleLeftPaneAndTwoTopPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightSideOpenerWithTwoHorizontalUpperOpeners, {0, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleRightPaneAndTwoTopPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourHorizontalPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementDoubleTopAndSideOpeners, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFivePanesWithSingleSidePanesAndTwoCentreTopPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneUpperSideOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersTopCornerOpenersTopHung, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesCornerOpenersWithTwoVerticalCentrePanes, {2, 2, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSideOpenersWithQuadCentrePanesTopOpenersTopHung, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndTwoByTwoCentrePanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung, {1, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFiveHorizontalByTwoVerticalPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourHorizontalByThreeVerticalPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung, {0, 0, 1, 0, 0}}
    }

    ''' <summary>
    ''' In the three-by-two styles (Styles 75, 76, 77, 91) TopHeight sets the side columns' transom
    ''' and MiddleHeight the centre column's.
    ''' </summary>
    <Fact>
    Public Sub SixPanes_SideAndCentreTransomsFollowTheirOwnHeights()
        ' Single also asserts that exactly one definition is named Style 75.
        Dim wd = WindowDefFactory.GetWindowDefs().Single(Function(w) w.Name = "Style 75")
        wd.TransomHeightCalculationMode = TransomHeightCalculationModeEnum.FromParameter
        ' TopHeight and MiddleHeight differ, so the side and centre transoms can be told apart.
        ' The check below does not depend on the window's own height.
        wd.TopHeight.Value = 500
        wd.MiddleHeight.Value = 700
        Dim panels = PanelFactory.GetWindowPanels(wd.GetWindowData())
        ' The top row holds the panels whose top edge (centre plus half the height) lies at 1
        ' within 1e-6. Ordering by X makes the expected values read left column, centre, right
        ' column.
        Dim topRow = panels.Where(Function(p) Math.Abs(p.YPos + p.YSize / 2 - 1) < 0.000001).OrderBy(Function(p) p.XPos)
        ' Sizes are fractions of the height, so multiplying by Height and rounding gives whole
        ' units. The side columns must come out at 500 (TopHeight) and the centre at 700
        ' (MiddleHeight).
        Assert.Equal({500.0, 700.0, 500.0}, topRow.Select(Function(p) Math.Round(p.YSize * wd.Height.Value)))
    End Sub

End Class
