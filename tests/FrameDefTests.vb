Imports System.Globalization
Imports System.IO
Imports System.Xml.Serialization
Imports GARTERO.Shared.Parametrics

Public Class FrameDefTests

    ''' <summary>
    ''' Expected list for styles that offer every glazing type. Assert.Equal compares sequences
    ''' element by element, so this order must match the order the factories return.
    ''' </summary>
    Private Shared ReadOnly AllGlazing As GlazingTypeEnum() = {GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.TripleGlazed, GlazingTypeEnum.Custom}
    ''' <summary>
    ''' The same list without Custom. The factories are expected to return this whenever their
    ''' second argument is True.
    ''' </summary>
    Private Shared ReadOnly NoCustom As GlazingTypeEnum() = {GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.TripleGlazed}

    ''' <summary>
    ''' Checks the window catalogue from fresh factory calls: counts, unique library ids, validity,
    ''' stored derived parameters, glazing lists and the grouped form.
    ''' </summary>
    <Fact>
    Public Sub WindowCatalogue_GroupsAndUvalues()
        Dim windows = WindowDefFactory.GetWindowDefs()
        Assert.Equal(177, windows.Count)
        Assert.Equal(15, WindowDefFactory.GetSashWindowDefs().Count)
        ' The sash list and the standard list must together account for the whole catalogue by
        ' count, so a window added to the full list but to neither sub-list shows up here.
        Assert.Equal(windows.Count - 15, WindowDefFactory.GetStandardWindowDefs().Count)
        ' A distinct count equal to the total means no two catalogue windows share a LibraryId.
        Assert.Equal(windows.Count, windows.Select(Function(w) w.LibraryId).Distinct().Count())
        For Each w In windows
            Assert.True(w.Validate().IsValid, w.Name)
            ' Each def comes with its derived parameters already worked out.
            Dim derived = Function() {w.LeftWidth, w.OpenerWidth, w.OpenerHeight, w.TopHeight}.Where(Function(x) x IsNot Nothing).Select(Function(x) x.Value).ToList()
            ' The lambda reads the four values afresh on each call, so calling it before and after
            ' CalculateCalculatedParameters compares stored values with recomputed ones. Nothing
            ' entries are dropped, so styles that lack a parameter still compare.
            Dim asBuilt = derived()
            w.CalculateCalculatedParameters()
            Assert.Equal(derived(), asBuilt)
            ' Each window's SupportedGlazing must equal the style-level list with Custom allowed,
            ' that is, with False passed.
            Assert.Equal(WindowDefFactory.GetUvaluesForWindow(w.WindowStyle, False), w.SupportedGlazing)
        Next
        ' Every def in the sash sub-list must carry the Sash style, which is what gives those defs
        ' the shorter glazing list checked below.
        Assert.All(WindowDefFactory.GetSashWindowDefs(), Sub(w) Assert.Equal(WindowDef.WindowStyleEnum.Sash, w.WindowStyle))

        ' Every catalogue window lands in exactly one group; groups run by column count.
        Dim groups = WindowDefFactory.GetWindowDefGroups(True)
        ' The group sizes must add up to the catalogue total, which catches windows that are
        ' missing from the groups.
        Assert.Equal(windows.Count, groups.Sum(Function(g) g.WindowDefs.Count))
        ' Membership follows each def's Group property: every def in a group must report that
        ' group's WindowGroup.
        Assert.All(groups, Sub(g) Assert.All(g.WindowDefs, Sub(w) Assert.Equal(g.WindowGroup, w.Group)))
        Dim columns = groups.Select(Function(g) g.GroupWindowDef.ColumnCount).ToList()
        ' Comparing the list with its sorted copy requires column counts in ascending order, with
        ' ties allowed.
        Assert.Equal(columns.OrderBy(Function(c) c), columns)
        ' Passing False returns the same groups in the same order but with empty WindowDefs, as
        ' the next two lines check.
        Dim bare = WindowDefFactory.GetWindowDefGroups(False)
        Assert.Equal(groups.Select(Function(g) g.WindowGroup), bare.Select(Function(g) g.WindowGroup))
        Assert.All(bare, Sub(g) Assert.Empty(g.WindowDefs))

        ' Standard windows offer all three glazing types and sash windows only double and custom.
        ' Passing True removes Custom from either list.
        Assert.Equal(AllGlazing, WindowDefFactory.GetUvaluesForWindow(WindowDef.WindowStyleEnum.Standard, False))
        Assert.Equal(NoCustom, WindowDefFactory.GetUvaluesForWindow(WindowDef.WindowStyleEnum.Standard, True))
        Assert.Equal({GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.Custom}, WindowDefFactory.GetUvaluesForWindow(WindowDef.WindowStyleEnum.Sash, False))
        Assert.Equal({GlazingTypeEnum.DoubleGlazed}, WindowDefFactory.GetUvaluesForWindow(WindowDef.WindowStyleEnum.Sash, True))
    End Sub

    ''' <summary>
    ''' Same checks for doors, plus the standard opening sizes per group and per material.
    ''' </summary>
    <Fact>
    Public Sub DoorCatalogue_GroupsStandardSizesAndUvalues()
        Dim doors = DoorDefFactory.GetDoorDefs()
        Assert.Equal(95, doors.Count)
        ' The five family counts are compared as one array, so a failure shows all of them at
        ' once. They add to 24+7+10+38+16 = 95, the catalogue total above.
        Assert.Equal({24, 7, 10, 38, 16}, {DoorDefFactory.GetBifoldDoorDefs().Count, DoorDefFactory.GetSlidingPatioDoorDefs().Count,
                     DoorDefFactory.GetFrenchDoorDefs().Count, DoorDefFactory.GetCompositeDoorDefs().Count, DoorDefFactory.GetPanelDoorDefs().Count})
        Assert.Equal(doors.Count, doors.Select(Function(d) d.LibraryId).Distinct().Count())
        Assert.All(doors, Sub(d) Assert.True(d.Validate().IsValid, d.Name))

        ' Each group is checked against its own defs and its archetype, GroupDoorDef, which must
        ' carry the group's own DoorGroup.
        Dim groups = DoorDefFactory.GetDoorDefGroups(True)
        For Each g In groups
            Assert.All(g.DoorDefs, Sub(d) Assert.Equal(g.DoorGroup, d.Group))
            Assert.Equal(g.DoorGroup, g.GroupDoorDef.Group)
            ' The standard opening sizes fit the group and include its defaults.
            Dim widths = DoorDefFactory.GetStandardOpeningWidthsForDoorGroup(g.DoorGroup, FrameMaterialEnum.PVCu, 6)
            ' The group's default width must be one of its standard widths, and each standard
            ' width must fall within the group's minimum and maximum, both ends included, as
            ' InRange works.
            Assert.Contains(g.DefaultWidth, widths)
            Assert.All(widths, Sub(w) Assert.InRange(w, g.MinWidthForGroup, g.MaxWidthForGroup))
            ' Only membership of the default height is checked; heights are not range-checked
            ' against the group.
            Assert.Contains(g.DefaultHeight, DoorDefFactory.GetStandardOpeningHeightsForDoorGroup(g.DoorGroup, FrameMaterialEnum.PVCu, 6))
        Next
        ' The catalogue's Louvered door has no group (yet); every other door has one.
        Assert.All(doors.Where(Function(d) d.Group <> DoorDef.DoorGroupEnum.Composite_Louvered),
                   Sub(d) Assert.Contains(groups, Function(g) g.DoorGroup = d.Group))
        ' Passing False gives the same group order with no DoorDefs, matching the window factory's
        ' behaviour.
        Dim bare = DoorDefFactory.GetDoorDefGroups(False)
        Assert.Equal(groups.Select(Function(g) g.DoorGroup), bare.Select(Function(g) g.DoorGroup))
        Assert.All(bare, Sub(g) Assert.Empty(g.DoorDefs))

        ' Timber composite doors take the tolerance; other composites and other groups do not.
        Dim composite = DoorDef.DoorGroupEnum.Composite_PlainPanel
        ' The first element is written as 768.0 so that Visual Basic infers a Double array and the
        ' integers widen to match the Double list returned. The same group gives different widths
        ' for Softwood and for Composite.
        Assert.Equal({768.0, 819, 844, 921}, DoorDefFactory.GetStandardOpeningWidthsForDoorGroup(composite, FrameMaterialEnum.Softwood, 6))
        Assert.Equal({1987.0, 2038}, DoorDefFactory.GetStandardOpeningHeightsForDoorGroup(composite, FrameMaterialEnum.Hardwood, 6))
        Assert.Equal({855.0, 905, 930, 1008}, DoorDefFactory.GetStandardOpeningWidthsForDoorGroup(composite, FrameMaterialEnum.Composite, 6))
        ' A non-composite group in a timber material gives a single standard height here.
        Assert.Equal({2450.0}, DoorDefFactory.GetStandardOpeningHeightsForDoorGroup(DoorDef.DoorGroupEnum.FrenchWithToplight, FrameMaterialEnum.Softwood, 6))

        ' Every DoorStyleEnum value is walked, and each must give the full list and the no-custom
        ' list; unlike windows, no door style narrows the glazing.
        For Each style As DoorDef.DoorStyleEnum In [Enum].GetValues(GetType(DoorDef.DoorStyleEnum))
            Assert.Equal(AllGlazing, DoorDefFactory.GetUvaluesForDoor(style, False))
            Assert.Equal(NoCustom, DoorDefFactory.GetUvaluesForDoor(style, True))
        Next
    End Sub

    ''' <summary>
    ''' Checks the lantern catalogue, its single group, the group archetype and the lantern glazing
    ''' lists.
    ''' </summary>
    <Fact>
    Public Sub RoofLanternCatalogue_GroupsAndUvalues()
        Dim lanterns = RoofLanternDefFactory.GetRoofLanternDefs()
        Assert.Equal(7, lanterns.Count)
        Assert.Equal(7, lanterns.Select(Function(l) l.LibraryId).Distinct().Count())
        Assert.All(lanterns, Sub(l) Assert.True(l.Validate().IsValid, l.Name))

        ' Single() fails the test unless exactly one group comes back, for both forms.
        Dim full = RoofLanternDefFactory.GetRoofLanternDefGroups(True).Single()
        Dim bare = RoofLanternDefFactory.GetRoofLanternDefGroups(False).Single()
        Assert.Equal(7, full.RoofLanternDefs.Count)
        Assert.Empty(bare.RoofLanternDefs)
        ' The group limits are width 750 to 3000 and length 1250 to 6000.
        Assert.Equal({750.0, 3000, 1250, 6000}, {full.MinWidthForGroup, full.MaxWidthForGroup, full.MinLengthForGroup, full.MaxLengthForGroup})
        ' Both give the same archetype, its limits taken from the whole catalogue.
        For Each a In {full.GroupRoofLanternDef, bare.GroupRoofLanternDef}
            ' For both forms the archetype's width runs from 750 to 1500 with value 1500, and its
            ' length from 1250 to 3000 with value 3000. Each value therefore sits at the top of
            ' its own range.
            Assert.Equal({750.0, 1500, 1500, 1250, 3000, 3000}, {a.Width.MinValue, a.Width.MaxValue, a.Width.Value, a.Length.MinValue, a.Length.MaxValue, a.Length.Value})
            Assert.True(a.Validate().IsValid)
        Next

        Assert.Equal(AllGlazing, RoofLanternDefFactory.GetUvaluesForRoofLantern(RoofLanternDef.RoofLanternStyleEnum.Standard, False))
        Assert.Equal(NoCustom, RoofLanternDefFactory.GetUvaluesForRoofLantern(RoofLanternDef.RoofLanternStyleEnum.Standard, True))
    End Sub

    ''' <summary>
    ''' One parameter outside its range gives exactly one message naming its label and both bounds.
    ''' </summary>
    <Fact>
    Public Sub Parameter_OutOfRange_IsInvalidWithLabelAndRange()
        ' The arguments read as value, minimum and maximum, judging by the checks below: 1000
        ' passes, and 3500 fails against a top of 3000.
        Dim p As New WidthParameter(1000, 400, 3000)
        Assert.True(p.Validate().IsValid)
        p.Value = 3500
        Dim result = p.Validate()
        Assert.False(result.IsValid)
        ' Single() also asserts that no second message is produced.
        Dim message = result.ErrorMessages.Single()
        Assert.Contains("Frame Width", message)
        Assert.Contains("400", message)
        Assert.Contains("3000", message)
    End Sub

    <Fact>
    Public Sub WindowAndDoorDefs_OutOfRangeParameters_AreInvalid()
        Dim wd = WindowDefFactory.GetStandardWindowDefs().First()
        Assert.True(wd.Validate().IsValid)
        ' Going one past MaxValue fails. The expected text is built from the parameter's own label
        ' and bounds, so this line holds whatever the catalogue limits are.
        wd.Width.Value = wd.Width.MaxValue + 1
        Dim result = wd.Validate()
        Assert.False(result.IsValid)
        Assert.Equal($"{wd.Width.Label} must be between {wd.Width.MinValue} and {wd.Width.MaxValue}.", result.ErrorMessages.Single())

        Dim mullion = WindowDefFactory.GetStandardWindowDefs().Single(Function(x) x.Name = "Style 2")
        mullion.MullionOffset.Value = 5000
        mullion.OpenerOverlap.Value = 30
        ' Two bad parameters give two messages in this order, mullion before overlap: 5000 lies
        ' outside 400 to 2000, and 30 lies outside 0 to 25.
        Assert.Equal({"Mullion Offset must be between 400 and 2000.", "Opener Overlap must be between 0 and 25."}, mullion.Validate().ErrorMessages)

        Dim door = DoorDefFactory.GetDoorDefs().First()
        door.OpenerOverlap.Value = 200
        ' The door's Opener Overlap range, 0 to 150, is wider than the window's 0 to 25 seen
        ' above.
        Assert.Equal("Opener Overlap must be between 0 and 150.", door.Validate().ErrorMessages.Single())
    End Sub

    <Fact>
    Public Sub RoofLanternDef_LengthNotEnoughLongerThanWidth_IsInvalid()
        Dim lanterns = RoofLanternDefFactory.GetRoofLanternDefs()
        ' Style 1: Length at least 250 over Width.
        Dim ridge = lanterns.Single(Function(l) l.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle1)
        ridge.Width.Value = 1100
        ' With Width 1100 the rule needs Length of at least 1100 + 250 = 1350. Here 1349 fails by
        ' 1mm, and 1350 on the next step passes, so the boundary itself is allowed.
        ridge.Length.Value = 1349
        Assert.Equal("Length must be at least 250mm greater than width", ridge.Validate().ErrorMessages.Single())
        ridge.Length.Value = 1350
        Assert.True(ridge.Validate().IsValid)
        ' A parameter out of range is reported alone, without the shape rules.
        ridge.Width.Value = 1600
        ' Width 1600 is outside its range, so only that message appears, naming the width "Upstand
        ' Wall Width". Single() shows that the 250mm rule adds nothing, even though 1350 is now
        ' less than 1600 + 250.
        Assert.Contains("Upstand Wall Width", ridge.Validate().ErrorMessages.Single())

        ' Style 7: Length at least twice Width.
        Dim ratio = lanterns.Single(Function(l) l.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With3Supports)
        ratio.Width.Value = 2000
        ' The rule needs 2 × 2000 = 4000, so 3999 fails and 4000 passes.
        ratio.Length.Value = 3999
        Assert.Equal("Length must be at least 2 times longer than width", ratio.Validate().ErrorMessages.Single())
        ratio.Length.Value = 4000
        Assert.True(ratio.Validate().IsValid)
    End Sub

    <Fact>
    Public Sub GlazingAndMaterial_OutsideSupportedList_AreRefused()
        Dim sash = WindowDefFactory.GetSashWindowDefs().First()
        ' Triple glazing is not in the sash list, so the setter throws, and the next line shows
        ' the previous value is kept.
        Assert.Throws(Of ArgumentException)(Sub() sash.Glazing = GlazingTypeEnum.TripleGlazed)
        Assert.Equal(GlazingTypeEnum.DoubleGlazed, sash.Glazing)
        sash.Glazing = GlazingTypeEnum.Custom
        Assert.Equal(GlazingTypeEnum.Custom, sash.Glazing)

        Dim noClad = WindowDefFactory.GetStandardWindowDefs().Single(Function(w) w.Name = "Style 13")
        ' Style 13 does not take aluminium-clad PVCu. After the throw, both the material and the
        ' JambWidth of 70 are unchanged, so a refused set changes no frame parameters.
        Assert.Throws(Of ArgumentException)(Sub() noClad.Material = FrameMaterialEnum.AluminiumCladPVCu)
        Assert.Equal(FrameMaterialEnum.PVCu, noClad.Material)
        Assert.Equal(70, noClad.JambWidth.Value)

        Dim lantern = RoofLanternDefFactory.GetRoofLanternDefs().First()
        ' Lanterns refuse PVCu and keep Aluminium.
        Assert.Throws(Of ArgumentException)(Sub() lantern.Material = FrameMaterialEnum.PVCu)
        Assert.Equal(FrameMaterialEnum.Aluminium, lantern.Material)
    End Sub

    <Fact>
    Public Sub MaterialChange_AppliesDefaultFrameParameters()
        Dim window = WindowDefFactory.GetStandardWindowDefs().Single(Function(w) w.Name = "Style 137")
        ' JambWidth is edited first to show that a material change overwrites it with the
        ' material's default.
        window.JambWidth.Value = 99
        window.Material = FrameMaterialEnum.Aluminium
        ' Aluminium values for this window: cill 30, jamb depth 70, jamb width 55, overlap 0,
        ' opener frame 35, bar 55.
        Assert.Equal({30.0, 70, 55, 0, 35, 55}, {window.CillThickness.Value, window.JambDepth.Value, window.JambWidth.Value,
                     window.OpenerOverlap.Value, window.OpenerFrameThickness.Value, window.BarThickness.Value})
        ' The parameter's DefaultValue also moves to 55, not just its Value.
        Assert.Equal(55, window.JambWidth.DefaultValue)

        Dim door = DoorDefFactory.GetFrenchDoorDefs().First()
        door.Material = FrameMaterialEnum.Aluminium
        ' Aluminium values for a French door: cill 30, jamb depth 70, opener frame 80, jamb width
        ' 80, overlap 40.
        Assert.Equal({30.0, 70, 80, 80, 40}, {door.CillThickness.Value, door.JambDepth.Value, door.OpenerFrameThickness.Value,
                     door.JambWidth.Value, door.OpenerOverlap.Value})

        Dim lantern = RoofLanternDefFactory.GetRoofLanternDefs().First()
        lantern.Material = FrameMaterialEnum.Aluminium
        Assert.Equal({70.0, 99}, {lantern.FrameThickness.Value, lantern.RidgeThickness.Value})

        ' Every catalogue def stays valid in each material it supports.
        Dim defs As IEnumerable(Of FrameDef) = WindowDefFactory.GetWindowDefs().Cast(Of FrameDef)().Concat(DoorDefFactory.GetDoorDefs()).Concat(RoofLanternDefFactory.GetRoofLanternDefs())
        ' Each def is switched through its materials in turn, so each Validate also sees any
        ' parameters left by the earlier switches.
        For Each d In defs
            For Each m In d.SupportedMaterials
                d.Material = m
                Assert.True(d.Validate().IsValid, $"{d.Name} {m}")
            Next
        Next
    End Sub

    <Fact>
    Public Sub Copy_OfCatalogueAndStoredDefs_KeepsSymbolNameAndText()
        Dim window = WindowDefFactory.GetSashWindowDefs().Last()
        window.Material = FrameMaterialEnum.Softwood
        ' The width is edited so that the copies must carry edited values, not catalogue defaults.
        window.Width.Value -= 10
        Dim storedWindow = WindowDef.GetWindowDefFromBase64(window.GetWindowDefBase64())
        ' Copies of the live def and of the def decoded from Base64 must both match the original's
        ' symbol name, description and text.
        For Each c In {window.Copy(), storedWindow.Copy()}
            Assert.Equal(window.GetSymbolName(), c.GetSymbolName())
            Assert.Equal(window.GetDescription(1.4, "#ffffff", False), c.GetDescription(1.4, "#ffffff", False))
            Assert.Equal(window.ToString(), c.ToString())
            c.Width.Value += 1
            ' Changing the copy's width leaves the original's alone, so the copy does not share
            ' that parameter object.
            Assert.NotEqual(window.Width.Value, c.Width.Value)
        Next
        ' A copy of a catalogue def keeps its SupportedMaterials, unlike a copy of a stored def at
        ' the end of this test.
        Assert.Equal(window.SupportedMaterials, window.Copy().SupportedMaterials)

        Dim door = DoorDefFactory.GetBifoldDoorDefs().Last()
        door.Material = FrameMaterialEnum.Softwood
        Dim storedDoor = DoorDef.GetDoorDefFromBase64(door.GetDoorDefBase64())
        For Each c In {door.Copy(), storedDoor.Copy()}
            Assert.Equal(door.GetSymbolName(), c.GetSymbolName())
            Assert.Equal(door.GetDescription(1.4, Nothing, True), c.GetDescription(1.4, Nothing, True))
        Next

        Dim lantern = RoofLanternDefFactory.GetRoofLanternDefs().Last()
        lantern.Length.Value = 4000
        Dim storedLantern = RoofLanternDef.GetRoofLanternDefFromBase64(lantern.GetRoofLanternDefBase64())
        For Each c In {lantern.Copy(), storedLantern.Copy()}
            ' Both strings follow the Length set to 4000, and they come out the same from the live
            ' and the stored def.
            Assert.Equal("URL_6_1500_4000_70_99", c.GetSymbolName())
            Assert.Equal("Style 7 2 x 4", c.ToString())
        Next

        ' A copy of a stored def keeps "any material, any glazing".
        Dim copy = storedLantern.Copy()
        ' The decoded def has no supported lists, so its copy's lists are Nothing and the PVCu set
        ' that a catalogue lantern refuses succeeds.
        Assert.Null(copy.SupportedMaterials)
        Assert.Null(copy.SupportedGlazing)
        copy.Material = FrameMaterialEnum.PVCu
        Assert.Equal(FrameMaterialEnum.PVCu, copy.Material)
    End Sub

    <Fact>
    Public Sub DoorDescription_AndEnumWords()
        ' The invariant culture fixes the decimal point used in the numbers inside the
        ' descriptions.
        CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
        Dim door = DoorDefFactory.GetFrenchDoorDefs().First()
        door.Material = FrameMaterialEnum.Hardwood
        door.Glazing = GlazingTypeEnum.Custom
        ' With False, the custom glazing text shows the U-value passed in, and "#FF123456" is
        ' written as "#123456" with the leading FF dropped. With True on the next line, the
        ' glazing words are left out.
        Assert.Equal("Hardwood Custom glazing (1.2) French Door, #123456 French door 1800 x 2100mm", door.GetDescription(1.2, "#FF123456", False))
        Assert.Equal("Hardwood French Door, #123456 French door 1800 x 2100mm", door.GetDescription(1.2, "#123456", True))

        Assert.Equal("Double Glazed (1.4 U-value)", FrameDef.GlazingTypeEnumToWords(GlazingTypeEnum.DoubleGlazed))
        ' The 3 passed in does not appear; the non-custom types print their own fixed U-value. For
        ' Custom, 0.93 prints with one decimal as 0.9.
        Assert.Equal("Triple Glazed (1.1 U-value)", FrameDef.GlazingTypeEnumToWords(GlazingTypeEnum.TripleGlazed, 3))
        Assert.Equal("Custom glazing (0.9)", FrameDef.GlazingTypeEnumToWords(GlazingTypeEnum.Custom, 0.93))
        Assert.Equal("Aluminium Clad Softwood", FrameDef.FrameMaterialEnumToWords(FrameMaterialEnum.AluminiumCladSoftwood))
        Assert.Equal("Unknown", FrameDef.FrameMaterialEnumToWords(FrameMaterialEnum.None))
        ' Every material value must map to its own wording, so no two materials read alike.
        Dim words = [Enum].GetValues(GetType(FrameMaterialEnum)).Cast(Of FrameMaterialEnum)().Select(AddressOf FrameDef.FrameMaterialEnumToWords).ToList()
        Assert.Equal(words.Count, words.Distinct().Count())
    End Sub

    <Fact>
    Public Sub CatalogueDefs_SurviveBase64RoundTrip()
        ' The first window that has an OpenerHeight is chosen, because the test sets that
        ' parameter.
        Dim wd = WindowDefFactory.GetStandardWindowDefs().First(Function(x) x.OpenerHeight IsNot Nothing)
        wd.Material = FrameMaterialEnum.AluminiumCladSoftwood
        wd.Width.Value = 1234
        wd.OpenerHeight.Value = 456
        Dim wd2 = WindowDef.GetWindowDefFromBase64(wd.GetWindowDefBase64())
        Assert.Equal(1234, wd2.Width.Value)
        Assert.Equal(456, wd2.OpenerHeight.Value)
        ' MaxValue survives the round trip, so limits are stored as well as values.
        Assert.Equal(wd.Width.MaxValue, wd2.Width.MaxValue)
        Assert.Equal(wd.LibraryId, wd2.LibraryId)
        Assert.Equal(wd.Material, wd2.Material)
        Assert.Equal(wd.GetSymbolName(), wd2.GetSymbolName())

        Dim dd = DoorDefFactory.GetDoorDefs().First()
        dd.Material = FrameMaterialEnum.Hardwood
        dd.Width.Value = dd.Width.MinValue + 10
        Dim dd2 = DoorDef.GetDoorDefFromBase64(dd.GetDoorDefBase64())
        Assert.Equal(dd.Width.Value, dd2.Width.Value)
        Assert.Equal(dd.LibraryId, dd2.LibraryId)
        Assert.Equal(dd.Material, dd2.Material)
        Assert.Equal(dd.GetSymbolName(), dd2.GetSymbolName())
        dd.ParametricDoorElevationStyle = ParametricDoorElevationStyleEnum.GarageDoorPanelledGlazed
        ' The elevation style is stored as well; it is compared through ToString.
        Assert.Equal("GarageDoorPanelledGlazed", DoorDef.GetDoorDefFromBase64(dd.GetDoorDefBase64()).ParametricDoorElevationStyle.ToString())

        Dim rl = RoofLanternDefFactory.GetRoofLanternDefs().First()
        rl.Length.Value = rl.Length.Value + 10
        ' The length is edited before encoding so that the round trip must keep the changed value.
        Dim rl2 = RoofLanternDef.GetRoofLanternDefFromBase64(rl.GetRoofLanternDefBase64())
        Assert.Equal(rl.Length.Value, rl2.Length.Value)
        Assert.Equal(rl.Width.Value, rl2.Width.Value)
        Assert.Equal(rl.GetSymbolName(), rl2.GetSymbolName())
    End Sub

    <Fact>
    Public Sub CustomCollectionsAndFrameData_SurviveXml()
        Dim window = WindowDefFactory.GetStandardWindowDefs().Single(Function(w) w.Name = "Style 137")
        window.Material = FrameMaterialEnum.Hardwood
        Dim windows As New CustomWindows()
        ' The wrapper carries its own name, U-value and colour next to the def it was built from.
        windows.Windows.Add(New CustomWindowDef(window) With {.Name = "Mine", .UValue = 1.2, .CustomColour = "#AB12CD"})
        Dim door = DoorDefFactory.GetCompositeDoorDefs().First()
        Dim doors As New CustomDoors()
        doors.Doors.Add(New CustomDoorDef(door) With {.Cost = 450, .DoorMaterial = FrameMaterialEnum.Composite})
        Dim lantern = RoofLanternDefFactory.GetRoofLanternDefs().Last()
        Dim lanterns As New CustomRoofLanterns()
        lanterns.RoofLanterns.Add(New CustomRoofLanternDef(lantern) With {.Tolerance = 5})

        ' Each collection is serialised whole and read back, then its single entry is compared
        ' field by field.
        Dim w2 = XmlRoundTrip(windows).Windows.Single()
        ' The Id survives. The symbol name is read from a Copy of the decoded def.
        Assert.Equal({windows.Windows(0).Id.ToString(), "Mine", "#AB12CD", window.GetSymbolName()}, {w2.Id.ToString(), w2.Name, w2.CustomColour, w2.WindowDef.Copy().GetSymbolName()})
        Assert.Equal(FrameMaterialEnum.Hardwood, w2.WindowDef.Material)
        Dim d2 = XmlRoundTrip(doors).Doors.Single()
        Assert.Equal({450.0, door.Width.Value}, {d2.Cost, d2.DoorDef.Width.Value})
        Assert.Equal(door.GetSymbolName(), d2.DoorDef.Copy().GetSymbolName())
        Dim l2 = XmlRoundTrip(lanterns).RoofLanterns.Single()
        Assert.Equal(5, l2.Tolerance)
        Assert.Equal(lantern.GetSymbolName(), l2.RoofLanternDef.Copy().GetSymbolName())

        Dim windowData = window.GetWindowData(10)
        ' The argument to GetWindowData is added to the width: Width + 10.
        Assert.Equal(window.Width.Value + 10, windowData.Width)
        ' Create followed by GetXML must reproduce the same XML, so the data form is stable under
        ' a second round trip.
        Assert.Equal(windowData.GetXML(), WindowData.Create(windowData.GetXML()).GetXML())
        Dim doorData = door.GetDoorData()
        Assert.Equal(doorData.GetXML(), DoorData.Create(doorData.GetXML()).GetXML())
        Assert.Equal(door.ParametricDoorElevationStyle, DoorData.Create(doorData.GetXML()).ParametricElevationStyle)
    End Sub

    ''' <summary>
    ''' Serialises to a string and reads it back with the same serializer. The result is a new
    ''' object, so callers compare its fields rather than the instance.
    ''' </summary>
    Private Shared Function XmlRoundTrip(Of T)(value As T) As T
        Dim serializer As New XmlSerializer(GetType(T))
        Using writer As New StringWriter()
            serializer.Serialize(writer, value)
            Using reader As New StringReader(writer.ToString())
                Return DirectCast(serializer.Deserialize(reader), T)
            End Using
        End Using
    End Function

End Class
