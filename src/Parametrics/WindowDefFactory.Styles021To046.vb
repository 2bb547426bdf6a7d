' Builds the predefined window styles 21 to 46, plus lettered variants of 28, 29 and 38, as
' private shared factory functions of the partial WindowDefFactory class. Each function constructs
' a new WindowDef from six positional arguments: a display name, a window type, an elevation
' style, a pane group, a material list and a glazing list. An object initializer then fills
' identity and catalogue properties, after which the function sets calculation modes on the
' instance. Every function calls CalculateCalculatedParameters after its modes are set, so the
' derived values are computed from the finished configuration. Material and glazing lists come
' from shared fields of the class, so every style naming the same field receives the value of that
' one field.
Imports GARTERO.Shared.DynamicDispatch

Namespace Parametrics
    Partial Public Class WindowDefFactory

        ''' <summary>
        ''' Two-by-two style: the only factory in this file using the TwoByTwo elevation and group.
        ''' It assigns neither OpenerWidth nor OpenerHeight, so both keep what the constructor
        ''' leaves. It takes the material list that excludes aluminium clad, whereas Styles 22 to 27
        ''' take the full material list.
        ''' </summary>
        Private Shared Function InitStyle021() As WindowDef

            ' The With block runs after the constructor returns, so its assignments override
            ' anything the constructor set on the same members. LibraryId is a fixed literal, so
            ' every call yields the same identifier for this style, and each style in this file
            ' has its own literal. Changing a GUID gives the style a new identity wherever
            ' LibraryId is compared.
            Dim p As New WindowDef("Style 21",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.TwoByTwo,
                                                  WindowDef.WindowGroupEnum.TwoByTwoPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .LibraryId = New System.Guid("50ba23af-6c28-4460-9d29-68e38f413819"),
                .Description = "Cruciform transom with fixed lights"}

            ' HalfWidth is the module width mode for every style in this file. It is set before
            ' the calculation so that CalculateCalculatedParameters runs with it in place.
            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)

            ' Popularity is a plain integer here. Where assigned it takes 60, 80 or 100; styles
            ' that never assign it keep the value WindowDef gives it on construction.
            p.Popularity = 60

            ' Runs once all inputs and modes are set. If a setter were moved below this call, the
            ' calculation would run before that setting was applied.
            p.CalculateCalculatedParameters()

            Return p
        End Function

        ''' <summary>
        ''' Two horizontal panes: fixed beside a top hung opener, per its Description. It differs
        ''' from Style 23 in the elevation style, LibraryId and Description, and in setting
        ''' Popularity after construction instead of in the initializer; both styles end with 60.
        ''' </summary>
        Private Shared Function InitStyle022() As WindowDef
            ' GetOpenerWidthParameter receives Nothing here, as in most factories below. Only
            ' Styles 28b and 29b pass a string instead.
            Dim p As New WindowDef("Style 22",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementRightOpenerTop,
                                                  WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                                                  _allWindowMaterials,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .LibraryId = New System.Guid("d4e83343-83aa-415c-bb7d-625d6ba52477"),
                .Description = "Fixed next to top hung opener"}

            ' Same HalfWidth mode as Style 21. Styles 22 to 27 set no transom height mode; that
            ' setter first appears with Style 28.
            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)

            ' Assigned on the instance after SetModuleWidthCalculationMode. Style 23 assigns the
            ' same value inside the initializer, before that call; in both cases it is set before
            ' the calculation.
            p.Popularity = 60

            ' The calculation is the final step; nothing after it changes p, so the returned
            ' object carries values computed from everything above.
            p.CalculateCalculatedParameters()
            Return p

        End Function

        ''' <summary>
        ''' Mirror of Style 22: the elevation is CasementLeftOpenerTop instead of
        ''' CasementRightOpenerTop, and every other constructor argument is the same.
        ''' </summary>
        Private Shared Function InitStyle023() As WindowDef
            Dim p As New WindowDef("Style 23",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementLeftOpenerTop,
                                                  WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                                                  _allWindowMaterials,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .LibraryId = New System.Guid("130043db-0ebc-4952-aaa2-e8e34b94be3c"),
                .Description = "Top hung opener next to fixed",
                .Popularity = 60}

            ' With Popularity already set in the initializer, this width mode and the calculation
            ' are the only steps left before returning.
            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            p.CalculateCalculatedParameters()
            Return p

        End Function

        ''' <summary>
        ''' Side hung counterpart of Style 23, using CasementLeftOpener. It and Style 25 are the two
        ''' factories given Popularity 100, the highest value used in this file.
        ''' </summary>
        Private Shared Function InitStyle024() As WindowDef
            Dim p As New WindowDef("Style 24",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementLeftOpener,
                                                  WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                                                  _allWindowMaterials,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .LibraryId = New System.Guid("fba341a9-6f53-4e37-9943-8e99904e6f8a"),
                .Description = "Side hung next to fixed",
                .Popularity = 100}

            ' Setup order matches Style 23: the width mode, then the calculation, with every
            ' property already fixed by the initializer.
            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            p.CalculateCalculatedParameters()
            Return p
        End Function

        ''' <summary>
        ''' Mirror of Style 24 with the opener on the right, per its elevation and Description. All
        ''' other arguments and properties match Style 24, including Popularity 100.
        ''' </summary>
        Private Shared Function InitStyle025() As WindowDef
            Dim p As New WindowDef("Style 25",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementRightOpener,
                                                  WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                                                  _allWindowMaterials,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .LibraryId = New System.Guid("7ef20336-4ef9-45dc-b723-6ccd5226b2ca"),
                .Description = "Fixed next to side hung",
                .Popularity = 100}

            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)

            p.CalculateCalculatedParameters()

            Return p
        End Function

        ''' <summary>
        ''' Two top hung openers side by side. It is the only factory here passing a seventh
        ''' constructor argument, and, among the two-pane styles 22 to 27, the only one that assigns
        ''' no OpenerWidth.
        ''' </summary>
        Private Shared Function InitStyle026() As WindowDef
            ' The trailing 2 is an extra positional argument whose meaning is set by the WindowDef
            ' constructor. CanHaveDummyFixedPanels is turned off in the initializer, so it is
            ' already False when the width mode and calculation run.
            Dim p As New WindowDef("Style 26",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementHorizontalTopOpeners,
                                                  WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                                                  _allWindowMaterials,
                                                  _standardWindowGlazing,
                                                  2) With {
                .LibraryId = New System.Guid("d40aae87-3f89-45d6-9ae1-905e37bf7cb5"),
                .CanHaveDummyFixedPanels = False,
                .Description = "Double top hung opener",
                .Popularity = 60}

            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)

            ' The calculation runs with CanHaveDummyFixedPanels already False, so any derived
            ' value that depends on that flag reflects it.
            p.CalculateCalculatedParameters()
            Return p

        End Function

        ''' <summary>
        ''' Two side hung openers. Like Style 26 it turns CanHaveDummyFixedPanels off, but unlike
        ''' Style 26 it assigns OpenerWidth and passes no seventh constructor argument.
        ''' </summary>
        Private Shared Function InitStyle027() As WindowDef

            ' Every property in this initializer, including the dummy panel flag, is in place
            ' before SetModuleWidthCalculationMode and the calculation run.
            Dim p As New WindowDef("Style 27",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners,
                                                  WindowDef.WindowGroupEnum.TwoHorizontalPanes,
                                                  _allWindowMaterials,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .LibraryId = New System.Guid("49b6e370-142c-43c5-a38a-94ee5d084b10"),
                .Description = "Double side hung opener",
                .CanHaveDummyFixedPanels = False,
                .Popularity = 60}

            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            p.CalculateCalculatedParameters()
            Return p


        End Function

        ''' <summary>
        ''' First of the three-pane styles. From here on, each factory obtains a height parameter
        ''' and sets the transom height mode to HalfHeight. The ThreePanesWithTwoLeftPanes group is
        ''' shared with 28b, 28c, 30, 32, 35 and 37.
        ''' </summary>
        Private Shared Function InitStyle028() As WindowDef

            ' Calls GetOpenerHeightParameter inline, whereas later factories take it into a local
            ' first; either way the result is assigned once, to OpenerHeight.
            Dim p As New WindowDef("Style 28",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = WindowDef.GetOpenerHeightParameter(),
                .LibraryId = New System.Guid("364bc8d3-4748-4223-ad53-383b909c6e2e"),
                .Description = "Top left top hung with fixed lights",
                .Popularity = 60}

            p.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            ' HalfHeight transom mode joins the width mode. Both are set before the calculation so
            ' it runs with them; every three-pane style in this file uses this same pair.
            p.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            p.CalculateCalculatedParameters()
            Return p

        End Function

        ''' <summary>
        ''' Variant of Style 28 with the same group, materials and glazing, but with elevation
        ''' ThreePanesWithOneRightSidePane. No Description or Popularity is assigned, so both keep
        ''' WindowDef's values from construction.
        ''' </summary>
        Private Shared Function InitStyle028b() As WindowDef
            ' The height comes from GetTopHeightParameter rather than GetOpenerHeightParameter. It
            ' is held in a TopHeightParameter local and then assigned to OpenerHeight in the
            ' initializer below.
            Dim topHeight As TopHeightParameter = WindowDef.GetTopHeightParameter()

            ' Requests the opener width with "Top Width" instead of Nothing. This factory and
            ' Style 29b are the only two calls in this file that pass a string to
            ' GetOpenerWidthParameter.
            Dim s As New WindowDef("Style 28b",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.ThreePanesWithOneRightSidePane,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter("Top Width"),
                .OpenerHeight = topHeight,
                .LibraryId = New System.Guid("51428225-ca20-4b5b-ba14-25ae523a1734")}

            ' The setup order after construction is the same as in Style 28: width mode, transom
            ' mode, then the calculation.
            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Variant of Style 28 that differs in its elevation, CasementTopLeftOpenerFixedLower, and
        ''' in assigning no Description or Popularity. The opener height is taken through a local,
        ''' as in the later styles.
        ''' </summary>
        Private Shared Function InitStyle028c() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 28c",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopLeftOpenerFixedLower,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("5fef8a2a-689d-40f9-b006-d7487ade1861")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Right hand counterpart of Style 28: CasementTopRightOpenerTopHung with group
        ''' ThreePanesWithTwoRightPanes. Inputs, setup order and Popularity 60 are otherwise the
        ''' same.
        ''' </summary>
        Private Shared Function InitStyle029() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 29",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("f14ff768-0e19-47f7-b938-33dc3d24c01a"),
                .Description = "Top right top hung with fixed lights",
                .Popularity = 60}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Right hand counterpart of 28b, using elevation ThreePanesWithOneLeftSidePane. A top
        ''' height parameter is stored as OpenerHeight, the width is requested with "Top Width", and
        ''' no Description or Popularity is assigned.
        ''' </summary>
        Private Shared Function InitStyle029b() As WindowDef
            Dim topHeight As TopHeightParameter = WindowDef.GetTopHeightParameter()

            Dim s As New WindowDef("Style 29b",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.ThreePanesWithOneLeftSidePane,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter("Top Width"),
                .OpenerHeight = topHeight,
                .LibraryId = New System.Guid("b76a5982-d4bb-4df4-b728-8bd6c982048e")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Right hand counterpart of 28c, using CasementTopRightOpenerFixedLower. Like 28c, it
        ''' leaves Description and Popularity unassigned.
        ''' </summary>
        Private Shared Function InitStyle029c() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 29c",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopRightOpenerFixedLower,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("fef2b995-0240-4664-9f66-9e3d3e9d016b")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Two top hung openers on the left over one another beside a fixed light, per its
        ''' Description, in the two-left-panes group. The setup sequence is the same as in Style 28.
        ''' </summary>
        Private Shared Function InitStyle030() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 30",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenerTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("ba04c1d8-64eb-4fe3-bccb-a5b00b051e7b"),
                .Description = "Two left hand top hung openers and fixed light",
                .Popularity = 60}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Mirror of Style 30 with right hand openers and the two-right-panes group. All other
        ''' inputs match Style 30.
        ''' </summary>
        Private Shared Function InitStyle031() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 31",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenerTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New Guid("31392881-05ed-4f01-97e8-4888891f3828"),
                .Description = "Two right hand top hung openers and fixed light",
                .Popularity = 60}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Two-left-panes group with elevation CasementLeftOpenerTopOpener: a top opener over a
        ''' side hung one, beside a fixed light, per its Description.
        ''' </summary>
        Private Shared Function InitStyle032() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 32",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpener,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("72aadf9b-c2de-4428-8763-3179a7fcb977"),
                .Description = "Top over side hung opener next to fixed",
                .Popularity = 60}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Mirror of Style 32 in the two-right-panes group. Unlike Style 32, it assigns Popularity
        ''' only after the calculation.
        ''' </summary>
        Private Shared Function InitStyle033() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 33",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpener,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("9ff1100d-4c05-4d73-b06c-f9e9cff3313f"),
                .Description = "Fixed next to top over side hung opener"}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()

            ' Popularity is set after CalculateCalculatedParameters. The calculation therefore ran
            ' while Popularity still held its value from construction; Style 34 uses the same
            ' order.
            s.Popularity = 60

            Return s
        End Function

        ''' <summary>
        ''' Uses the two-right-panes group although its elevation name starts with a left opener.
        ''' Per its Description, the right side holds top hung over fixed and the left is one full
        ''' height opener. Group and elevation are separate constructor arguments, so changing one
        ''' does not change the other.
        ''' </summary>
        Private Shared Function InitStyle034() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 34",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("d89758e8-5712-4178-b9ee-e0bf56a6aceb"),
                .Description = "Right top hung over fixed with full height top hung left hand"}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            ' As in Style 33, Popularity is assigned after the calculation rather than before it.
            s.Popularity = 60
            Return s
        End Function

        ''' <summary>
        ''' Mirror of Style 34 in the two-left-panes group. Unlike Style 34, it sets Popularity
        ''' before the calculation.
        ''' </summary>
        Private Shared Function InitStyle035() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 35",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("af97468b-fe60-433f-8669-d52ad34d0261"),
                .Description = "Left top hung over fixed with full height top hung right hand"}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            ' Popularity is set here between the mode setters and the calculation, so the
            ' calculation runs with the value 60 in place.
            s.Popularity = 60
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Side hung opener beside a top opener over fixed, per its Description, in the
        ''' two-right-panes group. Its Popularity is 80, set between the mode setters and the
        ''' calculation.
        ''' </summary>
        Private Shared Function InitStyle036() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 36",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoRightPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("8a530e21-2a75-415f-a47a-5f2d2c0f1b1e"),
                .Description = "Side hung next to top over fixed"}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)

            s.Popularity = 80

            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Mirror of Style 36 in the two-left-panes group, with the same Popularity 80 placed
        ''' before the calculation.
        ''' </summary>
        Private Shared Function InitStyle037() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 37",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoLeftPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("a8b78f7e-988e-429c-a448-2c241050e74d"),
                .Description = "Top over fixed next to side hung"}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.Popularity = 80

            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' First of the two-bottom-panes styles (38 to 45). Except for 38b, all of them store the
        ''' opener height in OpenerHeight, and none of them assigns a Description or Popularity.
        ''' </summary>
        Private Shared Function InitStyle038() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 38",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementBottomLeftOpenerLeftHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("0a2ce357-5986-4471-b819-8242bdda4f0a")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Same group as Style 38, but with elevation CasementThreePanesWithTwoBottomPanes. It
        ''' stores the height parameter in BottomHeight and leaves OpenerHeight unassigned; it is
        ''' the only factory in this file that sets BottomHeight.
        ''' </summary>
        Private Shared Function InitStyle038b() As WindowDef
            ' Although this value comes from GetOpenerHeightParameter, it feeds BottomHeight in
            ' the initializer below, not OpenerHeight.
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 38b",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementThreePanesWithTwoBottomPanes,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .BottomHeight = openerHeight,
                .LibraryId = New System.Guid("781b9fcb-51d2-4bde-99ba-8f45287399d9")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Mirror of Style 38, with the bottom right opener right hung. Apart from the elevation
        ''' and LibraryId, the inputs are the same.
        ''' </summary>
        Private Shared Function InitStyle039() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 39",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("f8e2755d-fb82-4000-ba1b-e962540370db")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Two-bottom-panes style whose bottom openers are both top hung, by elevation name. Its
        ''' inputs match Style 38 apart from the elevation and LibraryId.
        ''' </summary>
        Private Shared Function InitStyle040() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 40",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementBottomOpenersTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("e22cbca7-d7a1-416f-8f02-131a8e5ae597")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Two-bottom-panes style whose bottom openers are left and right hung, by elevation name.
        ''' Its setup is the same as Style 40.
        ''' </summary>
        Private Shared Function InitStyle041() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 41",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementBottomOpenersLeftAndRightHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("846d3a15-a067-4b7e-9628-b254c50c8a5a")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Two-bottom-panes style with left openers in the top and bottom positions, top and left
        ''' hung by elevation name. Its setup sequence is the same as Style 38.
        ''' </summary>
        Private Shared Function InitStyle042() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 42",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenersTopAndLeftHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("ef39599e-5bf5-46cc-a36e-7c3f11ae3ef7")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)

            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Mirror of Style 42, with right openers in the top and bottom positions, top and right
        ''' hung.
        ''' </summary>
        Private Shared Function InitStyle043() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 43",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("affae55b-e712-48f3-a408-0c46f68c70ed")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Two-bottom-panes style with openers in the top pane and both bottom panes, by elevation
        ''' name. It is the first of this group to set CanHaveDummyFixedPanels to False, and does so
        ''' in the initializer.
        ''' </summary>
        Private Shared Function InitStyle044() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 44",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpenersTopHung,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("dce64db4-8d52-408a-bd28-bf564a138976"),
                .CanHaveDummyFixedPanels = False}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' Sets the same dummy panel flag as Style 44, but after both mode setters instead of in
        ''' the initializer.
        ''' </summary>
        Private Shared Function InitStyle045() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 45",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpeners,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoBottomPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("318d4fea-42b1-4d3a-a425-945425eb6a89")}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            ' Must stay above CalculateCalculatedParameters. With the flag set here, the
            ' calculation runs with False, just as it does for Style 44.
            s.CanHaveDummyFixedPanels = False
            s.CalculateCalculatedParameters()
            Return s
        End Function

        ''' <summary>
        ''' The only style in this file with group ThreePanesWithTwoTopPanes: two top hung openers
        ''' over one fixed lower pane. Unlike Styles 38 to 45, it sets a Description and a
        ''' Popularity of 60.
        ''' </summary>
        Private Shared Function InitStyle046() As WindowDef
            Dim openerHeight As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter()

            Dim s As New WindowDef("Style 46",
                                                  WindowTypeEnum.Standard,
                                                  ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungOneFixedLower,
                                                  WindowDef.WindowGroupEnum.ThreePanesWithTwoTopPanes,
                                                  _windowMaterialsExcludingAluminiumClad,
                                                  _standardWindowGlazing) With {
                .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
                .OpenerHeight = openerHeight,
                .LibraryId = New System.Guid("0afd2e81-e2e0-4189-a34d-95c1a1364ec3"),
                .Description = "Double top opener over fixed"}

            s.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
            s.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
            s.Popularity = 60
            ' The calculation runs after Popularity and both modes are set, so the returned object
            ' reflects every setting made above.
            s.CalculateCalculatedParameters()
            Return s

        End Function

    End Class
End Namespace
