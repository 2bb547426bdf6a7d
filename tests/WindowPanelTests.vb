Imports GARTERO.Shared.Parametrics

''' <summary>
''' Walks every catalogue window through PanelFactory.GetWindowPanels, WindowDef.GetWindowInfo and
''' SvgRenderer.GetSvg(WindowData).
''' </summary>
Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.vb; the other factory files' styles stand in the WindowPanelTests.Styles*.vb files.
    ''' </summary>
    Private Shared ReadOnly HingeSides As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
        {ParametricWindowElevationStyleEnum.Standard, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopVerticalMullions, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3Panel, {0, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpen, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementLeftOpen, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementRightOpen, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpener, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomOpener, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomOpenerLeft, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementBottomOpenerRight, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpenerBottomOpener, {0, 0, 2, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpenerLeftOpener, {1, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.CasementTopOpenerRightOpener, {0, 1, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerLeftHung, {1, 0, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerRightHung, {0, 1, 0, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHung, {0, 0, 1, 0, 0}},
        {ParametricWindowElevationStyleEnum.Vertical3PanelTopAndMiddleOpenerTopHung, {0, 0, 2, 0, 0}}
    }

    ''' <summary>
    ''' Each definition name is wrapped in a one-element object array, which is the row shape
    ''' MemberData expects, so the theory runs once per catalogue window.
    ''' </summary>
    Public Shared Function CatalogueWindowNames() As IEnumerable(Of Object())
        Return WindowDefFactory.GetWindowDefs().Select(Function(w) New Object() {w.Name})
    End Function

    ''' <summary>
    ''' Names must be unique in the catalogue, because Single throws on zero or several matches.
    ''' </summary>
    Private Shared Function GetCatalogueWindow(name As String) As WindowDef
        Return WindowDefFactory.GetWindowDefs().Single(Function(w) w.Name = name)
    End Function

    <Theory>
    <MemberData(NameOf(CatalogueWindowNames))>
    Public Sub CatalogueWindow_PanelsTileTheFrameAndOpenersMatchTheStyle(name As String)
        Dim wd = GetCatalogueWindow(name)
        Dim data = wd.GetWindowData()
        Dim panels = PanelFactory.GetWindowPanels(data)
        ' The style name is used only to label assertion messages.
        Dim style = wd.ParametricWindowElevationStyle.ToString()

        Dim openers = panels.Where(Function(p) p.PanelType = PanelTypeEnum.Opener).ToList()
        ' A Sash panel is no opener, but its upper and lower sash both count as openers for sorting.
        Dim sashes = panels.Where(Function(p) p.PanelType = PanelTypeEnum.Sash).Count()
        ' A Sash panel counts for two sortable opener panes. For example, two Opener panels plus
        ' one Sash panel must give 2 + 2 × 1 = 4.
        Assert.True(wd.NumberOfOpenerPanesForSortingFiltering = openers.Count + 2 * sashes, $"{style}: {openers.Count} openers, {sashes} sashes")
        Assert.All(openers, Sub(p) Assert.True(p.OpenerHingeOrientation.HasValue, $"{style}: opener without a hinge side"))

        ' The glazed panes (and the bars that couple sashes) cover the frame once, without overlap.
        Dim tiles = panels.Where(Function(p) p.IsGlazed OrElse p.PanelType = PanelTypeEnum.SashCoupledBar).ToList()
        ' This tolerance absorbs floating-point rounding in the bounds and overlap checks. The
        ' area check uses a looser 1e-5.
        Const eps As Double = 0.000001
        For Each p In tiles
            Assert.True(p.XSize > 0 AndAlso p.YSize > 0, $"{style}: empty pane")
            ' XPos and XSize describe a centred span inside a frame normalised to 0..1. For
            ' example, XPos 0.25 with XSize 0.5 spans 0 to 0.5.
            Assert.True(p.XPos - p.XSize / 2 >= -eps AndAlso p.XPos + p.XSize / 2 <= 1 + eps, $"{style}: pane outside the frame in X")
            Assert.True(p.YPos - p.YSize / 2 >= -eps AndAlso p.YPos + p.YSize / 2 <= 1 + eps, $"{style}: pane outside the frame in Y")
        Next
        ' Together with the pairwise overlap check, this means the tiles cover the frame exactly
        ' once. For example, four panes of 0.5 × 0.5 sum to 1.
        Assert.True(Math.Abs(tiles.Sum(Function(p) p.XSize * p.YSize) - 1) < 0.00001, $"{style}: panes cover {tiles.Sum(Function(p) p.XSize * p.YSize)} of the frame")
        ' Starting j at i + 1 visits each unordered pair once and never compares a tile with
        ' itself.
        For i = 0 To tiles.Count - 1
            For j = i + 1 To tiles.Count - 1
                Dim a = tiles(i), b = tiles(j)
                ' The shared extent is the smaller right edge minus the larger left edge. It is
                ' zero or negative when the tiles only touch or stand apart. For example, spans
                ' 0..0.5 and 0.5..1 give 0.
                Dim overlapX = Math.Min(a.XPos + a.XSize / 2, b.XPos + b.XSize / 2) - Math.Max(a.XPos - a.XSize / 2, b.XPos - b.XSize / 2)
                Dim overlapY = Math.Min(a.YPos + a.YSize / 2, b.YPos + b.YSize / 2) - Math.Max(a.YPos - a.YSize / 2, b.YPos - b.YSize / 2)
                ' Two rectangles intersect only when they overlap on both axes, so panes that
                ' share a mullion line still pass.
                Assert.False(overlapX > eps AndAlso overlapY > eps, $"{style}: panes {i} and {j} overlap")
            Next
        Next

        Dim info = wd.GetWindowInfo()
        Assert.NotNull(info)
        ' Sash panels are excluded here, unlike in the sorting count above, so the info total must
        ' equal the Opener panels alone.
        Assert.Equal(openers.Count, info.TotalNumberOfOpeners)
        ' Openers hang on the side that the style's name and description give.
        Dim hinges = HingeSides.Concat(HingeSidesOfStyles021To046).Concat(HingeSidesOfStyles047To072).Concat(HingeSidesOfStyles073To109).Concat(HingeSidesOfStyles111To138).Concat(HingeSidesOfStyles139To900AndSash).ToDictionary(Function(x) x.Key, Function(x) x.Value)
        ' ToDictionary in the merge above throws if any style appears in two tables, so each style
        ' must be listed once. This check then requires every style to be listed somewhere.
        Assert.True(hinges.ContainsKey(wd.ParametricWindowElevationStyle), $"{style}: no expected hinge sides")
        ' The counts are compared in the tables' order: left, right, top, bottom, tilt-and-turn.
        Assert.Equal(hinges(wd.ParametricWindowElevationStyle), {info.LeftOpeners, info.RightOpeners, info.TopOpeners, info.BottomOpeners, info.TiltAndTurnOpeners})
        Assert.True(info.Area > 0)

        Dim svg = SvgRenderer.GetSvg(data, False)
        ' This only checks that rendering completes and the text, after leading whitespace, opens
        ' with an svg element.
        Assert.StartsWith("<svg", svg.TrimStart())
    End Sub

End Class
