Namespace Parametrics
Partial Public Class WindowDefFactory

    ''' <summary>
    ''' Plain single sash with no bars. Unlike the barred single-sash styles, it leaves BarThickness
    ''' unset.
    ''' </summary>
    Private Shared Function InitStyleS01() As WindowDef
        ' All sash styles here use WindowTypeEnum.Standard and turn off dummy fixed panels. The
        ' elevation style and group passed here decide the layout.
        Dim paraWin As New WindowDef("Style S1",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.Sash,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Non bar",
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("66e78da0-2a99-4c20-bc0d-eaf774b8ba80"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' This must stay after the With block. The object initialiser assigns Description,
        ' BarThickness, LibraryId and the rest only after the constructor returns, so the
        ' calculation sees the final values only when it runs here.
        paraWin.CalculateCalculatedParameters()
        ' Each call builds a new WindowDef, so changes a caller makes to the returned def never
        ' reach the def that a later call returns.
        Return paraWin
    End Function

    ''' <summary>
    ''' Every barred single-sash style takes its bar size from the same GetSashBarThicknessParameter
    ''' call. A change there moves all of them together.
    ''' </summary>
    Private Shared Function InitStyleS02() As WindowDef
        ' S2 differs from S1 only in elevation style, Description, LibraryId and the BarThickness
        ' it sets; type, group, the two Shared arrays and the costing name are the same.
        Dim paraWin As New WindowDef("Style S2",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashHalfCentreBar,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Half centre bar",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("170d8135-1b29-4acb-8587-b109a83476ff"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' Same ordering rule as S1: calculate only after the With block has set BarThickness.
        paraWin.CalculateCalculatedParameters()
        ' The def is returned only after calculation, so no caller sees S2 with its calculated
        ' parameters unset.
        Return paraWin
    End Function

    ''' <summary>
    ''' Built like S2, with SashCentreBar in place of SashHalfCentreBar and its own Description and
    ''' LibraryId.
    ''' </summary>
    Private Shared Function InitStyleS03() As WindowDef
        ' Every style in this file passes the same two Shared arrays for materials and glazing, so
        ' all sash styles offer one set of choices, and a change to either array changes them all.
        Dim paraWin As New WindowDef("Style S3",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashCentreBar,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Centre bar",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("7e57d60a-16d3-44ca-92b1-9636f206b3ba"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' Omitting this call would return S3 with its calculated parameters as the constructor
        ' left them, since BarThickness is assigned only after the constructor.
        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    ''' <summary>
    ''' The layout is SashAsymmetric. Only the elevation style and LibraryId distinguish it from the
    ''' other barred single-sash styles.
    ''' </summary>
    Private Shared Function InitStyleS04() As WindowDef
        ' Like S2 and S3 it is SingleSash with the "Vertical Sliding Window" costing name, so
        ' nothing in its costing name separates it from them; every single-sash style shares that
        ' string.
        Dim paraWin As New WindowDef("Style S4",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashAsymmetric,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Asymnetric",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("9ff884d0-947d-4103-9f2f-47ed453fbe15"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' A new barred single-sash style should follow this pattern: construct, set BarThickness
        ' in the With block, calculate, then return.
        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    ''' <summary>
    ''' S5 is SingleSash with SashThreeLight; it is not the three-sash S14, which uses TripleSash
    ''' and SashThreePaneCoupled.
    ''' </summary>
    Private Shared Function InitStyleS05() As WindowDef
        ' Description is free text and nothing here keeps it unique, as S12 and S15 show.
        Dim paraWin As New WindowDef("Style S5",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashThreeLight,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Three light",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("57a6a838-2702-4edb-83fb-0bcac27b0530"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' Nothing in these Init functions recalculates the def after it is returned, so the values
        ' calculated here reflect the def as it stands at this point.
        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    ''' <summary>
    ''' S6 and S7 share the word Marginal but have different elevation styles, SashMarginal3Light
    ''' and SashMarginalBorder, and so separate layouts.
    ''' </summary>
    Private Shared Function InitStyleS06() As WindowDef
        ' The name "Style S6" is unique across these functions, as is every other Style S name, so
        ' the name can also tell styles apart.
        Dim paraWin As New WindowDef("Style S6",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashMarginal3Light,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Marginal 3 light",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("248ab94b-decb-44e3-802e-f23e659aa58d"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    ''' <summary>
    ''' Apart from its elevation style, Description and LibraryId, every argument and property of S7
    ''' equals S6's.
    ''' </summary>
    Private Shared Function InitStyleS07() As WindowDef
        Dim paraWin As New WindowDef("Style S7",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashMarginalBorder,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Marginal border",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("80d3ca5f-2286-456f-b294-f8181b40fdb0"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    ''' <summary>
    ''' LibraryId values are unique per style in this file. Keep each one fixed, because it is the
    ''' one per-style identifier besides the name and elevation style.
    ''' </summary>
    Private Shared Function InitStyleS08() As WindowDef
        ' S8, S9 and S10 form a Georgian set that differs only in elevation style, Description and
        ' LibraryId; every other argument and property is identical.
        Dim paraWin As New WindowDef("Style S8",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashFullGeorgian,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Full Georgian",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("a23bce74-a597-43d6-b353-c38ea35d3e99"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' The Georgian styles get no extra setup such as CentreWidth or a module width mode; those
        ' appear only in S14.
        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    Private Shared Function InitStyleS09() As WindowDef
        ' SashHalfGeorgian is used by no other style here; each elevation style appears exactly
        ' once across S1 to S15.
        Dim paraWin As New WindowDef("Style S9",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashHalfGeorgian,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Half Georgian",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("fc0fca04-ba6a-49f2-951f-9b5179969cd4"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    Private Shared Function InitStyleS10() As WindowDef
        Dim paraWin As New WindowDef("Style S10",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashGeorgianVariant,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Georgian variant",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("e3756b7b-8c10-4da1-a710-a6f4f2e21b9d"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' S10 leaves the module width calculation mode as the constructor set it, since only S14
        ' calls SetModuleWidthCalculationMode.
        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    Private Shared Function InitStyleS11() As WindowDef
        Dim paraWin As New WindowDef("Style S11",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashTwoFifthsTHSSplit,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Two fifths split",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("8d1d15af-b6cd-4786-b858-f9a020858fa2"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    Private Shared Function InitStyleS12() As WindowDef
        ' S12 matches S15 in Description, type, group, arrays, costing name and bar source; only
        ' the name, elevation style and LibraryId differ.
        Dim paraWin As New WindowDef("Style S12",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashOneThirdRDSplit,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "One third split",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("6807f5e2-47ba-4998-9c50-b322b8e38e7a"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

    ''' <summary>
    ''' Double sash uses SashCoupledBarThickness for the bar joining the two sashes, and sets no
    ''' BarThickness. Its costing name ends in "x 2", so it is costed separately from single sashes.
    ''' </summary>
    Private Shared Function InitStyleS13() As WindowDef
        ' Group is DoubleSash, so S13 and S14 are the only defs here outside SingleSash.
        Dim paraWin As New WindowDef("Style S13",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashTwoPaneCoupled,
                                     WindowDef.WindowGroupEnum.DoubleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "Double non bar",
       .SashCoupledBarThickness = WindowDef.GetSashCoupleBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .FrameStyleNameForCosting = "Vertical Sliding Window x 2",
       .LibraryId = New Guid("8db2e53a-a8d0-4b19-9382-67bc6f2f80aa")
                                }

        ' BarThickness stays unset for S13, as for S1, so the calculation runs without a
        ' BarThickness from this factory.
        paraWin.CalculateCalculatedParameters()
        ' S13's costing name differs from S14's only in the multiplier suffix, x 2 against x 3.
        Return paraWin
    End Function

    ''' <summary>
    ''' This is the only style here that carries a CentreWidth and a module width calculation mode.
    ''' Its costing name ends in "x 3".
    ''' </summary>
    Private Shared Function InitStyleS14() As WindowDef
        ' A new parameter is created on each call, so no other def shares this
        ' CentreWidthParameter instance.
        Dim centreWidthParameter As New CentreWidthParameter(800, 200, 99999)

        ' S14 combines TripleSash, SashThreePaneCoupled, CentreWidth and the coupled bar
        ' parameter; S13 shares only the coupled bar parameter.
        Dim sash14 As New WindowDef("Style S14",
                                    WindowTypeEnum.Standard,
                                    ParametricWindowElevationStyleEnum.SashThreePaneCoupled,
                                    WindowDef.WindowGroupEnum.TripleSash,
                                    _windowMaterialsExcludingAluminiumClad,
                                    _sashWindowGlazing) With {
       .Description = "Triple non bar",
       .CentreWidth = centreWidthParameter,
       .SashCoupledBarThickness = WindowDef.GetSashCoupleBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("0033479c-307b-40fa-bd4f-830da499eba1"),
        .FrameStyleNameForCosting = "Vertical Sliding Window x 3"
                                }

        ' This must run before CalculateCalculatedParameters so the calculation uses ThirdWidth.
        ' Swapping the two lines would calculate under whatever mode the constructor left.
        sash14.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
        sash14.CalculateCalculatedParameters()
        ' Returned with ThirdWidth already applied and the parameters calculated under it.
        Return sash14
    End Function

    ''' <summary>
    ''' S15 has the same Description as S12 but a different elevation style (SashOneThirdSplitNoBars
    ''' against SashOneThirdRDSplit). Code telling them apart must use the elevation style or
    ''' LibraryId.
    ''' </summary>
    Private Shared Function InitStyleS15() As WindowDef
        ' Despite its SashOneThirdSplitNoBars elevation style, S15 still receives BarThickness
        ' from GetSashBarThicknessParameter like the other single-sash styles from S2 on.
        Dim paraWin As New WindowDef("Style S15",
                                     WindowTypeEnum.Standard,
                                     ParametricWindowElevationStyleEnum.SashOneThirdSplitNoBars,
                                     WindowDef.WindowGroupEnum.SingleSash,
                                     _windowMaterialsExcludingAluminiumClad,
                                     _sashWindowGlazing) With {
       .Description = "One third split",
       .BarThickness = WindowDef.GetSashBarThicknessParameter(),
       .CanHaveDummyFixedPanels = (False),
       .LibraryId = New Guid("8b74383d-2b33-46bc-8535-becae0e995a8"),
          .FrameStyleNameForCosting = "Vertical Sliding Window"
                                 }

        ' Any style added after this one needs its own LibraryId and the same calculate-after-With
        ' order.
        paraWin.CalculateCalculatedParameters()
        Return paraWin
    End Function

End Class
End Namespace
