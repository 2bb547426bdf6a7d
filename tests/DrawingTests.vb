Imports System.IO
Imports System.Text
Imports System.Xml
Imports GARTERO.Shared.IO

''' <summary>
''' Door and window elevations, the bifold plan, parametric symbols (from a file and embedded),
''' roof lantern elevations and SVG text from Base64 (jobs P10 to P15).
''' </summary>
Public Class DrawingTests

    Private Shared Function Load(svg As String) As XmlDocument
        Assert.False(String.IsNullOrEmpty(svg))
        Dim doc As New XmlDocument()
        doc.LoadXml(svg)
        Return doc
    End Function

    Private Shared Function Elements(doc As XmlDocument, name As String) As List(Of XmlElement)
        Return doc.GetElementsByTagName(name).OfType(Of XmlElement)().ToList()
    End Function

    Private Shared Function Num(el As XmlElement, attribute As String) As Double
        Return Double.Parse(el.GetAttribute(attribute))
    End Function

    ''' <summary>
    ''' The first rect is the outer frame. Every other rect (panels, opener frames, seals, bars,
    ''' handles) must lie inside it; the fault drew them 2 x JambWidth + OuterSillThickness too
    ''' high, so the top ones stuck out above it.
    ''' </summary>
    Private Shared Sub AssertInsideOuterFrame(svg As String, width As Double, height As Double)
        Dim rects = Elements(Load(svg), "rect")
        Assert.True(rects.Count > 1)
        Assert.Equal(width, Num(rects(0), "width"), 6)
        Assert.Equal(height, Num(rects(0), "height"), 6)
        For Each r In rects.Skip(1)
            Assert.InRange(Num(r, "y"), 0.0, height)
            Assert.InRange(Num(r, "y") + Num(r, "height"), 0.0, height)
            Assert.InRange(Num(r, "x"), 0.0, width)
        Next
    End Sub

    <Fact>
    Public Sub DoorAndWindowElevations_InnerFrameLiesInsideOuterFrame()
        Dim doors = DoorDefFactory.GetDoorDefs()
        Dim picks = {
            DoorDefFactory.GetBifoldDoorDefs()(3),
            DoorDefFactory.GetSlidingPatioDoorDefs().First(),
            doors.First(Function(d) d.ParametricDoorElevationStyle = ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithSidelights),
            doors.First(Function(d) d.ParametricDoorElevationStyle = ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithMidrail)}
        For Each d In picks
            Dim data = d.GetDoorData()
            Dim svg = SvgRenderer.GetSvg(data)
            AssertInsideOuterFrame(svg, data.Width, data.Height)
            ' The inner opening starts one JambWidth below the top of the drawing.
            Dim topOfPanels = Elements(Load(svg), "rect").Skip(1).Min(Function(r) Num(r, "y"))
            Assert.InRange(topOfPanels, data.JambWidth / 4, data.JambWidth * 1.5)
        Next
        Dim window = WindowDefFactory.GetWindowDefs().First(Function(w) w.ParametricWindowElevationStyle = ParametricWindowElevationStyleEnum.CasementTopOpener)
        Dim wd = window.GetWindowData()
        AssertInsideOuterFrame(SvgRenderer.GetSvg(wd, False), wd.Width, wd.Height)
    End Sub

    <Fact>
    Public Sub BifoldPlanThumbnail_DrawsLeavesOnBothSides_NothingForOtherDoors()
        ' The fourth catalogue bifold has two left leaves and one right leaf.
        Dim bifold = DoorDefFactory.GetBifoldDoorDefs()(3)
        Dim doc = Load(SvgRenderer.GetBifoldPlanThumbnail(bifold.GetDoorData(), 300, 30, DoorDef.DoorOpeningDirectionEnum.Inwards, True))
        Dim groups = Elements(doc, "g")
        Assert.Equal(2, groups.Where(Function(g) g.GetAttribute("class") = "leftPanel").Count())
        Assert.Equal(1, groups.Where(Function(g) g.GetAttribute("class") = "rightPanel").Count())

        Dim french = DoorDefFactory.GetFrenchDoorDefs().First()
        Assert.Null(SvgRenderer.GetBifoldPlanThumbnail(french.GetDoorData(), 300, 30, DoorDef.DoorOpeningDirectionEnum.Inwards, True))
    End Sub

    ' Parameters: WIDTH, HEIGHT and HALF = WIDTH / 2. Points: 1 origin, 2 (-WIDTH/2, 0), 3 (WIDTH/2,
    ' 0), 4 (WIDTH/2, HEIGHT), 5 (-WIDTH/2, HEIGHT), 6 (0, HALF) as the arc centre, 7 (-HALF, HALF)
    ' and 8 (HALF, HALF) as the arc ends. Entities: a polyline 2-3-4-5-2 and an arc 8 to 7 about 6.
    Private Const HandMadeSymbol As String =
"<PARAMETRIC>
<PARAMETERS>
<P ID=""1"" NAME=""WIDTH"" DEFVAL=""800"" PTYPE=""0"" INUSE=""0""/>
<P ID=""2"" NAME=""HEIGHT"" DEFVAL=""2000"" PTYPE=""0"" INUSE=""0""/>
<P ID=""3"" NAME=""HALF"" DEFVAL=""0"" PTYPE=""4"" INUSE=""0"" OPT1=""3"" FIRST=""WIDTH"" SECOND=""2""/>
</PARAMETERS>
<POINTS>
<P ID=""1"" PTYPE=""0""/>
<P ID=""2"" PTYPE=""13"" VAR1=""1"" VAR2=""#1""/>
<P ID=""3"" PTYPE=""1"" VAR1=""2"" VAR2=""#1""/>
<P ID=""4"" PTYPE=""1"" VAR1=""3"" VAR3=""#2""/>
<P ID=""5"" PTYPE=""1"" VAR1=""2"" VAR3=""#2""/>
<P ID=""6"" PTYPE=""1"" VAR1=""1"" VAR3=""#3""/>
<P ID=""7"" PTYPE=""1"" VAR1=""6"" VAR2=""#-3""/>
<P ID=""8"" PTYPE=""1"" VAR1=""6"" VAR2=""#3""/>
</POINTS>
<ENTITIES>
<E ID=""1"" ETYPE=""5"" LWEIGHT=""0"" LTSCALE=""0"" COLOUR=""0"" LAYER=""0""><VERTICIES><V POINT=""2""/><V POINT=""3""/><V POINT=""4""/><V POINT=""5""/><V POINT=""2""/></VERTICIES></E>
<E ID=""2"" ETYPE=""1"" LWEIGHT=""0"" LTSCALE=""0"" COLOUR=""0"" LAYER=""0"" VAR1=""8"" VAR2=""7"" VAR3=""6""/>
</ENTITIES>
</PARAMETRIC>"

    <Fact>
    Public Sub ParametricFromFile_RendersWithParametersAndFlip_DuplicateIdsAndMissingFile()
        Dim symbolFile = Path.Combine(Path.GetTempPath(), $"symbol_{Guid.NewGuid():N}.xml")
        File.WriteAllText(symbolFile, HandMadeSymbol)
        Try
            Dim p = ParametericToSvgRenderer.GetParametricFromFilename(symbolFile)
            Assert.Equal(3, p.Parameters.Count)
            Assert.Equal(8, p.Points.Count)
            Assert.Equal(2, p.Entities.Count)
            p.Parameters.Single(Function(x) x.Name = "WIDTH").Value = "1000"

            Dim doc = Load(ParametericToSvgRenderer.GetSvg(1000, 2000, p, False))
            ' The derived parameter and the points follow the new WIDTH.
            Assert.Equal(500, CDbl(p.Parameters.Single(Function(x) x.Name = "HALF").Value))
            Dim corner = p.Points.Single(Function(x) x.ID = 4)
            Assert.Equal(500, corner.X, 6)
            Assert.Equal(2000, corner.Y, 6)
            Dim group = Elements(doc, "g").Single(Function(g) g.GetAttribute("class") = "elementEntitiesGroup")
            Dim paths = group.ChildNodes.OfType(Of XmlElement)().Select(Function(e) e.GetAttribute("d")).ToList()
            ' Four outline segments, x shifted by half the width and y flipped against the height,
            ' then the arc: 10 segments from (1000, 1500) over its top at y 1000 to (0, 1500).
            Assert.Equal(5, paths.Count)
            Assert.Equal("M0,2000L1000,2000", paths(0))
            Assert.Equal("M1000,0L0,0", paths(2))
            Assert.StartsWith("M 1000 1500 L ", paths(4))
            Assert.Equal(11, paths(4).Split("L"c).Length)
            Assert.Contains(" 1000 L ", paths(4))
            Assert.EndsWith(" 1500 ", paths(4))
            Dim mainGroup = Elements(doc, "g").Single(Function(g) g.GetAttribute("class") = "mainGroup")
            Assert.False(mainGroup.HasAttribute("transform"))

            Dim flipped = Load(ParametericToSvgRenderer.GetSvg(1000, 2000, p, True))
            Dim flippedMain = Elements(flipped, "g").Single(Function(g) g.GetAttribute("class") = "mainGroup")
            Assert.Equal("scale(-1, 1) translate(-1000, 0)", flippedMain.GetAttribute("transform"))

            File.WriteAllText(symbolFile, HandMadeSymbol.Replace("<P ID=""8"" PTYPE", "<P ID=""7"" PTYPE"))
            Assert.Null(ParametericToSvgRenderer.GetSvg(1000, 2000, ParametericToSvgRenderer.GetParametricFromFilename(symbolFile), False))
        Finally
            File.Delete(symbolFile)
        End Try
        Assert.Throws(Of FileNotFoundException)(Function() ParametericToSvgRenderer.GetParametricFromFilename(symbolFile))
    End Sub

    ''' <summary>
    ''' Sets the placeholder's WIDTH and HEIGHT as a caller would and checks the outline fills the
    ''' drawing.
    ''' </summary>
    Private Shared Sub AssertPlaceholderRenders(resourceName As String, width As Double, height As Double, flip As Boolean)
        Dim p = ParametericToSvgRenderer.GetParametricFromEmbeddedResource(resourceName)
        Assert.True(p IsNot Nothing, $"{resourceName} is not embedded")
        p.Parameters.Single(Function(x) x.Name = "WIDTH").Value = width.ToString()
        p.Parameters.Single(Function(x) x.Name = "HEIGHT").Value = height.ToString()
        Dim doc = Load(ParametericToSvgRenderer.GetSvg(width, height, p, flip))
        Dim group = Elements(doc, "g").Single(Function(g) g.GetAttribute("class") = "elementEntitiesGroup")
        Dim paths = group.ChildNodes.OfType(Of XmlElement)().Select(Function(e) e.GetAttribute("d")).ToList()
        Assert.Equal(New String() {$"M0,{height}L{width},{height}", $"M{width},{height}L{width},0", $"M{width},0L0,0", $"M0,0L0,{height}"}, paths.ToArray())
    End Sub

    <Fact>
    Public Sub CompositeDoorsAndRoofLanternPlans_ResolveToEmbeddedSymbolsThatRender()
        Dim composites = DoorDefFactory.GetDoorDefs().Where(Function(d) d.DoorStyle = DoorDef.DoorStyleEnum.Composite).ToList()
        Assert.Equal(38, composites.Count)
        For Each d In composites
            Dim name = ParametericToSvgRenderer.GetParametricDoorSymbolEmbeddedResourcePath(d.ParametricDoorElevationStyle)
            Assert.Equal($"GARTERO.Shared.{d.ParametricDoorElevationStyle}.xml", name)
            AssertPlaceholderRenders(name, d.Width.Value, d.Height.Value, d.FlipDoor)
        Next

        Dim lanterns = RoofLanternDefFactory.GetRoofLanternDefs()
        For Each t As RoofLanternDef.RoofLanternTypeEnum In [Enum].GetValues(GetType(RoofLanternDef.RoofLanternTypeEnum))
            Dim rl = lanterns.First(Function(x) x.RoofLanternType = t)
            AssertPlaceholderRenders(ParametericToSvgRenderer.GetParametricRoofLanternEmbeddedResourcePath(rl), rl.Width.Value, rl.Length.Value, False)
        Next

        Assert.Null(ParametericToSvgRenderer.GetParametricFromEmbeddedResource("GARTERO.Shared.NoSuchSymbol.xml"))
    End Sub

    Private Const ArraySymbol As String =
"<PARAMETRIC><PARAMETERS>
<P ID=""1"" NAME=""WIDTH"" DEFVAL=""800"" PTYPE=""0"" INUSE=""0""/>
<P ID=""2"" NAME=""HEIGHT"" DEFVAL=""100"" PTYPE=""0"" INUSE=""0""/>
<P ID=""3"" NAME=""ANGLE"" DEFVAL=""0"" PTYPE=""5"" INUSE=""0"" OPT1=""3"" FIRST=""0.5""/>
</PARAMETERS><POINTS>
<P ID=""1"" PTYPE=""0""/>
<P ID=""2"" PTYPE=""1"" VAR1=""1"" VAR3=""#2""/>
</POINTS><ENTITIES>
<E ID=""1"" ETYPE=""0"" LWEIGHT=""0"" LTSCALE=""0"" COLOUR=""0"" LAYER=""0"" VAR1=""1"" VAR2=""2""/>
<E ID=""2"" ETYPE=""8"" LWEIGHT=""0"" LTSCALE=""0"" COLOUR=""0"" LAYER=""0"" ENTITIES=""1|"" NUMX=""3"" NUMY=""1"" NUMZ=""1"" SPACINGX=""ANGLE"" SPACINGY=""0"" SPACINGZ=""0""/>
</ENTITIES></PARAMETRIC>"

    ''' <summary>
    ''' An array of three copies of a vertical line, spaced by the arc sine of 0.5 in degrees, so
    ''' the copies stand 30 and 60 to the right of the line.
    ''' </summary>
    <Fact>
    Public Sub RectArray_DrawsEachCopyOneSpacingOn_ArcSineInDegrees()
        Dim p = Parametrics.CAD.Parametric.LoadXml(ArraySymbol)
        Dim doc = Load(ParametericToSvgRenderer.GetSvg(800, 100, p, False))
        Assert.Equal(30, CDbl(p.Parameters.Single(Function(x) x.Name = "ANGLE").Value), 6)
        Dim group = Elements(doc, "g").Single(Function(g) g.GetAttribute("class") = "elementEntitiesGroup")
        Assert.Equal({"M400,100L400,0", "M430,100L430,0", "M460,100L460,0"}, group.ChildNodes.OfType(Of XmlElement)().Select(Function(e) e.GetAttribute("d")))
    End Sub

    <Fact>
    Public Sub RoofLanternElevation_FrontShowsWidth_RotatedShowsLength()
        Dim rl = RoofLanternDefFactory.GetRoofLanternDefs().First(Function(x) x.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With2Supports)
        rl.Width.Value = 2000
        rl.Length.Value = 4000
        Dim thickness = FrameAppearance.DefaultFrameAppearance.FrameThickness
        ' Height of the drawing: the rise at 20 degrees over half the width, the 200 dimension band
        ' and the 60 parapet band.
        Dim height = 1000 * Math.Tan(20 * Math.PI / 180) + 260
        For Each rotated In {False, True}
            Dim extent = If(rotated, 4000, 2000)
            Dim doc = Load(ParametericToSvgRenderer.GetRoofLanternElevation(rl, rotated, True))
            Dim viewBox = doc.DocumentElement.GetAttribute("viewBox").Split(" "c).Select(Function(s) Double.Parse(s)).ToArray()
            Assert.Equal(extent + 2 * thickness, viewBox(2), 6)
            Assert.Equal(height + 2 * thickness, viewBox(3), 6)
            Assert.Equal($"{extent}mm", Elements(doc, "text").Single().InnerText)
            ' Front view: glazed gable, central support and two rafters. Rotated: hipped glazing,
            ' two supports and three rafters.
            Assert.Equal(If(rotated, 6, 4), Elements(doc, "path").Where(Function(e) e.GetAttribute("stroke") <> "#f44336").Count())
        Next
    End Sub

    <Fact>
    Public Sub SvgFromBase64_GivesBackTheSvgText_BothRenderers()
        Dim data = DoorDefFactory.GetFrenchDoorDefs().First().GetDoorData()
        Dim svg = SvgRenderer.GetSvg(data)
        Dim base64 = Convert.ToBase64String(StreamHelper.Compress(Encoding.Unicode.GetBytes(svg)))
        Assert.Equal(svg, SvgRenderer.GetSvgFromBase64(base64))
        Assert.Equal(svg, ParametericToSvgRenderer.GetSvgFromBase64(base64))
        Assert.Equal(svg, SvgRenderer.GetSvgXMLDocumentFromBase64(base64).DocumentElement.OuterXml)
        Assert.Equal(svg, ParametericToSvgRenderer.GetSvgXMLDocumentFromBase64(base64).DocumentElement.OuterXml)
    End Sub

End Class
