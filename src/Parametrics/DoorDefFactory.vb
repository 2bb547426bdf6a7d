Namespace Parametrics

    ''' <summary>
    ''' A shared-only factory for the door catalogue, its groups and the standard opening sizes per
    ''' group. Each design carries a literal LibraryId, so the same design gets the same id on every
    ''' call.
    ''' </summary>
    Public Class DoorDefFactory

        Private Const DefaultSidelightWidth As Double = 300.0

        ''' <summary>
        ''' This is the default frame height for most designs and the default opener height on the
        ''' toplight designs.
        ''' </summary>
        Private Const DoorDefaultHeight As Double = 2100.0

        ' codes
        Private Const DoorHungSideLeft As String = "LEFT"
        ''' <summary>
        ''' These codes are the only values this factory writes to DoorHungSide.
        ''' </summary>
        Private Const DoorHungSideRight As String = "RIGHT"

        ' door constraints
        Private Const DoorPanelMaxHeight As Double = 3000.0
        ''' <summary>
        ''' These are per-leaf limits. Bi-folds and sliding doors multiply the width limits by the
        ''' pane count, while single and French designs use them as they stand.
        ''' </summary>
        Private Const DoorPanelMaxWidth As Double = 2000.0
        ''' <summary>
        ''' DoorPanelMinHeight and DoorPanelMaxHeight bound two things: the frame height of every
        ''' design without a toplight, and the opener height of every design with one. A change here
        ''' therefore moves both. DoorPanelMinHeight also sets the toplight frame floor through
        ''' ToplightMinHeight + DoorPanelMinHeight, which is 1700 with the current values.
        ''' </summary>
        Private Const DoorPanelMinHeight As Double = 1500.0
        ''' <summary>
        ''' Only InitBifold and InitSlidingPatioDoor multiply this minimum by the pane count.
        ''' Everywhere else 500 is the frame minimum as it stands, including the whole double frame
        ''' of the plain and toplight French designs.
        ''' </summary>
        Private Const DoorPanelMinWidth As Double = 500.0

        ' opener constraints
        Private Const OpenerMaxWidth As Double = 5000.0
        Private Const OpenerMinWidth As Double = 200.0

        Private Const SidelightMaxWidth As Double = 2000.0
        Private Const SidelightMinWidth As Double = 200.0

        Private Const ToplightMaxHeight As Double = 1000.0
        ''' <summary>
        ''' This is read only inside the toplight frame minimums, where it is added to
        ''' DoorPanelMinHeight. No separate toplight parameter is built from it.
        ''' </summary>
        Private Const ToplightMinHeight As Double = 200.0

        ' bricks
        Private Shared ReadOnly _height16Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 16UI)
        Private Shared ReadOnly _height24Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 24UI)
        Private Shared ReadOnly _height28Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 28UI)
        Private Shared ReadOnly _height33Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 33UI)

        Private Shared ReadOnly _width10Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 10UI, False)
        Private Shared ReadOnly _width11Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 11UI, False)
        Private Shared ReadOnly _width12Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 12UI, False)
        Private Shared ReadOnly _width14Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 14UI, False)
        Private Shared ReadOnly _width15Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 15UI, False)
        Private Shared ReadOnly _width2BricksAndHalf As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 2UI, True)
        Private Shared ReadOnly _width4Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 4UI, False)
        Private Shared ReadOnly _width5Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 5UI, False)
        Private Shared ReadOnly _width6Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 6UI, False)
        Private Shared ReadOnly _width7Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 7UI, False)
        Private Shared ReadOnly _width8Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 8UI, False)
        Private Shared ReadOnly _width9Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 9UI, False)

        ' materials
        Private Shared ReadOnly _bifoldDoorMaterials As FrameMaterialEnum() = New FrameMaterialEnum() {FrameMaterialEnum.Aluminium, FrameMaterialEnum.PVCu, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}
        ''' <summary>
        ''' This is the bi-fold list without PVCu, used only for six-pane bi-folds.
        ''' </summary>
        Private Shared ReadOnly _bifoldDoorMaterialsExcluidingPVCu As FrameMaterialEnum() = New FrameMaterialEnum() {FrameMaterialEnum.Aluminium, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}
        ''' <summary>
        ''' The French list holds the same six materials in the same order as the panel and patio
        ''' lists, PVCu first. The bi-fold list has the same six with Aluminium first. Each is its
        ''' own array, so editing one family's list leaves the other families untouched.
        ''' </summary>
        Private Shared ReadOnly _frenchDoorMaterials As FrameMaterialEnum() = New FrameMaterialEnum() {FrameMaterialEnum.PVCu, FrameMaterialEnum.Aluminium, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}
        ''' <summary>
        ''' This is the only list that includes Composite. It is used by every composite design.
        ''' </summary>
        Private Shared ReadOnly _frontDoorMaterials As FrameMaterialEnum() = New FrameMaterialEnum() {FrameMaterialEnum.Composite, FrameMaterialEnum.PVCu, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood}
        ''' <summary>
        ''' All sixteen single-door Panel designs use this list, whatever their toplight, sidelight
        ''' or midrail variant.
        ''' </summary>
        Private Shared ReadOnly _panelDoorMaterials As FrameMaterialEnum() = New FrameMaterialEnum() {FrameMaterialEnum.PVCu, FrameMaterialEnum.Aluminium, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}
        ''' <summary>
        ''' Only InitSlidingPatioDoor uses this list, so the seven catalogue patio entries and the
        ''' three sliding group representatives offer the same materials.
        ''' </summary>
        Private Shared ReadOnly _patioDoorMaterials As FrameMaterialEnum() = New FrameMaterialEnum() {FrameMaterialEnum.PVCu, FrameMaterialEnum.Aluminium, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}

        ' glazing
        Private Shared ReadOnly _standardDoorGlazing As GlazingTypeEnum() = New GlazingTypeEnum() {GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.TripleGlazed, GlazingTypeEnum.Custom}

        ''' <summary>
        ''' One entry per left/right split, from 2 to 6 panes in total. Each split has its own fixed
        ''' LibraryId. Several splits share a group, e.g. (3, 0), (2, 1), (1, 2) and (0, 3) all fall
        ''' in Bifold3Panes.
        ''' </summary>
        Public Shared Function GetBifoldDoorDefs() As List(Of DoorDef)
            ' The list has twenty-four entries, ordered by total pane count and, within a count,
            ' from all-left to all-right. Two panes have only the (2, 0) and (0, 2) splits, while
            ' each larger count n lists all n + 1 splits. The six-pane entries get the list
            ' without PVCu through InitBifold. The bi-fold group representatives in
            ' GetDoorDefGroups carry ids different from these.
            Return New List(Of DoorDef) From {
                InitBifold(2, 0, New Guid("678d4112-cd47-4d08-b046-5fdc92e15999")),
                InitBifold(0, 2, New Guid("d80389ec-7a26-4e12-9569-6bee0a098fd3")),
                InitBifold(3, 0, New Guid("a7ae9a81-c545-4879-b789-aaf019c6c2bc")),
                InitBifold(2, 1, New Guid("1e85a3da-ec9f-4215-ae8a-57d6d6f7624b")),
                InitBifold(1, 2, New Guid("882821f0-8689-45e4-ac39-49721c99afcd")),
                InitBifold(0, 3, New Guid("53d95e7a-bd93-4924-9577-4c09239d3dc1")),
                InitBifold(4, 0, New Guid("e83f5aea-8aa4-4c90-9d66-d0bcf5a1cac4")),
                InitBifold(3, 1, New Guid("a378a13a-a5fa-4b1b-b15b-5936a04a4c78")),
                InitBifold(2, 2, New Guid("5954e4ba-2367-4e71-a88f-836bb1e0afeb")),
                InitBifold(1, 3, New Guid("84116c97-ea59-49f6-bb49-23eb8aec69eb")),
                InitBifold(0, 4, New Guid("e0aaac3a-280f-454b-a69c-898e0d84891d")),
                InitBifold(5, 0, New Guid("b28527a8-49d9-4543-82f9-94a7990c6021")),
                InitBifold(4, 1, New Guid("6cb58b91-9dd1-42cd-a77b-146fa61b6e2c")),
                InitBifold(3, 2, New Guid("1aceb084-41fb-4b19-927e-087490796198")),
                InitBifold(2, 3, New Guid("90beac18-6ab5-436e-9a02-86652fa2d133")),
                InitBifold(1, 4, New Guid("d11dfd5a-6cc3-468f-b71d-e51544d8ef61")),
                InitBifold(0, 5, New Guid("88db19e7-ea71-4e1d-ab03-490e11534619")),
                InitBifold(6, 0, New Guid("16c19669-ba27-4918-abd8-abfc71ece231")),
                InitBifold(5, 1, New Guid("cb62e550-62fd-40e3-801c-5c1147b443c7")),
                InitBifold(4, 2, New Guid("b50ee82c-1bcd-415b-9330-8c0dcb9bf8be")),
                InitBifold(3, 3, New Guid("aa94be0e-af37-41fc-a1db-3908ebf0f2b5")),
                InitBifold(2, 4, New Guid("499caa64-248d-470b-bef9-30e3712f8e3a")),
                InitBifold(1, 5, New Guid("7ab75464-82e8-4f72-b559-7c07840fe786")),
                InitBifold(0, 6, New Guid("ae2c8fb7-2357-4cb6-ad01-81fbae433b81"))
            }
        End Function

        ''' <summary>
        ''' Each composite entry pairs an elevation style with the group of the same name. The three
        ''' Flipped entries reuse the HCVisionPanel, LongVisionPanelType1 and LongVisionPanelType2
        ''' styles with flipDoor True, their own group and their own id.
        ''' </summary>
        Public Shared Function GetCompositeDoorDefs() As List(Of DoorDef)
            ' The list has thirty-eight entries, each built by InitCompositeDoor, which derives
            ' the display name and the costing name from the elevation style. The order here is
            ' not the order of the groups in GetCompositeDoorDefGroups. A composite library id
            ' belongs either to a catalogue entry here or to a group representative there, because
            ' the two sets of ids differ.
            Return New List(Of DoorDef) From {
                InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType1, DoorDef.DoorGroupEnum.Composite_FourPanelType1, New Guid("70937661-21d4-4bf6-80da-3b077b53d8c9")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType1GlassUpperPanel, DoorDef.DoorGroupEnum.Composite_FourPanelType1GlassUpperPanel, New Guid("dfc09545-9243-4864-b326-f93901ac003f")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType2, DoorDef.DoorGroupEnum.Composite_FourPanelType2, New Guid("1624de29-804f-4c40-b7a3-cdf2a258565d")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.Georgian, DoorDef.DoorGroupEnum.Composite_Georgian, New Guid("8a2cf77a-cf0f-4d34-b132-284e99d2392c")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.GeorgianBarThreeGlazed, DoorDef.DoorGroupEnum.Composite_GeorgianBarThreeGlazed, New Guid("44b9c7b3-7103-48d8-858c-6c1c5fd0b38e")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.GeorgianNoBar, DoorDef.DoorGroupEnum.Composite_GeorgianNoBar, New Guid("fe8a394d-8b01-4d6f-9398-b45d82348776")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.Georgian3Glazed, DoorDef.DoorGroupEnum.Composite_Georgian3Glazed, New Guid("5a1a4d33-8289-4348-8fde-6cccfa310473")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType1, DoorDef.DoorGroupEnum.Composite_HalfGlassType1, New Guid("4c8d621c-0b82-4d72-b72e-f0f4080c8578")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType2, DoorDef.DoorGroupEnum.Composite_HalfGlassType2, New Guid("4bca1acc-c205-46d4-adf5-79ec04df7976")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType3, DoorDef.DoorGroupEnum.Composite_HalfGlassType3, New Guid("69a9a5b0-f0e8-44af-abdb-035748ba762e")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType4, DoorDef.DoorGroupEnum.Composite_HalfGlassType4, New Guid("248e6521-d966-4c51-bb55-c586b6df9c3c")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.HCVisionPanel, DoorDef.DoorGroupEnum.Composite_HCVisionPanel, New Guid("a7ad24ac-abac-48ec-b3a1-8ccb1222fb7c")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType1, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType1, New Guid("67cda660-594f-4eb2-b6c2-439621821747")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType2, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType2, New Guid("78626009-5d90-49b2-bfa3-a91b30e75085")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.HCVisionPanel, DoorDef.DoorGroupEnum.Composite_HCVisionPanelFlipped, New Guid("5d444b24-7e99-49f0-9fd3-a2bbc0190632"), True),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType1, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType1Flipped, New Guid("40859562-fd7e-4272-b811-b79465190657"), True),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType2, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType2Flipped, New Guid("2fbeaae5-8fae-45fd-9f56-8540e007845a"), True),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.Louvered, DoorDef.DoorGroupEnum.Composite_Louvered, New Guid("b6026087-ee60-4cf5-b283-e453782639b0")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.PlainPanel, DoorDef.DoorGroupEnum.Composite_PlainPanel, New Guid("ddef0e3a-78e9-469a-9277-7191ce1fd624")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.RoundVisionPanel, DoorDef.DoorGroupEnum.Composite_RoundVisionPanel, New Guid("5f2fb39f-54b7-46f0-b889-2b615fbb1dba")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SinglePanelGlass, DoorDef.DoorGroupEnum.Composite_SinglePanelGlass, New Guid("8c881773-cf86-4f73-8405-c10277a97cf4")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1, DoorDef.DoorGroupEnum.Composite_SixPanelType1, New Guid("7005c507-2017-4410-95c6-297900f5409d")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1Glazed2, DoorDef.DoorGroupEnum.Composite_SixPanelType1Glazed2, New Guid("6d36593e-f74c-4a7e-9a7b-955f9c80fb96")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1Glazed4, DoorDef.DoorGroupEnum.Composite_SixPanelType1Glazed4, New Guid("b1489c15-6a01-4669-9b86-7e669b1eabfa")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2, DoorDef.DoorGroupEnum.Composite_SixPanelType2, New Guid("fb9beaa6-ffcb-4671-91ec-266bd37eec06")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2Glazed2, DoorDef.DoorGroupEnum.Composite_SixPanelType2Glazed2, New Guid("062833d0-23c6-4e94-8b87-117c9839aa08")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2Glazed4, DoorDef.DoorGroupEnum.Composite_SixPanelType2Glazed4, New Guid("83ea6e10-8327-4361-893d-6af1ec896c71")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.Stable, DoorDef.DoorGroupEnum.Composite_Stable, New Guid("84e9ed69-de0b-4482-a3ab-9c6aaab1d7b8")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelGlass, DoorDef.DoorGroupEnum.Composite_TwoPanelGlass, New Guid("71b1e45f-90d4-45bc-8745-d5f7c20c9577")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType1GlassUpperPanel, DoorDef.DoorGroupEnum.Composite_TwoPanelType1GlassUpperPanel, New Guid("f81a6ffa-035d-4fb7-86b1-f891ac7fcb6e")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType1, DoorDef.DoorGroupEnum.Composite_TwoPanelType1, New Guid("3b703701-e90f-4529-971e-80df843a14fe")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2Glass, DoorDef.DoorGroupEnum.Composite_TwoPanelType2Glass, New Guid("74567f3f-b9ea-4b30-b0e0-9c19c6128712")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2GlassUpperPanel, DoorDef.DoorGroupEnum.Composite_TwoPanelType2GlassUpperPanel, New Guid("415bcd49-4f14-433d-a596-923b84ab6353")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2, DoorDef.DoorGroupEnum.Composite_TwoPanelType2, New Guid("7963a4e3-c8da-4ec3-93f3-46635d63eaea")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.VisionPanel, DoorDef.DoorGroupEnum.Composite_VisionPanel, New Guid("81b06e23-3d96-467c-9aea-bc317b01c980")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType2HalfGlazed, DoorDef.DoorGroupEnum.Composite_FourPanelType2HalfGlazed, New Guid("ee04c6f8-ac81-4bbb-bfbd-dacc75959472")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.WoodPlank, DoorDef.DoorGroupEnum.Composite_WoodPlank, New Guid("96213b5e-451a-4324-a723-e5eca72bd1c7")),
                InitCompositeDoor(ParametricDoorElevationStyleEnum.WoodPlankWithVisionPanel, DoorDef.DoorGroupEnum.Composite_WoodPlankWithVisionPanel, New Guid("b7b79709-e2f6-445e-9424-8470f82ecf20"))
            }
        End Function

        ''' <summary>
        ''' Returns eighteen non-composite groups, in the order bi-fold, sliding patio, French and
        ''' single-panel, followed by the composite groups. Each DoorDefGroup gets a group value, a
        ''' freshly built representative DoorDef, the candidate list and a description string. The
        ''' bi-fold and sliding representatives are separate designs with their own ids. The French
        ''' and single-panel representatives come from the same Init functions as catalogue entries.
        ''' </summary>
        Public Shared Function GetDoorDefGroups(ByVal populateDoorDefs As Boolean) As List(Of DoorDefGroup)
            ' The representatives below are built whichever way the flag is set; only the
            ' candidate list depends on it. A False call therefore still runs every Init function
            ' the representatives need, and can throw from the same group and name lookups as a
            ' full build.
            Dim doorDefs As New List(Of DoorDef)
            ' With False, every group receives an empty candidate list. With True, the full
            ' catalogue is built once here and the same list instance goes to every group below.
            If populateDoorDefs Then doorDefs = GetDoorDefs()

            ' create groupings
            Dim groups As New List(Of DoorDefGroup) From {
                New DoorDefGroup(DoorDef.DoorGroupEnum.Bifold2Panes, InitBifold(2, 0, New Guid("b2307374-adb4-4418-8bf9-00202943ddc7")), doorDefs, "Bi-fold door with 2 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Bifold3Panes, InitBifold(3, 0, New Guid("318fbba7-2b84-4a25-9557-67d9efffd62a")), doorDefs, "Bi-fold door with 3 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Bifold4Panes, InitBifold(4, 0, New Guid("fdafeb3b-4b38-4c97-a808-d08501f832b9")), doorDefs, "Bi-fold door with 4 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Bifold5Panes, InitBifold(5, 0, New Guid("47a4d843-301c-4f79-8f2f-d1b8314ec429")), doorDefs, "Bi-fold door with 5 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Bifold6Panes, InitBifold(6, 0, New Guid("df83c10b-2f2e-4510-a181-4d36fba1772a")), doorDefs, "Bi-fold door with 6 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SlidingPatio2Panes, InitSlidingPatioDoor(2, 0, 1, SlidingDoorDirectionEnum.Both, New Guid("3faf1a1c-8128-4d53-87d9-cfd84285464d")), doorDefs, "Sliding patio door with 2 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SlidingPatio3Panes, InitSlidingPatioDoor(3, 1, 1, SlidingDoorDirectionEnum.Both, New Guid("1f6bb093-d60b-447b-9db3-ef35ea4e4f13")), doorDefs, "Sliding patio door with 3 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SlidingPatio4Panes, InitSlidingPatioDoor(4, 1, 1, SlidingDoorDirectionEnum.Both, New Guid("35d98a0e-e8fc-449c-8a78-8ca0d261d171")), doorDefs, "Sliding patio door with 4 panes"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.French, InitFrenchDoor(), doorDefs, "French doors"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.FrenchWithToplight, InitFrenchDoorWithToplight(), doorDefs, "French door with toplight"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.FrenchWithSidelightLeft, InitFrenchDoorWithLeftSidelight(), doorDefs, "French door with left sidelight"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.FrenchWithSidelightRight, InitFrenchDoorWithRightSidelight(), doorDefs, "French door with right sidelight"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.FrenchWithSidelights, InitFrenchDoorWithSidelights(), doorDefs, "French door with sidelights"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SinglePanelGlassDoor, InitSinglePanelDoorLeft(), doorDefs, "Single panel door"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight, InitSinglePanelDoorLeftWithToplight(), doorDefs, "Single panel door with toplight"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelights, InitSinglePanelGlassDoorLeftWithSidelights(), doorDefs, "Single panel door with sidelights"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightLeft, InitSinglePanelGlassDoorLeftWithLeftSidelight(), doorDefs, "Single panel door with left sidelight"),
                New DoorDefGroup(DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightRight, InitSinglePanelGlassDoorLeftWithRightSidelight(), doorDefs, "Single panel door with right sidelight")
            }
            ' Composite groups follow all the other groups in the returned list.
            groups.AddRange(GetCompositeDoorDefGroups(doorDefs))

            ' Nothing is cached between calls. Each call builds new groups and new representatives
            ' and, with True, a new catalogue.
            Return groups
        End Function

        ''' <summary>
        ''' Flipped groups reuse the unflipped elevation style and description. Only the group
        ''' value, FlipDoor = True and the library id differ. Each representative has an id of its
        ''' own, separate from the catalogue entries in GetCompositeDoorDefs.
        ''' </summary>
        Private Shared Function GetCompositeDoorDefGroups(possibleDoorDefs As List(Of DoorDef)) As IEnumerable(Of DoorDefGroup)
            ' Every element passes the same possibleDoorDefs instance, so each composite group
            ' shares one candidate list with the non-composite groups. The order of this array
            ' sets the order in which callers of GetDoorDefGroups see the composite groups. Only
            ' the three Flipped groups pass flipDoor True; every other representative leaves
            ' FlipDoor as the DoorDef constructor set it.
            Return New DoorDefGroup() {
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_PlainPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.PlainPanel, DoorDef.DoorGroupEnum.Composite_PlainPanel, New Guid("52471357-3c26-4ac6-81f0-16f805cc5e5a")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.PlainPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_VisionPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.VisionPanel, DoorDef.DoorGroupEnum.Composite_VisionPanel, New Guid("ffba3ece-28c7-434b-97d0-034dca2368a5")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.VisionPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_RoundVisionPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.RoundVisionPanel, DoorDef.DoorGroupEnum.Composite_RoundVisionPanel, New Guid("ca347e04-1b81-4667-9415-e437fd6da48d")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.RoundVisionPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_LongVisionPanelType1, InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType1, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType1, New Guid("444fb537-2ebd-4364-acaa-f08aa7ba12f7")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType1)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_LongVisionPanelType1Flipped, InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType1, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType1Flipped, New Guid("37110ce6-dcd3-49d3-8127-1b0e7976cd0f"), True), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType1)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_LongVisionPanelType2, InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType2, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType2, New Guid("eccf84d6-be09-4955-9ddb-f2f2cd0a7170")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_LongVisionPanelType2Flipped, InitCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType2, DoorDef.DoorGroupEnum.Composite_LongVisionPanelType2Flipped, New Guid("6ce6e08c-3b87-446f-bdc9-4775c922af19"), True), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.LongVisionPanelType2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_HCVisionPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.HCVisionPanel, DoorDef.DoorGroupEnum.Composite_HCVisionPanel, New Guid("4492c3c4-c686-4bd7-aba4-9c969303267e")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.HCVisionPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_HCVisionPanelFlipped, InitCompositeDoor(ParametricDoorElevationStyleEnum.HCVisionPanel, DoorDef.DoorGroupEnum.Composite_HCVisionPanelFlipped, New Guid("43645b44-d6df-4aff-96ff-3f78b58ed03d"), True), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.HCVisionPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SinglePanelGlass, InitCompositeDoor(ParametricDoorElevationStyleEnum.SinglePanelGlass, DoorDef.DoorGroupEnum.Composite_SinglePanelGlass, New Guid("cd0a819c-03ee-4077-a67c-83accb4e271a")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SinglePanelGlass)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_TwoPanelType1, InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType1, DoorDef.DoorGroupEnum.Composite_TwoPanelType1, New Guid("72a0659b-c227-4003-9452-0e3af0d94b35")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType1)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_TwoPanelType1GlassUpperPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType1GlassUpperPanel, DoorDef.DoorGroupEnum.Composite_TwoPanelType1GlassUpperPanel, New Guid("bc81876b-dc6c-4539-a792-bb252a84c217")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType1GlassUpperPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_TwoPanelGlass, InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelGlass, DoorDef.DoorGroupEnum.Composite_TwoPanelGlass, New Guid("595d10e2-6865-4bcf-9a00-dac6b4308791")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelGlass)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_TwoPanelType2, InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2, DoorDef.DoorGroupEnum.Composite_TwoPanelType2, New Guid("f871cac8-719f-4e73-ad14-2dc7b0bbf19a")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_TwoPanelType2GlassUpperPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2GlassUpperPanel, DoorDef.DoorGroupEnum.Composite_TwoPanelType2GlassUpperPanel, New Guid("e67ae902-dbf8-451d-a2fa-b8309e783379")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2GlassUpperPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_TwoPanelType2Glass, InitCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2Glass, DoorDef.DoorGroupEnum.Composite_TwoPanelType2Glass, New Guid("a8be0a9b-38e5-4920-be8d-3a9dfb295d52")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.TwoPanelType2Glass)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_HalfGlassType1, InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType1, DoorDef.DoorGroupEnum.Composite_HalfGlassType1, New Guid("032b4549-d0fc-4d2e-83c7-633e15ab111f")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType1)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_HalfGlassType2, InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType2, DoorDef.DoorGroupEnum.Composite_HalfGlassType2, New Guid("12801a53-b45a-48a7-9f30-ec931f5acc24")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_FourPanelType1, InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType1, DoorDef.DoorGroupEnum.Composite_FourPanelType1, New Guid("5390528e-7977-465d-a303-a22edfda565e")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType1)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_FourPanelType1GlassUpperPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType1GlassUpperPanel, DoorDef.DoorGroupEnum.Composite_FourPanelType1GlassUpperPanel, New Guid("cc2e5029-2e95-4c6f-b19f-78f0058e8c84")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType1GlassUpperPanel)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_FourPanelType2, InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType2, DoorDef.DoorGroupEnum.Composite_FourPanelType2, New Guid("48511c18-b9dd-46ea-9796-d3645d26f1e9")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_FourPanelType2HalfGlazed, InitCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType2HalfGlazed, DoorDef.DoorGroupEnum.Composite_FourPanelType2HalfGlazed, New Guid("30a0908b-8b46-40ea-938a-e0f7b8299710")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.FourPanelType2HalfGlazed)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_HalfGlassType3, InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType3, DoorDef.DoorGroupEnum.Composite_HalfGlassType3, New Guid("f88b9bf5-8e34-4546-b12e-498593a4b718")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType3)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_HalfGlassType4, InitCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType4, DoorDef.DoorGroupEnum.Composite_HalfGlassType4, New Guid("da41cefd-4183-43ed-8711-ecdcca6af0ce")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.HalfGlassType4)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_Georgian, InitCompositeDoor(ParametricDoorElevationStyleEnum.Georgian, DoorDef.DoorGroupEnum.Composite_Georgian, New Guid("df1cfdd9-5e19-4d69-9301-ddaa82877e09")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.Georgian)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_GeorgianBarThreeGlazed, InitCompositeDoor(ParametricDoorElevationStyleEnum.GeorgianBarThreeGlazed, DoorDef.DoorGroupEnum.Composite_GeorgianBarThreeGlazed, New Guid("27dc9570-fd68-4908-b5c2-ea0931271cb8")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.GeorgianBarThreeGlazed)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_GeorgianNoBar, InitCompositeDoor(ParametricDoorElevationStyleEnum.GeorgianNoBar, DoorDef.DoorGroupEnum.Composite_GeorgianNoBar, New Guid("6b42cba9-4a44-46f1-b03c-9be8bd6b4914")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.GeorgianNoBar)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_Georgian3Glazed, InitCompositeDoor(ParametricDoorElevationStyleEnum.Georgian3Glazed, DoorDef.DoorGroupEnum.Composite_Georgian3Glazed, New Guid("2e3caa8b-31b2-42ec-babe-6575850bf672")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.Georgian3Glazed)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SixPanelType1, InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1, DoorDef.DoorGroupEnum.Composite_SixPanelType1, New Guid("12224c95-b8de-4115-ae2a-1af74b20a8b5")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SixPanelType1Glazed2, InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1Glazed2, DoorDef.DoorGroupEnum.Composite_SixPanelType1Glazed2, New Guid("13913041-c09e-4f1f-8eaa-b85ecf2e724c")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1Glazed2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SixPanelType1Glazed4, InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1Glazed4, DoorDef.DoorGroupEnum.Composite_SixPanelType1Glazed4, New Guid("34f2e050-ffce-4eaf-b461-3161c7d1d6b2")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType1Glazed4)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SixPanelType2, InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2, DoorDef.DoorGroupEnum.Composite_SixPanelType2, New Guid("7dd2f0bd-48a6-4b40-95e6-9d72ee29ebe4")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SixPanelType2Glazed2, InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2Glazed2, DoorDef.DoorGroupEnum.Composite_SixPanelType2Glazed2, New Guid("543e5a8a-7e2e-42aa-bd6d-b3f28f9a20bd")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2Glazed2)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_SixPanelType2Glazed4, InitCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2Glazed4, DoorDef.DoorGroupEnum.Composite_SixPanelType2Glazed4, New Guid("ad63105c-0691-4132-ab60-965089720fa8")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.SixPanelType2Glazed4)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_WoodPlank, InitCompositeDoor(ParametricDoorElevationStyleEnum.WoodPlank, DoorDef.DoorGroupEnum.Composite_WoodPlank, New Guid("f6cb5b6c-8d43-4b76-9408-c4c8e3f6691d")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.WoodPlank)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_Stable, InitCompositeDoor(ParametricDoorElevationStyleEnum.Stable, DoorDef.DoorGroupEnum.Composite_Stable, New Guid("4f99b2f5-1ac0-417b-b83b-cfa65a3c41e8")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.Stable)),
                New DoorDefGroup(DoorDef.DoorGroupEnum.Composite_WoodPlankWithVisionPanel, InitCompositeDoor(ParametricDoorElevationStyleEnum.WoodPlankWithVisionPanel, DoorDef.DoorGroupEnum.Composite_WoodPlankWithVisionPanel, New Guid("9d376598-42de-4909-a0d4-db7267f9e1cf")), possibleDoorDefs, GetNameForCompositeDoor(ParametricDoorElevationStyleEnum.WoodPlankWithVisionPanel))
            }
        End Function

        ''' <summary>
        ''' Collects 24 bi-fold, 7 sliding patio, 10 French, 38 composite and 16 panel designs, 95
        ''' in all. Concat is lazy, but ToList forces every family builder to run here. A
        ''' NotImplementedException from any group or name lookup therefore surfaces from this call,
        ''' and no partial list is returned.
        ''' </summary>
        Public Shared Function GetDoorDefs() As List(Of DoorDef)
            ' container
            Dim doorDefs As New List(Of DoorDef)
            ' Every call builds new DoorDef objects. The catalogue order is bi-fold, sliding
            ' patio, French, composite, then panel. The factory hands the same static material and
            ' glazing arrays to every DoorDef it builds.
            doorDefs = GetBifoldDoorDefs().Concat(GetSlidingPatioDoorDefs()).Concat(GetFrenchDoorDefs()).Concat(GetCompositeDoorDefs()).Concat(GetPanelDoorDefs()).ToList()
            ' Returns a new list on each call, so callers may add, remove or reorder entries
            ' without changing what later calls produce.
            Return doorDefs
        End Function

        ''' <summary>
        ''' Each plain French design is followed by its midrail twin. Both members of a pair fall in
        ''' the same group, so a group's candidate list holds both.
        ''' </summary>
        Public Shared Function GetFrenchDoorDefs() As List(Of DoorDef)
            ' Within each pair, both entries share width, height, opener parameters, materials and
            ' group. They differ in label, elevation style, costing name and id, and the midrail
            ' twin adds BarThickness. In the toplight pair the plain design also carries a bar
            ' thickness, so both entries have one.
            Return New List(Of DoorDef) From {
                InitFrenchDoor(),
                InitFrenchDoorWithBars(),
                InitFrenchDoorWithToplight(),
                InitFrenchDoorWithToplightAndBars(),
                InitFrenchDoorWithSidelights(),
                InitFrenchDoorWithSidelightsAndBars(),
                InitFrenchDoorWithLeftSidelight(),
                InitFrenchDoorWithLeftSidelightAndBars(),
                InitFrenchDoorWithRightSidelight(),
                InitFrenchDoorWithRightSidelightAndBars()
            }
        End Function

        ''' <summary>
        ''' Each single-door design has a left-hung and a right-hung version. The hung side is set
        ''' by the Init function, not by the elevation style alone.
        ''' </summary>
        Public Shared Function GetPanelDoorDefs() As List(Of DoorDef)
            ' Eight entries are hung LEFT and eight RIGHT. The order is: the three left doors
            ' without toplight or sidelight, the matching three right doors, the four toplight
            ' designs, then the six sidelight designs. The plain, midrail and panel-below-midrail
            ' doors all fall in the SinglePanelGlassDoor group, so that group's candidates include
            ' six designs.
            Return New List(Of DoorDef) From {
                InitSinglePanelDoorLeft(),
                InitSinglePanelDoorLeftWithMidrail(),
                InitSinglePanelDoorLeftWithPanelBelowMidrail(),
                InitSinglePanelDoorRight(),
                InitSinglePanelDoorRightWithMidrail(),
                InitSinglePanelGlassDoorRightWithPanelBelowMidrail(),
                InitSinglePanelDoorLeftWithToplight(),
                InitSinglePanelDoorRightWithToplight(),
                InitSinglePanelDoorLeftWithMidrailAndToplight(),
                InitSinglePanelDoorRightWithMidrailAndToplight(),
                InitSinglePanelGlassDoorLeftWithRightSidelight(),
                InitSinglePanelGlassDoorLeftWithLeftSidelight(),
                InitSinglePanelGlassDoorRightWithLeftSidelight(),
                InitSinglePanelGlassDoorRightWithRightSidelight(),
                InitSinglePanelGlassDoorLeftWithSidelights(),
                InitSinglePanelGlassDoorRightWithSidelights()
            }
        End Function

        ''' <summary>
        ''' Each entry is a pane count plus the left and right counts and a slide direction. Four
        ''' panes appear only with Both. The last argument is the costing name shared by designs
        ''' with the same pane count.
        ''' </summary>
        Public Shared Function GetSlidingPatioDoorDefs() As List(Of DoorDef)
            ' Labels depend only on direction and pane count. (3, 1, 1, Left) and (3, 2, 0, Left)
            ' therefore share the Description "3 pane patio door with centre sliding left". For
            ' every entry, panes - leftPanes - rightPanes is 1 or 2, which is the value the
            ' door-type test in InitSlidingPatioDoor reads.
            Return New List(Of DoorDef) From {
                InitSlidingPatioDoor(2, 1, 0, SlidingDoorDirectionEnum.Left, New Guid("08d0bea3-8d65-47e7-b824-7652514f44f9"), "Two pane patio"),
                InitSlidingPatioDoor(2, 0, 1, SlidingDoorDirectionEnum.Right, New Guid("4dcd1c32-6a8b-4fd2-9a67-8b9edb608ee0"), "Two pane patio"),
                InitSlidingPatioDoor(3, 1, 1, SlidingDoorDirectionEnum.Left, New Guid("b700da01-19c6-441b-99e0-429095f78ffc"), "Three pane patio"),
                InitSlidingPatioDoor(3, 1, 1, SlidingDoorDirectionEnum.Right, New Guid("12a0f5ca-4946-4204-bd21-dfa47f1af07d"), "Three pane patio"),
                InitSlidingPatioDoor(3, 2, 0, SlidingDoorDirectionEnum.Left, New Guid("fc23c216-876d-4944-8e8b-7f49d83d9c89"), "Three pane patio"),
                InitSlidingPatioDoor(3, 0, 2, SlidingDoorDirectionEnum.Right, New Guid("c40d2e43-066e-4f79-b6da-43ef1f508619"), "Three pane patio"),
                InitSlidingPatioDoor(4, 1, 1, SlidingDoorDirectionEnum.Both, New Guid("b807b8b8-f15b-49ce-a066-c75e712725c2"), "Four pane patio")
            }
        End Function

        Public Shared Function GetStandardDoorDefs() As List(Of DoorDef)
            Return New List(Of DoorDef)
        End Function

        ''' <summary>
        ''' Material and tolerance matter only for composite groups. The tolerance is added only for
        ''' Hardwood or Softwood. With a tolerance of 10, timber gives 1991 and 2042, while other
        ''' materials always give 2070 and 2100 whatever tolerance is passed. Non-composite groups
        ''' ignore both material and tolerance.
        ''' </summary>
        Public Shared Function GetStandardOpeningHeightsForDoorGroup(ByVal doorGroup As DoorDef.DoorGroupEnum, ByVal material As FrameMaterialEnum, ByVal toleranceForTimberCompositeDoors As Double) As IEnumerable(Of Double)

            ' Every branch below assigns this variable, so a new branch must assign it too or the
            ' method returns Nothing.
            Dim heights As IEnumerable(Of Double)
            ' The composite test runs first. A composite group therefore never reaches the Select
            ' below, and the material check applies only to composite groups.
            If IsDoorGroupComposite(doorGroup) Then
                If material = FrameMaterialEnum.Hardwood OrElse material = FrameMaterialEnum.Softwood Then
                    ' The tolerance is added as given, with no range check. A tolerance of 0 gives
                    ' 1981 and 2032, and -5 gives 1976 and 2027.
                    heights = {1981 + toleranceForTimberCompositeDoors, 2032 + toleranceForTimberCompositeDoors}
                Else
                    ' The second value is DoorDefaultHeight, so changing that constant moves this
                    ' standard height together with every default frame and opener height built
                    ' from it.
                    heights = {2070.0, DoorDefaultHeight}
                End If

            Else
                Select Case doorGroup
                    ' Toplight groups get 2450, the same as the default frame height in the
                    ' toplight Init functions. Every other non-composite group gets the single
                    ' value 2100.
                    Case DoorDef.DoorGroupEnum.FrenchWithToplight, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight
                        ' 2450 lies within the 1700 to 4000 frame range that the toplight Init
                        ' functions set, and it equals their default frame height.
                        heights = {2450.0}
                    Case Else
                        ' Bi-folds, sliding doors, the sidelight groups and the plain French and
                        ' single-panel groups all receive this one height.
                        heights = {DoorDefaultHeight}
                End Select
            End If

            ' Each branch builds a new array literal, so the caller gets its own sequence on every
            ' call.
            Return heights
        End Function

        ''' <summary>
        ''' Composite timber widths take the tolerance on each base size. With a tolerance of 6 they
        ''' are 768, 819, 844 and 921. Other composite materials use the fixed set 855, 905, 930 and
        ''' 1008, and 930 is also the default width in InitCompositeDoor.
        ''' </summary>
        Public Shared Function GetStandardOpeningWidthsForDoorGroup(ByVal doorGroup As DoorDef.DoorGroupEnum, ByVal material As FrameMaterialEnum, ByVal toleranceForTimberCompositeDoors As Double) As IEnumerable(Of Double)

            Dim widths As IEnumerable(Of Double)
            If IsDoorGroupComposite(doorGroup) Then
                ' Only Hardwood and Softwood take the tolerance. Composite, PVCu and every other
                ' material use the fixed set below.
                If material = FrameMaterialEnum.Hardwood OrElse material = FrameMaterialEnum.Softwood Then
                    ' Each base size is shifted by the same amount, never scaled. A tolerance of 0
                    ' leaves 762, 813, 838 and 915, and the values stay in ascending order for any
                    ' tolerance.
                    widths = {762 + toleranceForTimberCompositeDoors,
                              813 + toleranceForTimberCompositeDoors,
                              838 + toleranceForTimberCompositeDoors,
                              915 + toleranceForTimberCompositeDoors}
                Else
                    ' These four values ignore the tolerance argument entirely, whatever the
                    ' caller passes.
                    widths = {855.0, 905.0, 930.0, 1008.0}
                End If

            Else
                ' Non-composite widths depend only on the group; material and tolerance are not
                ' read in this branch.
                Select Case doorGroup
                    Case DoorDef.DoorGroupEnum.Bifold2Panes
                        ' The sizes step by 150 and all lie inside the 1000 to 4000 range that
                        ' InitBifold gives two panes. The two-pane default of 1800 is in this
                        ' list.
                        widths = {1650.0, 1800.0, 1950.0}
                    Case DoorDef.DoorGroupEnum.Bifold3Panes
                        ' The sizes step by 300 within the 1500 to 6000 three-pane range. The
                        ' default of 2700 is the middle value.
                        widths = {2400.0, 2700.0, 3000.0}
                    Case DoorDef.DoorGroupEnum.Bifold4Panes
                        ' The sizes lie within the 2000 to 8000 four-pane range, and the default
                        ' of 3600 is the middle value.
                        widths = {3300.0, 3600.0, 3900.0}
                    Case DoorDef.DoorGroupEnum.Bifold5Panes
                        ' 3900 is also a four-pane size, so a width alone does not tell which
                        ' bi-fold group a standard opening belongs to. The five-pane default of
                        ' 4500 is in this list.
                        widths = {3900.0, 4200.0, 4500.0, 4800.0}
                    Case DoorDef.DoorGroupEnum.Bifold6Panes
                        ' 4800 is also a five-pane size. The six-pane range is 3000 to 12000, and
                        ' the default of 5400 is in this list.
                        widths = {4800.0, 5100.0, 5400.0, 5700.0, 6000.0}
                    Case DoorDef.DoorGroupEnum.French
                        ' 1800 is the default frame width of both plain French designs, and all
                        ' three values lie within their 500 to 2000 frame range.
                        widths = {1200.0, 1500.0, 1800.0}
                    Case DoorDef.DoorGroupEnum.FrenchWithSidelightLeft
                        ' The three French sidelight groups share this list. 2100 is the default
                        ' of the single-sidelight designs, and all three sizes fit both their 700
                        ' to 4000 range and the 900 to 6000 range of the two-sidelight designs,
                        ' whose default is 2400.
                        widths = {2100.0, 2400.0, 2700.0}
                    Case DoorDef.DoorGroupEnum.FrenchWithSidelightRight
                        widths = {2100.0, 2400.0, 2700.0}
                    Case DoorDef.DoorGroupEnum.FrenchWithSidelights
                        widths = {2100.0, 2400.0, 2700.0}
                    Case DoorDef.DoorGroupEnum.FrenchWithToplight
                        ' The toplight group reuses the plain French sizes. The toplight designs
                        ' also default to 1800, within their 500 to 4000 range.
                        widths = {1200.0, 1500.0, 1800.0}
                    Case DoorDef.DoorGroupEnum.SinglePanelGlassDoor
                        ' This single size is the 900 default of every single-panel design without
                        ' sidelights.
                        widths = {900.0}
                    Case DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightLeft
                        ' The single-sidelight designs default to 1500 and the two-sidelight
                        ' designs to 1800. Both defaults appear in this list, which the three
                        ' single-door sidelight groups share.
                        widths = {1200.0, 1500.0, 1800.0}
                    Case DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightRight
                        widths = {1200.0, 1500.0, 1800.0}
                    Case DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelights
                        widths = {1200.0, 1500.0, 1800.0}
                    Case DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight
                        ' The single-door toplight group reuses the one 900 size.
                        widths = {900.0}
                    Case DoorDef.DoorGroupEnum.SlidingPatio2Panes
                        ' InitSlidingPatioDoor gives two panes a range of 1000 to 4000 with a
                        ' default of 2400, which is in this list.
                        widths = {1500.0, 1800.0, 2100.0, 2400.0, 2700.0}
                    Case DoorDef.DoorGroupEnum.SlidingPatio3Panes
                        ' Three panes range from 1500 to 6000 with a default of 3600, which is in
                        ' this list.
                        widths = {2400.0, 2700.0, 3000.0, 3300.0, 3600.0, 3900.0, 4200.0}
                    Case DoorDef.DoorGroupEnum.SlidingPatio4Panes
                        ' Four panes range from 2000 to 8000 with a default of 4800, which is in
                        ' this list.
                        widths = {3000.0, 3300.0, 3600.0, 3900.0, 4200.0, 4500.0, 4800.0, 5100.0, 5400.0}
                    Case Else
                        ' Groups not listed get an empty sequence rather than an exception, so
                        ' callers must cope with there being no standard widths.
                        widths = New Double() {}
                End Select
            End If

            ' Each call builds a new array here too, so the caller owns the sequence it gets.
            Return widths
        End Function

        ''' <summary>
        ''' Every listed style yields the same three glazing types. A style not listed throws
        ''' NotImplementedException, so a new DoorDef.DoorStyleEnum member needs a case here before
        ''' any caller asks for its glazing.
        ''' </summary>
        Public Shared Function GetUvaluesForDoor(ByVal doorStyle As DoorDef.DoorStyleEnum, ByVal excludeCustom As Boolean) As IEnumerable(Of GlazingTypeEnum)

            Dim alldoorGlazing As IEnumerable(Of GlazingTypeEnum)
            ' Every listed case picks the same array. The style therefore only decides between
            ' returning that list and throwing.
            Select Case doorStyle
                Case DoorDef.DoorStyleEnum.Standard
                    alldoorGlazing = _standardDoorGlazing
                Case DoorDef.DoorStyleEnum.Bifolds
                    alldoorGlazing = _standardDoorGlazing
                Case DoorDef.DoorStyleEnum.Patio
                    alldoorGlazing = _standardDoorGlazing
                Case DoorDef.DoorStyleEnum.French
                    alldoorGlazing = _standardDoorGlazing
                Case DoorDef.DoorStyleEnum.Panel
                    alldoorGlazing = _standardDoorGlazing
                Case DoorDef.DoorStyleEnum.Composite
                    alldoorGlazing = _standardDoorGlazing
                Case Else
                    ' NameOf yields the bare enum name. The message reads "No case for
                    ' DoorStyleEnum" followed by the value's name, or its number when the value is
                    ' not a defined member.
                    Throw New NotImplementedException($"No case for {NameOf(DoorDef.DoorStyleEnum)} {doorStyle}")
            End Select

            ' The exclusion applies only after the style check, so an unlisted style throws
            ' whatever excludeCustom is.
            If excludeCustom Then
                ' A new exclusion list is built on each call. Anything added to it is removed for
                ' every style at once.
                Dim exclusions = New List(Of GlazingTypeEnum) From {GlazingTypeEnum.Custom}
                ' Except removes Custom and also drops duplicates. It returns a lazily evaluated
                ' sequence, so it is worked out when the caller enumerates it. With the shared
                ' list this yields DoubleGlazed and TripleGlazed.
                Return alldoorGlazing.Except(exclusions)
            Else
                ' The shared static array is returned as it is, not a copy.
                Return alldoorGlazing
            End If

        End Function

#Region "Private factory methods"

        ''' <summary>
        ''' Only 2 to 6 panes map to a group. Any other count throws NotImplementedException, which
        ''' aborts the whole catalogue or group build that called it.
        ''' </summary>
        Private Shared Function GetBifoldDoorGroup(ByVal panes As Integer) As DoorDef.DoorGroupEnum
            ' Only the total count is checked. InitBifold(1, 1) would map to Bifold2Panes just
            ' like (2, 0), while InitBifold(0, 0) reaches Case Else and throws.
            Select Case panes
                Case 2
                    Return DoorDef.DoorGroupEnum.Bifold2Panes
                Case 3
                    Return DoorDef.DoorGroupEnum.Bifold3Panes
                Case 4
                    Return DoorDef.DoorGroupEnum.Bifold4Panes
                Case 5
                    Return DoorDef.DoorGroupEnum.Bifold5Panes
                Case 6
                    Return DoorDef.DoorGroupEnum.Bifold6Panes
                Case Else
                    Throw New NotImplementedException($"No bi-fold group for {panes} panes")
            End Select
        End Function

        ''' <summary>
        ''' Every elevation style passed to InitCompositeDoor needs a case here and in
        ''' GetNameForCompositeDoor. A missing case throws NotImplementedException, and because
        ''' GetDoorDefs and GetDoorDefGroups build every composite design, both whole calls then
        ''' fail. Several styles share one costing name, so costing cannot tell them apart. For
        ''' example, FourPanelType1, FourPanelType2, SixPanelType1, SixPanelType2, TwoPanelType1 and
        ''' TwoPanelType2 all give "6 Square Solid".
        ''' </summary>
        Private Shared Function GetFrameStyleNameForCostingForCompositeDoor(ByVal parametricDoorElevationStyle As ParametricDoorElevationStyleEnum) As String
            ' The name is a fixed literal per style; material, size and flip never affect it.
            Dim frameStyleName As String
            Select Case parametricDoorElevationStyle
                Case ParametricDoorElevationStyleEnum.FourPanelType1
                    frameStyleName = "6 Square Solid"
                Case ParametricDoorElevationStyleEnum.FourPanelType1GlassUpperPanel
                    frameStyleName = "4 Square 2 Glass"
                Case ParametricDoorElevationStyleEnum.FourPanelType2
                    frameStyleName = "6 Square Solid"
                Case ParametricDoorElevationStyleEnum.Georgian
                    ' Georgian and GeorgianNoBar share a costing name, as do
                    ' GeorgianBarThreeGlazed and Georgian3Glazed below.
                    frameStyleName = "1 Arch Glass"
                Case ParametricDoorElevationStyleEnum.GeorgianBarThreeGlazed
                    frameStyleName = "1 Arch 2 Square Glass"
                Case ParametricDoorElevationStyleEnum.GeorgianNoBar
                    frameStyleName = "1 Arch Glass"
                Case ParametricDoorElevationStyleEnum.Georgian3Glazed
                    frameStyleName = "1 Arch 2 Square Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType1
                    ' HalfGlassType1, HalfGlassType2, HalfGlassType4 and the four glazed two-panel
                    ' styles all give "1 Large Glass".
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType2
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType3
                    frameStyleName = "4 Square 2 Top Arch Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType4
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.HCVisionPanel
                    ' The three vision-panel styles and SinglePanelGlass all give "Long Glass
                    ' Offset Left". A flipped door passes its unflipped style here, so costing
                    ' also cannot tell a flipped door from an unflipped one.
                    frameStyleName = "Long Glass Offset Left"
                Case ParametricDoorElevationStyleEnum.LongVisionPanelType1
                    frameStyleName = "Long Glass Offset Left"
                Case ParametricDoorElevationStyleEnum.LongVisionPanelType2
                    frameStyleName = "Long Glass Offset Left"
                Case ParametricDoorElevationStyleEnum.Louvered
                    ' Louvered, PlainPanel, Stable and WoodPlank all give "Cottage Rustic Solid".
                    frameStyleName = "Cottage Rustic Solid"
                Case ParametricDoorElevationStyleEnum.PlainPanel
                    frameStyleName = "Cottage Rustic Solid"
                Case ParametricDoorElevationStyleEnum.RoundVisionPanel
                    frameStyleName = "1 Large Arch Top Glass"
                Case ParametricDoorElevationStyleEnum.SinglePanelGlass
                    frameStyleName = "Long Glass Offset Left"
                Case ParametricDoorElevationStyleEnum.SixPanelType1
                    frameStyleName = "6 Square Solid"
                Case ParametricDoorElevationStyleEnum.SixPanelType1Glazed2
                    frameStyleName = "6 Square 2 Glass"
                Case ParametricDoorElevationStyleEnum.SixPanelType1Glazed4
                    frameStyleName = "6 Square 4 Glass"
                Case ParametricDoorElevationStyleEnum.SixPanelType2
                    frameStyleName = "6 Square Solid"
                Case ParametricDoorElevationStyleEnum.SixPanelType2Glazed2
                    frameStyleName = "6 Square 2 Glass"
                Case ParametricDoorElevationStyleEnum.SixPanelType2Glazed4
                    frameStyleName = "6 Square 4 Glass"
                Case ParametricDoorElevationStyleEnum.Stable
                    frameStyleName = "Cottage Rustic Solid"
                Case ParametricDoorElevationStyleEnum.TwoPanelGlass
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType1GlassUpperPanel
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType1
                    frameStyleName = "6 Square Solid"
                Case ParametricDoorElevationStyleEnum.TwoPanelType2Glass
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType2GlassUpperPanel
                    frameStyleName = "1 Large Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType2
                    frameStyleName = "6 Square Solid"
                Case ParametricDoorElevationStyleEnum.VisionPanel
                    frameStyleName = "1 Arch Glass 3 Square"
                Case ParametricDoorElevationStyleEnum.FourPanelType2HalfGlazed
                    frameStyleName = "4 Square 2 Glass"
                Case ParametricDoorElevationStyleEnum.WoodPlank
                    frameStyleName = "Cottage Rustic Solid"
                Case ParametricDoorElevationStyleEnum.WoodPlankWithVisionPanel
                    frameStyleName = "Cottage Rustic 1 Small Glass"
                Case Else
                    ' The message includes the style value, so the exception names the style that
                    ' has no case.
                    Throw New NotImplementedException($"No case for {NameOf(parametricDoorElevationStyle)} {parametricDoorElevationStyle}")
            End Select
            Return frameStyleName
        End Function

        ''' <summary>
        ''' The returned text becomes both the composite DoorDef name and the composite group
        ''' description. Flipped and unflipped doors of one style pass the same style here, so they
        ''' share a name, e.g. "1 Panel Type 4" for both LongVisionPanelType1 groups.
        ''' </summary>
        Private Shared Function GetNameForCompositeDoor(ByVal parametricDoorElevationStyle As ParametricDoorElevationStyleEnum) As String
            ' Unlike the costing names, no two listed styles share a display name. Distinct styles
            ' therefore stay distinct in DoorDef names and group descriptions.
            Dim doorStyleName As String
            Select Case parametricDoorElevationStyle
                Case ParametricDoorElevationStyleEnum.FourPanelType1
                    doorStyleName = "4 Panel Type 1"
                Case ParametricDoorElevationStyleEnum.FourPanelType1GlassUpperPanel
                    doorStyleName = "4 Panel Type 1 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.FourPanelType2
                    doorStyleName = "4 Panel Type 2"
                Case ParametricDoorElevationStyleEnum.Georgian
                    doorStyleName = "5 Panel Type 1 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.GeorgianBarThreeGlazed
                    doorStyleName = "5 Panel Type 1 - 3 Glass"
                Case ParametricDoorElevationStyleEnum.GeorgianNoBar
                    doorStyleName = "5 Panel Type 2 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.Georgian3Glazed
                    doorStyleName = "5 Panel Type 2 - 3 Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType1
                    doorStyleName = "2 Panel Type 3 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType2
                    doorStyleName = "2 Panel Type 4 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType3
                    doorStyleName = "4 Panel Type 3 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.HalfGlassType4
                    doorStyleName = "4 Panel Type 2 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.HCVisionPanel
                    doorStyleName = "1 Panel Type 6"
                Case ParametricDoorElevationStyleEnum.LongVisionPanelType1
                    doorStyleName = "1 Panel Type 4"
                Case ParametricDoorElevationStyleEnum.LongVisionPanelType2
                    doorStyleName = "1 Panel Type 5"
                Case ParametricDoorElevationStyleEnum.Louvered
                    doorStyleName = "Louvered"
                Case ParametricDoorElevationStyleEnum.PlainPanel
                    doorStyleName = "1 Panel Type 1"
                Case ParametricDoorElevationStyleEnum.RoundVisionPanel
                    doorStyleName = "1 Panel Type 3"
                Case ParametricDoorElevationStyleEnum.SinglePanelGlass
                    doorStyleName = "1 Panel Type 7"
                Case ParametricDoorElevationStyleEnum.SixPanelType1
                    doorStyleName = "6 Panel Type 1"
                Case ParametricDoorElevationStyleEnum.SixPanelType1Glazed2
                    doorStyleName = "6 Panel Type 1 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.SixPanelType1Glazed4
                    doorStyleName = "6 Panel Type 1 - 4 Glass"
                Case ParametricDoorElevationStyleEnum.SixPanelType2
                    doorStyleName = "6 Panel Type 2"
                Case ParametricDoorElevationStyleEnum.SixPanelType2Glazed2
                    doorStyleName = "6 Panel Type 2 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.SixPanelType2Glazed4
                    doorStyleName = "6 Panel Type 2 - 4 Glass"
                Case ParametricDoorElevationStyleEnum.Stable
                    doorStyleName = "Cottage - Stable"
                Case ParametricDoorElevationStyleEnum.TwoPanelGlass
                    doorStyleName = "2 Panel Type 1 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType1GlassUpperPanel
                    doorStyleName = "2 Panel Type 1 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType1
                    doorStyleName = "2 Panel Type 1"
                Case ParametricDoorElevationStyleEnum.TwoPanelType2Glass
                    doorStyleName = "2 Panel Type 2 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType2GlassUpperPanel
                    doorStyleName = "2 Panel Type 2 - 1 Glass"
                Case ParametricDoorElevationStyleEnum.TwoPanelType2
                    doorStyleName = "2 Panel Type 2"
                Case ParametricDoorElevationStyleEnum.VisionPanel
                    doorStyleName = "1 Panel Type 2"
                Case ParametricDoorElevationStyleEnum.FourPanelType2HalfGlazed
                    doorStyleName = "4 Panel Type 2 - 2 Glass"
                Case ParametricDoorElevationStyleEnum.WoodPlank
                    doorStyleName = "Cottage"
                Case ParametricDoorElevationStyleEnum.WoodPlankWithVisionPanel
                    doorStyleName = "Cottage - Glass"
                Case Else
                    ' InitCompositeDoor calls this lookup before the costing lookup, so a style
                    ' missing from both tables fails here first.
                    Throw New NotImplementedException($"No case for {NameOf(parametricDoorElevationStyle)} {parametricDoorElevationStyle}")
            End Select
            Return doorStyleName
        End Function

        ''' <summary>
        ''' Only 2, 3 and 4 panes map to a group. Any other count throws NotImplementedException,
        ''' which aborts the whole catalogue or group build that called it.
        ''' </summary>
        Private Shared Function GetSlidingPatioDoorGroup(ByVal panes As Integer) As DoorDef.DoorGroupEnum
            ' Only the total is checked; leftPanes and rightPanes never reach this lookup.
            Select Case panes
                Case 2
                    Return DoorDef.DoorGroupEnum.SlidingPatio2Panes
                Case 3
                    Return DoorDef.DoorGroupEnum.SlidingPatio3Panes
                Case 4
                    Return DoorDef.DoorGroupEnum.SlidingPatio4Panes
                Case Else
                    Throw New NotImplementedException($"No sliding patio group for {panes} panes")
            End Select
        End Function

        ''' <summary>
        ''' Builds one bi-fold design from a left and right pane split. The split feeds the label,
        ''' the name, the costing name and the pane counts passed to DoorDef. The total alone
        ''' decides sizes, group and material list. Every bi-fold built here is hung LEFT, whatever
        ''' the split.
        ''' </summary>
        Private Shared Function InitBifold(ByVal leftPanes As Integer, ByVal rightPanes As Integer, ByVal libraryId As Guid) As DoorDef
            ' For (2, 1) the total is 3, the same as for (3, 0), (1, 2) and (0, 3). That is why
            ' those four splits land in one group with equal size limits.
            Dim panes = leftPanes + rightPanes
            ' Widths scale with the pane count: default 900 per pane, limits 500 to 2000 per pane.
            ' For 3 panes that is a default of 2700, a minimum of 1500 and a maximum of 6000.
            ' Height does not scale: it is 2100 within 1500 to 3000 for any count.
            Dim defaultWidth = 900 * panes

            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth * panes, DoorPanelMaxWidth * panes, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            ' The label names only the sides that have panes, and each side picks singular or
            ' plural wording from its own count.
            Dim paneLabel As String
            If leftPanes = 0 Then
                Dim paneDescription = If(rightPanes = 1, "right pane", "right panes")
                ' (0, 2) gives "Bi-fold with 2 right panes".
                paneLabel = $"Bi-fold with {rightPanes} {paneDescription}"
            ElseIf rightPanes = 0 Then
                Dim paneDescription = If(leftPanes = 1, "left pane", "left panes")
                ' (3, 0) gives "Bi-fold with 3 left panes".
                paneLabel = $"Bi-fold with {leftPanes} {paneDescription}"
            Else
                Dim paneDescription2 = If(rightPanes = 1, "right pane", "right panes")
                Dim paneDescription1 = If(leftPanes = 1, "left pane", "left panes")
                ' (2, 1) gives "Bi-fold with 2 left panes & 1 right pane".
                paneLabel = $"Bi-fold with {leftPanes} {paneDescription1} & {rightPanes} {paneDescription2}"
            End If

            ' The name packs the total, left and right pane counts as digits. For example,
            ' InitBifold(2, 1) gives "Style 321" and the costing name "Bi-fold style 321", while
            ' InitBifold(1, 2) gives "Style 312". Every count used in the catalogue is a single
            ' digit, so each split gets its own name.
            Return New DoorDef($"Style {leftPanes + rightPanes}{leftPanes}{rightPanes}",
                               DoorDef.DoorStyleEnum.Bifolds,
                               DoorTypeEnum.DoubleBifoldDoor,
                               ParametricDoorElevationStyleEnum.Bifold,
                               width, height,
                               GetBifoldDoorGroup(panes),
                               If(panes < 6, _bifoldDoorMaterials, _bifoldDoorMaterialsExcluidingPVCu),
                               _standardDoorGlazing, leftPanes, rightPanes) With {
                                .Description = paneLabel,
                                .FrameStyleNameForCosting = $"Bi-fold style {leftPanes + rightPanes}{leftPanes}{rightPanes}",
                                .LibraryId = libraryId,
                                .DoorHungSide = DoorHungSideLeft
                               }
        End Function

        ''' <summary>
        ''' Builds one single-leaf composite design. The group comes from the caller and is not
        ''' checked against the style, so the pairing rests on each call site. flipDoor is a
        ''' nullable Boolean, so Nothing, True and False are three different inputs.
        ''' </summary>
        Private Shared Function InitCompositeDoor(ByVal elevationStyle As ParametricDoorElevationStyleEnum, ByVal [group] As DoorDef.DoorGroupEnum, ByVal libraryId As Guid, Optional ByVal flipDoor As Boolean? = Nothing) As DoorDef
            ' The default of 930 sits inside the 500 to 2000 single-leaf limits and matches one of
            ' the non-timber standard composite widths.
            Dim defaultWidth = 930
            ' Composite doors use the unscaled leaf limits: 500 to 2000 wide and 1500 to 3000
            ' high, with a default height of 2100.
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")
            ' Composite designs always use the front-door material list and the standard glazing
            ' list, whatever the elevation style.
            Dim door = New DoorDef(GetNameForCompositeDoor(elevationStyle), DoorDef.DoorStyleEnum.Composite, DoorTypeEnum.SingleDoor, elevationStyle, width, height, [group], _frontDoorMaterials, _standardDoorGlazing)
            ' The costing lookup runs after the DoorDef exists but before it is returned. A style
            ' with no costing case therefore throws, and no half-built door leaves this method.
            door.FrameStyleNameForCosting = GetFrameStyleNameForCostingForCompositeDoor(elevationStyle)
            door.LibraryId = libraryId
            ' Nothing leaves FlipDoor as the DoorDef constructor set it. Only an explicit True or
            ' False overrides it.
            If flipDoor.HasValue Then door.FlipDoor = flipDoor.Value

            ' Only the three vision-panel styles get a hung side here. Every other composite style
            ' leaves DoorHungSide as the constructor set it.
            Select Case elevationStyle
                Case ParametricDoorElevationStyleEnum.HCVisionPanel, ParametricDoorElevationStyleEnum.LongVisionPanelType1, ParametricDoorElevationStyleEnum.LongVisionPanelType2

                    ' This reads FlipDoor after the optional override above has been applied, so
                    ' it must stay below that assignment. A flipped vision-panel door is hung
                    ' RIGHT and an unflipped one LEFT, which is how the Flipped groups differ in
                    ' hung side.
                    door.DoorHungSide = If(door.FlipDoor, DoorHungSideRight, DoorHungSideLeft)
            End Select

            ' Both the catalogue and the composite group list build their doors here, so a change
            ' to these defaults reaches representatives and candidates alike.
            Return door
        End Function

        ''' <summary>
        ''' The LibraryId is a literal, so the French group representative and the catalogue entry
        ''' built here carry the same id.
        ''' </summary>
        Private Shared Function InitFrenchDoor() As DoorDef
            ' The 1800 default covers the whole double frame. It lies inside the same 500 to 2000
            ' limits that the single-leaf designs use.
            Dim defaultWidth = 1800

            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door"

            ' No Description and no hung side are set, so both keep what the DoorDef constructor
            ' gives. None of the French designs set DoorHungSide.
            Return New DoorDef(label,
                               DoorDef.DoorStyleEnum.French,
                               DoorTypeEnum.DoubleDoor,
                               ParametricDoorElevationStyleEnum.FrenchDoubleDoors,
                               width, height,
                               DoorDef.DoorGroupEnum.French,
                               _frenchDoorMaterials, _standardDoorGlazing) With {
                                .FrameStyleNameForCosting = "Style 1",
                                .LibraryId = New Guid("c892b3cf-ce04-424c-90ce-6b0ee08c0789")
                               }
        End Function

        ''' <summary>
        ''' Same sizes, materials and group as InitFrenchDoor. It differs in the bars elevation
        ''' style, the BarThickness, costing name "Style 2" and its own id.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithBars() As DoorDef
            Dim defaultWidth = 1800
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithBars, width, height, DoorDef.DoorGroupEnum.French, _frenchDoorMaterials, _standardDoorGlazing)
            ' A bar thickness default of 50 within 1 to 150 is used on every design here that has
            ' a bar parameter.
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 2"
            d.LibraryId = New Guid("d3ac2aff-5a54-4424-b149-9e9b2c681038")

            Return d
        End Function

        ''' <summary>
        ''' The single-sidelight French frame runs 700 to 4000 with a 2100 default, a wider range
        ''' than the plain French door. An opener width of 900 within 200 to 3800 is added.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithLeftSidelight() As DoorDef
            Dim width As New WidthParameter(2100, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with left sidelight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithLeftSidelight, width, height, DoorDef.DoorGroupEnum.FrenchWithSidelightLeft, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener maximum is read from width.MaxValue, so it is 4000 - 200 = 3800 here.
            ' Changing the frame maximum above moves the opener maximum with it, and width must be
            ' built before this line.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            ' The sidelight costing names do not follow the pair order: left is "Style 13" and
            ' right is "Style 12", and their midrail twins are "Style 101" and "Style 103".
            d.FrameStyleNameForCosting = "Style 13"
            d.LibraryId = New Guid("370a41e0-1049-4210-8ab7-a5d4c5e61e37")
            Return d
        End Function

        ''' <summary>
        ''' Twin of InitFrenchDoorWithLeftSidelight, with identical width, height, opener and group.
        ''' Only the elevation style, BarThickness, costing name and id differ.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithLeftSidelightAndBars() As DoorDef
            Dim width As New WidthParameter(2100, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with left sidelight and midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithLeftSidelightAndBars, width, height, DoorDef.DoorGroupEnum.FrenchWithSidelightLeft, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 101"
            d.LibraryId = New Guid("b135310f-95d6-4d86-8d82-8f2e00d00564")
            Return d
        End Function

        ''' <summary>
        ''' Mirrors the left-sidelight design in every size and opener limit. The elevation style,
        ''' the FrenchWithSidelightRight group, the costing name and the id differ.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithRightSidelight() As DoorDef
            Dim width As New WidthParameter(2100, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with right sidelight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithRightSidelight, width, height, DoorDef.DoorGroupEnum.FrenchWithSidelightRight, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 12"
            d.LibraryId = New Guid("250d749f-69bb-4e37-997c-0d8acd457ea7")
            Return d
        End Function

        ''' <summary>
        ''' Twin of InitFrenchDoorWithRightSidelight that adds BarThickness and has its own
        ''' elevation style, costing name and id.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithRightSidelightAndBars() As DoorDef
            Dim width As New WidthParameter(2100, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with right sidelight and midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithRightSidelightAndBars, width, height, DoorDef.DoorGroupEnum.FrenchWithSidelightRight, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 103"
            d.LibraryId = New Guid("35478f46-3a41-44c4-bb0b-951d68327ae8")
            Return d
        End Function

        ''' <summary>
        ''' Two sidelights widen the frame to 900 to 6000 with a 2400 default. The opener maximum
        ''' here subtracts 200 from the frame maximum, whereas the single-door two-sidelight designs
        ''' subtract 400.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithSidelights() As DoorDef
            Dim width As New WidthParameter(2400, 900, 6000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with sidelights"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithSidelights, width, height, DoorDef.DoorGroupEnum.FrenchWithSidelights, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 6000 - 200 = 5800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 3"
            d.LibraryId = New Guid("74093e30-8e27-4229-9e74-c12b85760915")
            Return d
        End Function

        ''' <summary>
        ''' Twin of InitFrenchDoorWithSidelights with the same sizes and opener, adding
        ''' BarThickness.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithSidelightsAndBars() As DoorDef
            Dim width As New WidthParameter(2400, 900, 6000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "French door with sidelights and midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithSidelightsAndBars, width, height, DoorDef.DoorGroupEnum.FrenchWithSidelights, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 6000 - 200 = 5800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 4"
            d.LibraryId = New Guid("564bebbd-fd01-499d-ae71-da12117006dc")
            Return d
        End Function

        ''' <summary>
        ''' Toplight designs carry a frame HeightParameter and a separate OpenerHeightParameter.
        ''' Width keeps the 500 minimum but rises to a 4000 maximum, double the plain French
        ''' maximum.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithToplight() As DoorDef
            Dim width As New WidthParameter(1800, DoorPanelMinWidth, 4000, "Frame Width")
            ' The minimum frame height is ToplightMinHeight + DoorPanelMinHeight = 200 + 1500 =
            ' 1700, enough for the smallest leaf and the smallest toplight together. At the
            ' defaults, a 2450 frame minus a 2100 opener leaves 350 for the toplight.
            Dim height As New HeightParameter(2450, ToplightMinHeight + DoorPanelMinHeight, 4000, "Frame Height")

            Dim label = "French doors with toplight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithToplight, width, height, DoorDef.DoorGroupEnum.FrenchWithToplight, _frenchDoorMaterials, _standardDoorGlazing)
            ' The opener height runs 1500 to 3000 with a default of 2100, the same limits as the
            ' frame height of a door without a toplight.
            Dim openerHeight = New OpenerHeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight)
            d.OpenerHeight = openerHeight
            ' The plain toplight design gets a BarThickness too, unlike the other plain French
            ' designs.
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            ' "Style 7" and "Style 8" are also the costing names of right-hung single-panel
            ' toplight designs. A costing name therefore identifies a design only together with
            ' its door style.
            d.FrameStyleNameForCosting = "Style 7"
            d.LibraryId = New Guid("9e540c13-039f-40bf-9d70-f4ba8d4d75b1")
            Return d
        End Function

        ''' <summary>
        ''' Differs from InitFrenchDoorWithToplight only in label, elevation style, costing name and
        ''' id, since both set bar thickness and opener height.
        ''' </summary>
        Private Shared Function InitFrenchDoorWithToplightAndBars() As DoorDef
            Dim width As New WidthParameter(1800, DoorPanelMinWidth, 4000, "Frame Width")
            ' This is the same 1700 minimum and 2450 default as the plain French toplight design.
            Dim height As New HeightParameter(2450, ToplightMinHeight + DoorPanelMinHeight, 4000, "Frame Height")

            Dim label = "French door with midrail and toplight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.French, DoorTypeEnum.DoubleDoor, ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithBarsAndToplight, width, height, DoorDef.DoorGroupEnum.FrenchWithToplight, _frenchDoorMaterials, _standardDoorGlazing)
            Dim openerHeight = New OpenerHeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight)
            d.OpenerHeight = openerHeight
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 8"
            d.LibraryId = New Guid("80c8bdde-68c2-4eb3-a399-9b6b739a4f23")
            Return d
        End Function

        ''' <summary>
        ''' The LibraryId is a literal, so the single-panel group representative and this catalogue
        ''' entry carry the same id.
        ''' </summary>
        Private Shared Function InitSinglePanelDoorLeft() As DoorDef
            ' 900 sits inside the 500 to 2000 leaf limits. The same default, limits and height are
            ' used by every single-panel design without sidelights.
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Left hung door"

            ' The With block runs after the constructor, so DoorHungSide LEFT replaces whatever
            ' the constructor set. Every Panel design sets its hung side, either in a With block
            ' or by a later assignment.
            Return New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeft, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoor, _panelDoorMaterials, _standardDoorGlazing) With {
                                .FrameStyleNameForCosting = "Style 1",
                                .LibraryId = New Guid("295644e8-816c-47eb-8482-60d0bb0de824"),
                                .DoorHungSide = DoorHungSideLeft
                               }
        End Function

        ''' <summary>
        ''' Midrail variant in the same SinglePanelGlassDoor group as the plain left door, with
        ''' costing name "Style 2".
        ''' </summary>
        Private Shared Function InitSinglePanelDoorLeftWithMidrail() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Left hung door with midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithMidrail, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoor, _panelDoorMaterials, _standardDoorGlazing)
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 2"
            d.LibraryId = New Guid("d5eb3aba-8af2-4ba5-8434-42f528d22430")
            d.DoorHungSide = DoorHungSideLeft
            Return d
        End Function

        ''' <summary>
        ''' Combines midrail and toplight: the toplight frame range, an OpenerHeight and a
        ''' BarThickness. It belongs to the SinglePanelGlassDoorWithToplight group with costing name
        ''' "Style 6".
        ''' </summary>
        Private Shared Function InitSinglePanelDoorLeftWithMidrailAndToplight() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            ' 200 + 1500 = 1700 is the minimum. The default of 2450 less the default opener of
            ' 2100 leaves 350 above the leaf.
            Dim height As New HeightParameter(2450, ToplightMinHeight + DoorPanelMinHeight, 4000, "Frame Height")

            Dim label = "Left hung door with midrail and toplight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithMidrailAndToplight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight, _panelDoorMaterials, _standardDoorGlazing)
            Dim openerHeight = New OpenerHeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight)
            d.OpenerHeight = openerHeight
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.DoorHungSide = DoorHungSideLeft
            d.FrameStyleNameForCosting = "Style 6"
            d.LibraryId = New Guid("a8086ba0-a11b-4e31-afea-b4ac64279b1d")
            Return d
        End Function

        ''' <summary>
        ''' Same sizes, bar and group as the midrail door. The elevation style and the costing name
        ''' "Style 2 - Panel" set it apart from "Style 2".
        ''' </summary>
        Private Shared Function InitSinglePanelDoorLeftWithPanelBelowMidrail() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Left hung door with panel below midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithPanelBelowMidrail, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoor, _panelDoorMaterials, _standardDoorGlazing)
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 2 - Panel"
            d.LibraryId = New Guid("47befa0d-6be7-4265-bd97-e030e3ecf4e0")
            d.DoorHungSide = DoorHungSideLeft
            Return d
        End Function

        ''' <summary>
        ''' Toplight door without midrail: frame height 1700 to 4000 with a 2450 default, plus an
        ''' opener height, and no BarThickness.
        ''' </summary>
        Private Shared Function InitSinglePanelDoorLeftWithToplight() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            ' 200 + 1500 = 1700 is the minimum. The default of 2450 less the default opener of
            ' 2100 leaves 350 above the leaf.
            Dim height As New HeightParameter(2450.0, ToplightMinHeight + DoorPanelMinHeight, 4000.0, "Frame Height")

            Dim label = "Left hung door with toplight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithToplight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight, _panelDoorMaterials, _standardDoorGlazing)
            Dim openerHeight = New OpenerHeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight)
            d.OpenerHeight = openerHeight
            d.FrameStyleNameForCosting = "Style 5"
            d.LibraryId = New Guid("85a92769-fb6d-4a86-b2c2-61c5451f4d37")
            d.DoorHungSide = DoorHungSideLeft
            Return d
        End Function

        ''' <summary>
        ''' Mirror of InitSinglePanelDoorLeft with the right elevation style, costing name "Style
        ''' 3", its own id and hung side RIGHT.
        ''' </summary>
        Private Shared Function InitSinglePanelDoorRight() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Right hung door"

            Return New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoor, _panelDoorMaterials, _standardDoorGlazing) With {
                                .FrameStyleNameForCosting = "Style 3",
                                .LibraryId = New Guid("ac547420-7d4e-4eba-ab52-17441277e648"),
                                .DoorHungSide = DoorHungSideRight
                               }
        End Function

        ''' <summary>
        ''' Mirror of the left midrail door, costed as "Style 4" and hung RIGHT.
        ''' </summary>
        Private Shared Function InitSinglePanelDoorRightWithMidrail() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Right hung door with midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithMidrail, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoor, _panelDoorMaterials, _standardDoorGlazing)
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 4"
            d.LibraryId = New Guid("4d722e6f-4e14-4d92-8f3a-3fa46b7f02a7")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Mirror of the left midrail-and-toplight door, costed as "Style 8" and hung RIGHT.
        ''' </summary>
        Private Shared Function InitSinglePanelDoorRightWithMidrailAndToplight() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            ' 200 + 1500 = 1700 is the minimum. The default of 2450 less the default opener of
            ' 2100 leaves 350 above the leaf.
            Dim height As New HeightParameter(2450, ToplightMinHeight + DoorPanelMinHeight, 4000, "Frame Height")

            Dim label = "Right hung door with midrail and toplight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithMidrailAndToplight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight, _panelDoorMaterials, _standardDoorGlazing)
            Dim openerHeight = New OpenerHeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight)
            d.OpenerHeight = openerHeight
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 8"
            d.LibraryId = New Guid("05aa6ae0-01ab-4027-b432-9ba9e4467913")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Mirror of the left toplight door, costed as "Style 7" and hung RIGHT.
        ''' </summary>
        Private Shared Function InitSinglePanelDoorRightWithToplight() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            ' 200 + 1500 = 1700 is the minimum. The default of 2450 less the default opener of
            ' 2100 leaves 350 above the leaf.
            Dim height As New HeightParameter(2450, ToplightMinHeight + DoorPanelMinHeight, 4000, "Frame Height")

            Dim label = "Right hung door with toplight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithToplight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithToplight, _panelDoorMaterials, _standardDoorGlazing)
            Dim openerHeight = New OpenerHeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight)
            d.OpenerHeight = openerHeight
            d.FrameStyleNameForCosting = "Style 7"
            d.LibraryId = New Guid("f2ee13b2-270e-41d1-a8ae-27faac845e12")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Single-door sidelight frames run 700 to 4000 with a 1500 default, below the 2100 default
        ''' of the French sidelight designs. The opener width defaults to 900 within 200 to 3800.
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorLeftWithLeftSidelight() As DoorDef
            Dim width As New WidthParameter(1500, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Left hung door with left sidelight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithLeftSidelight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightLeft, _panelDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            d.DoorHungSide = DoorHungSideLeft
            ' "Style 56" is also the costing name of
            ' InitSinglePanelGlassDoorRightWithRightSidelight, so costing gives these two designs
            ' the same name.
            d.FrameStyleNameForCosting = "Style 56"
            d.LibraryId = New Guid("c1ea0bad-ee44-4cff-ab92-b54fd2b7715b")
            Return d
        End Function

        ''' <summary>
        ''' The group follows the sidelight side, not the hung side, so this left-hung door belongs
        ''' to SinglePanelGlassDoorWithSidelightRight.
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorLeftWithRightSidelight() As DoorDef
            Dim width As New WidthParameter(1500, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Left hung door with right sidelight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithRightSidelight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightRight, _panelDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 9"
            d.LibraryId = New Guid("768e5861-32ef-47a6-b56c-50d74300a5ed")
            d.DoorHungSide = DoorHungSideLeft
            Return d
        End Function

        ''' <summary>
        ''' Two sidelights widen the frame range to 900 to 6000 with an 1800 default, while the
        ''' opener default stays at 900.
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorLeftWithSidelights() As DoorDef
            Dim width As New WidthParameter(1800, 900, 6000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Left hung door with sidelights"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithSidelights, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelights, _panelDoorMaterials, _standardDoorGlazing)
            ' The opener maximum is 6000 - 400 = 5600. That leaves 400 of frame width, twice
            ' SidelightMinWidth, beside the opener.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 400)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 21"
            d.LibraryId = New Guid("462337ac-d071-4913-9080-0449c8890db2")
            d.DoorHungSide = DoorHungSideLeft
            Return d
        End Function

        ''' <summary>
        ''' This door is right-hung with a left sidelight, so it belongs to the SidelightLeft group,
        ''' with costing name "Style 10".
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorRightWithLeftSidelight() As DoorDef
            Dim width As New WidthParameter(1500, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Right hung door with left sidelight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithLeftSidelight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightLeft, _panelDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 10"
            d.LibraryId = New Guid("052be20f-db3e-4b1b-8eca-8d9eb7d67e1d")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Mirror of the left panel-below-midrail door. "Style 4 - Panel" pairs with "Style 4" of
        ''' the right midrail door, as the left pair does with "Style 2".
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorRightWithPanelBelowMidrail() As DoorDef
            Dim defaultWidth = 900
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth, DoorPanelMaxWidth, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Right hung door with panel below midrail"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithPanelBelowMidrail, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoor, _panelDoorMaterials, _standardDoorGlazing)
            Dim thickness = New BarThicknessParameter(50, 1, 150)
            d.BarThickness = thickness
            d.FrameStyleNameForCosting = "Style 4 - Panel"
            d.LibraryId = New Guid("9d2b4294-240a-4fcf-8505-df3ae16ed987")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Right-hung with a right sidelight, in the SidelightRight group, with the same sizes and
        ''' opener as the other single-sidelight designs.
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorRightWithRightSidelight() As DoorDef
            Dim width As New WidthParameter(1500, 700, 4000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Right hung door with right sidelight"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithRightSidelight, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelightRight, _panelDoorMaterials, _standardDoorGlazing)
            ' The opener maximum follows the frame maximum: 4000 - 200 = 3800.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 200)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 56"
            d.LibraryId = New Guid("722c04a0-3230-449e-b25b-e7cf6500dc71")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Mirror of the left two-sidelight design, costed as "Style 25" and hung RIGHT.
        ''' </summary>
        Private Shared Function InitSinglePanelGlassDoorRightWithSidelights() As DoorDef
            Dim width As New WidthParameter(1800, 900, 6000, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            Dim label = "Right hung door with sidelights"

            Dim d = New DoorDef(label, DoorDef.DoorStyleEnum.Panel, DoorTypeEnum.SingleDoor, ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithSidelights, width, height, DoorDef.DoorGroupEnum.SinglePanelGlassDoorWithSidelights, _panelDoorMaterials, _standardDoorGlazing)
            ' The opener maximum is 6000 - 400 = 5600. That leaves 400 of frame width, twice
            ' SidelightMinWidth, beside the opener.
            Dim openerWidth = New OpenerWidthParameter(900, 200, width.MaxValue - 400)
            d.OpenerWidth = openerWidth
            d.FrameStyleNameForCosting = "Style 25"
            d.LibraryId = New Guid("7acca6a1-0235-458e-a6f7-87dee259b64e")
            d.DoorHungSide = DoorHungSideRight
            Return d
        End Function

        ''' <summary>
        ''' Only GetDoorDefGroups calls this overload, and always with direction Both. No sliding
        ''' representative therefore gets a hung side from InitSlidingPatioDoor.
        ''' </summary>
        Private Shared Function InitSlidingPatioDoor(ByVal panes As Integer, ByVal leftPanes As Integer, ByVal rightPanes As Integer, ByVal direction As SlidingDoorDirectionEnum, ByVal libraryId As Guid) As DoorDef
            ' This passes Nothing as the costing name, so designs built through this overload, the
            ' sliding group representatives, have no FrameStyleNameForCosting.
            Return InitSlidingPatioDoor(panes, leftPanes, rightPanes, direction, libraryId, Nothing)
        End Function

        ''' <summary>
        ''' Builds one sliding design in this order: sizes from panes, the pane label, the
        ''' description label, the door type, then the DoorDef with its group and hung side. A panes
        ''' value outside 2 to 4 still builds the labels and throws only when
        ''' GetSlidingPatioDoorGroup runs among the DoorDef arguments.
        ''' </summary>
        Private Shared Function InitSlidingPatioDoor(ByVal panes As Integer, ByVal leftPanes As Integer, ByVal rightPanes As Integer, ByVal direction As SlidingDoorDirectionEnum, ByVal libraryId As Guid, ByVal frameStyleNameForCosting As String) As DoorDef
            ' The panes argument alone drives width and group, independent of leftPanes and
            ' rightPanes. There are 1200 per pane by default and 500 to 2000 per pane as limits,
            ' e.g. 3 panes gives a default of 3600 within 1500 to 6000.
            Dim defaultWidth = 1200 * panes
            Dim width As New WidthParameter(defaultWidth, DoorPanelMinWidth * panes, DoorPanelMaxWidth * panes, "Frame Width")
            Dim height As New HeightParameter(DoorDefaultHeight, DoorPanelMinHeight, DoorPanelMaxHeight, "Frame Height")

            ' Whenever panes is not 3 or 4, this starting value is overwritten by the Else branch
            ' below, giving e.g. "2 pane" for 2.
            Dim paneLabel As String = "2 panes"
            If panes = 3 Then
                paneLabel = "3 pane"
            ElseIf panes = 4 Then
                paneLabel = "4 pane"
            Else
                paneLabel = $"{panes} pane"
            End If

            Dim label As String
            ' Left and Right choose a label by pane count: two panes name the slide direction,
            ' three panes a centre slider and four panes a double centre slider.
            If direction = SlidingDoorDirectionEnum.Left Then
                If panes = 2 Then
                    ' (2, 1, 0, Left) reads "2 pane patio door with right to left slider".
                    label = $"{paneLabel} patio door with right to left slider"
                ElseIf panes = 3 Then
                    label = $"{paneLabel} patio door with centre sliding left"
                ElseIf panes = 4 Then
                    ' Four panes read the same under Left, Right and Both.
                    label = $"{paneLabel} patio door with double centre sliding outwards"
                Else
                    ' This is reached only for a pane count other than 2, 3 or 4, which the group
                    ' lookup then rejects.
                    label = $"{paneLabel} patio door"
                End If
            ElseIf direction = SlidingDoorDirectionEnum.Right Then
                If panes = 2 Then
                    ' (2, 0, 1, Right) reads "2 pane patio door with left to right slider".
                    label = $"{paneLabel} patio door with left to right slider"
                ElseIf panes = 3 Then
                    ' (3, 1, 1, Right) and (3, 0, 2, Right) both get this label.
                    label = $"{paneLabel} patio door with centre sliding right"
                ElseIf panes = 4 Then
                    label = $"{paneLabel} patio door with double centre sliding outwards"
                Else
                    ' As with Left, only a pane count other than 2, 3 or 4 reaches this branch.
                    label = $"{paneLabel} patio door"
                End If
            Else
                ' Any direction other than Left or Right, including Both, gets this label whatever
                ' the pane count. The two-pane group representative built with Both is therefore
                ' labelled "2 pane patio door with double centre sliding outwards".
                label = $"{paneLabel} patio door with double centre sliding outwards"
            End If

            Dim doorType = DoorTypeEnum.SlidingDoor
            ' The door type depends on the panes left over after the left and right counts: panes
            ' - leftPanes - rightPanes. For (4, 1, 1) that is 2, which gives DoubleSlidingDoor.
            ' For (3, 1, 1), (3, 2, 0), (2, 0, 1) and (2, 1, 0) it is 1, so the type stays
            ' SlidingDoor. In the catalogue, only the four-pane designs become DoubleSlidingDoor.
            If panes - leftPanes - rightPanes = 2 Then doorType = DoorTypeEnum.DoubleSlidingDoor

            ' The name carries only the total pane count, so all four three-pane catalogue entries
            ' are named "Style 3". Description and LibraryId are what tell them apart.
            Dim datum = New DoorDef($"Style {panes}", DoorDef.DoorStyleEnum.Patio, doorType, ParametricDoorElevationStyleEnum.Sliding, width, height, GetSlidingPatioDoorGroup(panes), _patioDoorMaterials, _standardDoorGlazing, leftPanes, rightPanes)
            datum.Description = label
            datum.FrameStyleNameForCosting = frameStyleNameForCosting
            datum.LibraryId = libraryId
            ' The direction is stored as given, including Both for the group representatives.
            datum.SlidingDoorDirection = direction
            ' Hung side rules. Left always gives LEFT. Right gives LEFT for 2 panes. Right with 3
            ' panes gives RIGHT when the side counts are equal, as in (3, 1, 1), and LEFT when
            ' uneven, as in (3, 0, 2). Right with any other count gives RIGHT. Both matches no
            ' branch, so DoorHungSide keeps whatever the DoorDef constructor gave it.
            If direction = SlidingDoorDirectionEnum.Left Then
                ' Every Left design in the catalogue, two-pane or three-pane, ends up LEFT here.
                datum.DoorHungSide = DoorHungSideLeft
            ElseIf direction = SlidingDoorDirectionEnum.Right Then
                If panes = 2 Then
                    ' (2, 0, 1, Right), the only two-pane Right entry in the catalogue, is hung
                    ' LEFT like its Left twin.
                    datum.DoorHungSide = DoorHungSideLeft

                ElseIf panes = 3 Then
                    If leftPanes = rightPanes Then
                        datum.DoorHungSide = DoorHungSideRight
                    Else
                        datum.DoorHungSide = DoorHungSideLeft
                    End If
                Else
                    datum.DoorHungSide = DoorHungSideRight
                End If
            End If

            ' Each call returns a new DoorDef; only the material and glazing arrays are shared
            ' with other designs.
            Return datum
        End Function

        ''' <summary>
        ''' Only the two opening-size lookups call this; they pick the composite tables when it
        ''' returns True.
        ''' </summary>
        Private Shared Function IsDoorGroupComposite(ByVal doorGroup As DoorDef.DoorGroupEnum) As Boolean
            ' Composite membership comes from the enum member's name. Any DoorDef.DoorGroupEnum
            ' member whose name contains "composite", in any letter case, counts, e.g.
            ' Composite_Stable. Renaming a member, or adding a non-composite member with that word
            ' in it, silently changes which opening-size table it gets. The compiler will not
            ' catch either change.
            Return doorGroup.ToString().ToLowerInvariant().Contains("composite")
        End Function

#End Region

    End Class

End Namespace
