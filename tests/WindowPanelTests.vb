Imports GARTERO.Shared.Parametrics

''' <summary>
''' Walks every catalogue window through PanelFactory.GetWindowPanels, WindowDef.GetWindowInfo and
''' SvgRenderer.GetSvg(WindowData).
''' </summary>
Public Class WindowPanelTests

    Public Shared Function CatalogueWindowNames() As IEnumerable(Of Object())
        Return WindowDefFactory.GetWindowDefs().Select(Function(w) New Object() {w.Name})
    End Function

    Private Shared Function GetCatalogueWindow(name As String) As WindowDef
        Return WindowDefFactory.GetWindowDefs().Single(Function(w) w.Name = name)
    End Function

    <Theory>
    <MemberData(NameOf(CatalogueWindowNames))>
    Public Sub CatalogueWindow_PanelsTileTheFrameAndOpenersMatchTheStyle(name As String)
        Dim wd = GetCatalogueWindow(name)
        Dim data = wd.GetWindowData()
        Dim panels = PanelFactory.GetWindowPanels(data)
        Dim style = wd.ParametricWindowElevationStyle.ToString()

        Dim openers = panels.Where(Function(p) p.PanelType = PanelTypeEnum.Opener).ToList()
        Assert.True(wd.NumberOfOpenerPanesForSortingFiltering = openers.Count, $"{style}: {openers.Count} openers")
        Assert.All(openers, Sub(p) Assert.True(p.OpenerHingeOrientation.HasValue, $"{style}: opener without a hinge side"))

        ' The glazed panes (and the bars that couple sashes) cover the frame once, without overlap.
        Dim tiles = panels.Where(Function(p) p.IsGlazed OrElse p.PanelType = PanelTypeEnum.SashCoupledBar).ToList()
        Const eps As Double = 0.000001
        For Each p In tiles
            Assert.True(p.XSize > 0 AndAlso p.YSize > 0, $"{style}: empty pane")
            Assert.True(p.XPos - p.XSize / 2 >= -eps AndAlso p.XPos + p.XSize / 2 <= 1 + eps, $"{style}: pane outside the frame in X")
            Assert.True(p.YPos - p.YSize / 2 >= -eps AndAlso p.YPos + p.YSize / 2 <= 1 + eps, $"{style}: pane outside the frame in Y")
        Next
        Assert.True(Math.Abs(tiles.Sum(Function(p) p.XSize * p.YSize) - 1) < 0.00001, $"{style}: panes cover {tiles.Sum(Function(p) p.XSize * p.YSize)} of the frame")
        For i = 0 To tiles.Count - 1
            For j = i + 1 To tiles.Count - 1
                Dim a = tiles(i), b = tiles(j)
                Dim overlapX = Math.Min(a.XPos + a.XSize / 2, b.XPos + b.XSize / 2) - Math.Max(a.XPos - a.XSize / 2, b.XPos - b.XSize / 2)
                Dim overlapY = Math.Min(a.YPos + a.YSize / 2, b.YPos + b.YSize / 2) - Math.Max(a.YPos - a.YSize / 2, b.YPos - b.YSize / 2)
                Assert.False(overlapX > eps AndAlso overlapY > eps, $"{style}: panes {i} and {j} overlap")
            Next
        Next

        Dim info = wd.GetWindowInfo()
        Assert.NotNull(info)
        Assert.Equal(openers.Count, info.TotalNumberOfOpeners)
        Assert.True(info.Area > 0)

        Dim svg = SvgRenderer.GetSvg(data, False)
        Assert.StartsWith("<svg", svg.TrimStart())
    End Sub

    ''' <summary>
    ''' The hinge sides that each style's name and description give (left, right, top, bottom).
    ''' </summary>
    <Theory>
    <InlineData("Style 3", 0, 0, 1, 0)>
    <InlineData("Style 4", 1, 0, 0, 0)>
    <InlineData("Style 5", 0, 1, 0, 0)>
    <InlineData("Style 6", 0, 0, 1, 0)>
    <InlineData("Style 7", 0, 0, 1, 0)>
    <InlineData("Style 8", 1, 0, 0, 0)>
    <InlineData("Style 9", 0, 1, 0, 0)>
    <InlineData("Style 10", 0, 0, 2, 0)>
    <InlineData("Style 11", 1, 0, 1, 0)>
    <InlineData("Style 12", 0, 1, 1, 0)>
    <InlineData("Style 14", 0, 0, 1, 0)>
    <InlineData("Style 15", 1, 0, 0, 0)>
    <InlineData("Style 16", 0, 1, 0, 0)>
    <InlineData("Style 17", 0, 0, 1, 0)>
    <InlineData("Style 18", 0, 0, 2, 0)>
    Public Sub CatalogueWindow_OpenersHangOnTheNamedSide(name As String, left As Integer, right As Integer, top As Integer, bottom As Integer)
        Dim info = GetCatalogueWindow(name).GetWindowInfo()
        Assert.Equal({left, right, top, bottom}, {info.LeftOpeners, info.RightOpeners, info.TopOpeners, info.BottomOpeners})
    End Sub

End Class
