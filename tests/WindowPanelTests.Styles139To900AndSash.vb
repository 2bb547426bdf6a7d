Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.Styles139To900.vb and WindowDefFactory.SashStyles.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfStyles139To900AndSash As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
        {ParametricWindowElevationStyleEnum.CasementNinePanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementNinePanesTopCentreTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTwoHorizontalByThreeVerticalPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesLeftOpenersTopHungCentreRightOpenersTopHung, {0, 0, 4, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopLeftOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadOpenersTopHung, {0, 0, 4, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadLeftTopHungOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementQuadRightTopHungOpeners, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesTopHungOpeners, {0, 0, 6, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesCentreOpenersTopHung, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesCentreOpeners, {1, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftLeftRightHung, {2, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftRightRightHung, {1, 2, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpenerWithHorizontralBarTopOpenerLeft, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpenerWithHorizontralBarTopOpenerRight, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersWithHorizontalBars, {1, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsLeftFixedAndRightOpener, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsRightFixedAndLeftOpener, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpenHorizontalBar, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpenHorizontalBar, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHungWithVerticalBar, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSideOpenersWithThreeHorizontalDoublePanesWithTopOpeners, {1, 1, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementEightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTripleTopAndSideOpeners, {1, 1, 3, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndThreeCentreTopPanes, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.Sash, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashHalfCentreBar, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashCentreBar, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashAsymmetric, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashThreeLight, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashMarginal3Light, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashMarginalBorder, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashFullGeorgian, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashHalfGeorgian, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashGeorgianVariant, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashTwoFifthsTHSSplit, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashOneThirdRDSplit, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashOneThirdSplitNoBars, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashTwoPaneCoupled, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.SashThreePaneCoupled, {0, 0, 0, 0, 0}}
    }

    ''' <summary>
    ''' Bars stand in line with the transom or in the sash they belong to, a split sash carries
    ''' its ratio, and coupled sashes are parted by bars SashCoupledBarThickness wide.
    ''' </summary>
    <Fact>
    Public Sub BarsSashRatiosAndCoupledSashesOfStyles139To900AndSash()
        ' Each call looks the window up by name and builds a fresh panel list from its data. The
        ' Single inside GetCatalogueWindow fails the test when the name is missing or shared by
        ' two definitions.
        Dim panelsOf = Function(name As String) PanelFactory.GetWindowPanels(GetCatalogueWindow(name).GetWindowData())

        ' Style 140: the bar crosses the right hand side opener at the top opener's transom.
        Dim data140 = GetCatalogueWindow("Style 140").GetWindowData()
        ' Single also asserts that Style 140 yields exactly one HBar panel; a second or missing
        ' bar fails here.
        Dim bar = panelsOf("Style 140").Single(Function(p) p.PanelType = PanelTypeEnum.HBar)
        ' Positions are fractions of the frame, while BarThickness is compared in the data's own
        ' units. For example, with Width 1200 and OpenerWidth 400, XPos must be 1 - 400/1200,
        ' about 0.667. With Height 1000 and OpenerHeight 300, YPos must be 0.7. The arrays are
        ' compared element by element with exact Double equality, so PanelFactory must compute the
        ' same expression.
        Assert.Equal({1 - data140.OpenerWidth / data140.Width, 1 - data140.OpenerHeight / data140.Height, data140.BarThickness}, {bar.XPos, bar.YPos, bar.BarThickness})

        ' Style S11 splits its sash two fifths over three fifths; Style S9 bars only the upper sash.
        Assert.Equal(0.4, panelsOf("Style S11").Single(Function(p) p.PanelType = PanelTypeEnum.Sash).SashRatio, 6)
        ' The test treats YPos of 0.5 or more as the upper half of the frame, which matches Style
        ' 140's transom bar sitting at 1 - OpenerHeight/Height. Both horizontal and vertical bars
        ' are checked.
        Assert.All(panelsOf("Style S9").Where(Function(p) p.PanelType = PanelTypeEnum.HBar OrElse p.PanelType = PanelTypeEnum.VBar), Sub(p) Assert.True(p.YPos >= 0.5))

        ' Style S14: three sashes, the centre one CentreWidth wide, parted by two coupling bars.
        Dim data14 = GetCatalogueWindow("Style S14").GetWindowData()
        ' The list is built once, so the index and the counts below all refer to the same panel
        ' order.
        Dim panels14 = panelsOf("Style S14")
        ' Coupling bars are a separate panel type, so they are not counted among the three sashes.
        Assert.Equal(3, panels14.Where(Function(p) p.PanelType = PanelTypeEnum.Sash).Count())
        ' This relies on the panel order putting the centre sash at index 2. Multiplying the
        ' fractional XSize by Width turns it back into data units. For example, an XSize of 0.5
        ' with a Width of 2400 must equal a CentreWidth of 1200, to six decimal places.
        Assert.Equal(data14.CentreWidth, panels14(2).XSize * data14.Width, 6)
        ' Every coupling bar, not just one, must be exactly SashCoupledBarThickness wide once its
        ' fractional XSize is scaled by Width.
        Assert.All(panels14.Where(Function(p) p.PanelType = PanelTypeEnum.SashCoupledBar), Sub(p) Assert.Equal(data14.SashCoupledBarThickness, p.XSize * data14.Width, 6))
        ' Three sashes side by side need exactly two coupling bars between them.
        Assert.Equal(2, panels14.Where(Function(p) p.PanelType = PanelTypeEnum.SashCoupledBar).Count())
    End Sub

End Class
