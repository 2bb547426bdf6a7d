Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.Styles111To138.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfStyles111To138 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
        {ParametricWindowElevationStyleEnum.CasementFourHorizontalOpenersTopHung, {0, 0, 4, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHungOneFixedLower, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHungOneFixedLower, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTwelvePanesTwoTopCentreOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener, {1, 1, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithTopOpenersToSideAndCentre, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementDoubleSingleDoubleSingleDoublePanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopLeftOpenerLeftHungOneFixedLower, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopRightOpenerRightHungOneFixedLower, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpenerLeft, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpenerRight, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesTopOpeners, {0, 0, 4, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadBottomOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesTopCornerOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopRightOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTenPanesCentreLeftAndRightTopOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTenPanesRightAndCentreTopOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTenPanesLeftAndCentreTopOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTenPanesLeftRightAndCentreTopOpeners, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTenPanesThreeCentreTopOpeners, {0, 0, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSidePanesWithQuadCentrePanesTopOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpenersWithTwoVerticalCentrePanes, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpernersTopHungBottomCentreRightHung, {0, 1, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesTopRightOpenerTopHungCentreTopLeftOpenerTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesTopLeftOpenerTopHungCentreTopRightOpenerTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightAndLeftOpenersWithHorizontalBars, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSideOpenersWithHorizontalBarsAndTwoVerticalCentrePanels, {1, 1, 0, 0, 0}}
    }

    ''' <summary>
    ''' The bar styles: one horizontal bar of the window's BarThickness across each opener, inside
    ''' its height, and no bar elsewhere.
    ''' </summary>
    <Theory>
    <InlineData("Style 137")>
    <InlineData("Style 138")>
    Public Sub BarStyles_PutOneHorizontalBarAcrossEachOpener(name As String)
        ' The window data is kept because the bar thickness is compared against it after the
        ' panels are built.
        Dim data = GetCatalogueWindow(name).GetWindowData()
        Dim panels = PanelFactory.GetWindowPanels(data)
        Dim openers = panels.Where(Function(p) p.PanelType = PanelTypeEnum.Opener).ToList()
        ' Vertical bars are collected as well, so any VBar would be counted and would then fail
        ' the HBar check below.
        Dim bars = panels.Where(Function(p) p.PanelType = PanelTypeEnum.HBar OrElse p.PanelType = PanelTypeEnum.VBar).ToList()
        ' The counts must match, which allows one bar per opener and no bar over any fixed pane.
        Assert.Equal(openers.Count, bars.Count)
        For Each o In openers
            ' A bar's XPos is compared with the opener's left edge (centre minus half the width),
            ' not its centre. Single asserts that exactly one bar starts there.
            Dim bar = bars.Single(Function(b) Math.Abs(b.XPos - (o.XPos - o.XSize / 2)) < 0.000001)
            Assert.Equal(PanelTypeEnum.HBar, bar.PanelType)
            Assert.Equal(o.XSize, bar.XSize, 6)
            ' The bar's Y must lie at least 0.01 inside the opener's top and bottom edges, so a
            ' bar on the frame line does not pass.
            Assert.InRange(bar.YPos, o.YPos - o.YSize / 2 + 0.01, o.YPos + o.YSize / 2 - 0.01)
            ' The thickness must be positive and equal to the window's BarThickness, so a zero
            ' default cannot pass by matching zero.
            Assert.True(data.BarThickness > 0 AndAlso bar.BarThickness = data.BarThickness)
        Next
    End Sub

End Class
