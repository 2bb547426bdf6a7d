Imports GARTERO.Shared.Parametrics

Public Class FrameDefTests

    <Fact>
    Public Sub Parameter_OutOfRange_IsInvalidWithLabelAndRange()
        Dim p As New WidthParameter(1000, 400, 3000)
        Assert.True(p.Validate().IsValid)
        p.Value = 3500
        Dim result = p.Validate()
        Assert.False(result.IsValid)
        Dim message = result.ErrorMessages.Single()
        Assert.Contains("Frame Width", message)
        Assert.Contains("400", message)
        Assert.Contains("3000", message)
    End Sub

    <Fact>
    Public Sub WindowDef_WidthOverMaximum_IsInvalid()
        Dim wd = WindowDefFactory.GetStandardWindowDefs().First()
        Assert.True(wd.Validate().IsValid)
        wd.Width.Value = wd.Width.MaxValue + 1
        Dim result = wd.Validate()
        Assert.False(result.IsValid)
        Assert.Contains(result.ErrorMessages, Function(m) m.Contains(wd.Width.Label))
    End Sub

    <Fact>
    Public Sub CatalogueDefs_SurviveBase64RoundTrip()
        Dim wd = WindowDefFactory.GetStandardWindowDefs().First(Function(x) x.OpenerHeight IsNot Nothing)
        wd.Width.Value = 1234
        wd.OpenerHeight.Value = 456
        Dim wd2 = WindowDef.GetWindowDefFromBase64(wd.GetWindowDefBase64())
        Assert.Equal(1234, wd2.Width.Value)
        Assert.Equal(456, wd2.OpenerHeight.Value)
        Assert.Equal(wd.Width.MaxValue, wd2.Width.MaxValue)
        Assert.Equal(wd.LibraryId, wd2.LibraryId)

        Dim dd = DoorDefFactory.GetDoorDefs().First()
        dd.Width.Value = dd.Width.MinValue + 10
        Dim dd2 = DoorDef.GetDoorDefFromBase64(dd.GetDoorDefBase64())
        Assert.Equal(dd.Width.Value, dd2.Width.Value)
        Assert.Equal(dd.LibraryId, dd2.LibraryId)

        Dim rl = RoofLanternDefFactory.GetRoofLanternDefs().First()
        rl.Length.Value = rl.Length.Value + 10
        Dim rl2 = RoofLanternDef.GetRoofLanternDefFromBase64(rl.GetRoofLanternDefBase64())
        Assert.Equal(rl.Length.Value, rl2.Length.Value)
        Assert.Equal(rl.Width.Value, rl2.Width.Value)
    End Sub

    <Fact>
    Public Sub GetDoorDefGroups_FiltersCatalogueByGroup()
        Dim groups = DoorDefFactory.GetDoorDefGroups(True)
        Assert.NotEmpty(groups)
        For Each g In groups
            Assert.All(g.DoorDefs, Sub(d) Assert.Equal(g.DoorGroup, d.Group))
            Assert.Equal(g.DoorGroup, g.GroupDoorDef.Group)
        Next
        Assert.Contains(groups, Function(g) g.DoorDefs.Count > 1)
        Assert.All(DoorDefFactory.GetDoorDefGroups(False), Sub(g) Assert.Empty(g.DoorDefs))
    End Sub

End Class
