' Builds one WindowDef per casement elevation style, from Style 47 to Style 72 plus Styles 62b and
' 70b, each in its own shared function of the partial WindowDefFactory class. Each function
' follows the same path: it fetches the size parameter objects it needs from WindowDef's shared
' getters and passes name, window type, elevation style, pane group, material set and glazing set
' to the constructor. An object initializer then fills the sizing parameters, LibraryId and
' optional properties, the calculation modes and popularity are set, and
' CalculateCalculatedParameters is called. Styles in the TwoByTwoPanes group use HalfWidth module
' mode, and every other group here uses ThirdWidth. The material and glazing sets are shared
' fields of the class, referenced by name in each constructor call.
Namespace Parametrics

Partial Public Class WindowDefFactory

#Region "ParametricWindowElevationStyleEnum ordered by name"

	''' <summary>
	''' Builds Style 47. In VB the function name also serves as the return variable, so the object
	''' assigned to InitStyle047 below is the one every later statement changes and the one the
	''' caller receives at End Function.
	''' </summary>
	Private Shared Function InitStyle047() As WindowDef

		' The opener height parameter is fetched into a local before construction so the
		' initializer can assign it. The opener width is fetched inline, with Nothing as its
		' argument, as in all nine opener-sized styles in this part of the class.
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter

		' The constructor arguments are, in order, display name, window type, elevation style,
		' pane group, allowed materials and allowed glazing. Each style here has its own Guid
		' literal for LibraryId, and no two shown are alike, so a function copied to add a style
		' needs a new one.
		InitStyle047 = New WindowDef("Style 47",
							 WindowTypeEnum.Standard,
							 ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungTwoFixedLower,
							 WindowDef.WindowGroupEnum.TwoByTwoPanes,
							 _windowMaterialsExcludingAluminiumClad,
							 _standardWindowGlazing) With {
				  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
				  .OpenerHeight = oh_p,
				  .LibraryId = New Guid("3af0701f-c84c-4894-aafc-01f87957a7a4"),
				  .Description = "Double top opener over double fixed light"}
		' TwoByTwoPanes styles (47 to 52) pair with HalfWidth. Changing the group without also
		' changing the mode would break the pairing that every function in this part of the class
		' keeps.
		InitStyle047.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
		' Popularity is set on only some styles. Most of them use 60, Style 63 uses 80 and Style
		' 60 uses 100, while the others leave whatever WindowDef starts with.
		InitStyle047.Popularity = 60
		InitStyle047.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		' CalculateCalculatedParameters runs after the sizing parameters and both calculation
		' modes are in place, which is the order used throughout this part of the class.
		InitStyle047.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 48. It follows Style 47's shape with a different elevation style value,
	''' LibraryId and Description, and it sets the transom mode before Popularity; both end up set
	''' before the calculation call either way.
	''' </summary>
	Private Shared Function InitStyle048() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter

		InitStyle048 = New WindowDef("Style 48",
						 WindowTypeEnum.Standard,
						 ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener,
						 WindowDef.WindowGroupEnum.TwoByTwoPanes,
						 _windowMaterialsExcludingAluminiumClad,
						 _standardWindowGlazing) With {
			  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
			  .OpenerHeight = oh_p,
			  .LibraryId = New Guid("5d8de1a0-e768-4e46-9642-a5a61546ecdf"),
			  .Description = "Left hand top hung over left hand side opener next to double fixed lights"}
		InitStyle048.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
		InitStyle048.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle048.Popularity = 60
		InitStyle048.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 49. Unlike its neighbours, it assigns Description in a separate statement after
	''' construction rather than in the initializer, but the text is still in place before
	''' CalculateCalculatedParameters runs.
	''' </summary>
	Private Shared Function InitStyle049() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter

		InitStyle049 = New WindowDef("Style 49",
						 WindowTypeEnum.Standard,
						 ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener,
						 WindowDef.WindowGroupEnum.TwoByTwoPanes,
						 _windowMaterialsExcludingAluminiumClad,
						 _standardWindowGlazing) With {
			  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
			  .OpenerHeight = oh_p,
			  .LibraryId = New Guid("2106a902-bddd-4756-a55e-3639d0053adc")
			}
		InitStyle049.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
		InitStyle049.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		' Description is set here between the mode calls and Popularity, so all property values
		' are final by the time the calculation call below runs.
		InitStyle049.Description = "Right hand top hung over right hand side opener next to double fixed lights"
		InitStyle049.Popularity = 60
		InitStyle049.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 50. It and Style 51 share every argument except the elevation style value, the
	''' LibraryId and the Description text.
	''' </summary>
	Private Shared Function InitStyle050() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter

		InitStyle050 = New WindowDef("Style 50",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener,
					 WindowDef.WindowGroupEnum.TwoByTwoPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
			  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
			  .OpenerHeight = oh_p,
			  .LibraryId = New Guid("033004bf-4f2c-4a08-a111-56ebe4373c8b"),
			  .Description = "Left hand side opener under fixed light right hand top hung over fixed light "}
		InitStyle050.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
		InitStyle050.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle050.Popularity = 60
		InitStyle050.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 51, laid out like Style 50 apart from its elevation style, LibraryId and
	''' Description.
	''' </summary>
	Private Shared Function InitStyle051() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter

		InitStyle051 = New WindowDef("Style 51",
				 WindowTypeEnum.Standard,
				 ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener,
				 WindowDef.WindowGroupEnum.TwoByTwoPanes,
				 _windowMaterialsExcludingAluminiumClad,
				 _standardWindowGlazing) With {
	  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
	  .OpenerHeight = oh_p,
	  .LibraryId = New Guid("76d47196-0dff-44e4-81ff-8055cc21b60f"),
	  .Description = "Right hand side opener under fixed light left hand top hung over fixed light "}
		InitStyle051.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
		InitStyle051.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle051.Popularity = 60
		InitStyle051.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 52, the only TwoByTwoPanes style here with neither a Description nor a
	''' Popularity. With Style 61, it is one of the two styles in this part of the class that set
	''' CanHaveDummyFixedPanels to False; all others leave that property untouched.
	''' </summary>
	Private Shared Function InitStyle052() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter

		InitStyle052 = New WindowDef("Style 52",
				 WindowTypeEnum.Standard,
				 ParametricWindowElevationStyleEnum.CasementQuadTopOpenersTopHungBottomOpeners,
				 WindowDef.WindowGroupEnum.TwoByTwoPanes,
				 _windowMaterialsExcludingAluminiumClad,
				 _standardWindowGlazing) With {
	  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
	  .OpenerHeight = oh_p,
	  .LibraryId = New Guid("da47b650-e08b-4680-bcb4-47d92413dbfe"),
	  .CanHaveDummyFixedPanels = False}
		InitStyle052.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.HalfWidth)
		InitStyle052.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle052.CalculateCalculatedParameters()
	End Function

	''' <summary>
	''' Builds Style 53 from left width, right width and top height parameters instead of opener
	''' sizes. Each getter is called once, and its result goes straight into the matching
	''' initializer property.
	''' </summary>
	Private Shared Function InitStyle053() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim top_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle053 = New WindowDef("Style 53",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePane,
					 WindowDef.WindowGroupEnum.FivePanesWithDoubleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = top_p, .LibraryId = New Guid("c5c8e579-fb6b-4269-a55e-da255806c85d")
			}
		' The FivePanesWithDoubleSidePanes group takes ThirdWidth like every group other than
		' TwoByTwoPanes, and HalfHeight for the transom.
		InitStyle053.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle053.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle053.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 54 in the ThreeHorizontalPanes group. Only the two side width parameters are
	''' supplied, so no top height parameter is fetched.
	''' </summary>
	Private Shared Function InitStyle054() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		InitStyle054 = New WindowDef("Style 54",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanes,
					 WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .LibraryId = New Guid("6a473cd3-2ec3-4b89-a17d-d9a458a5c797"),
				  .Description = "Triple fixed light"}
		' No transom mode is set. The same holds for every ThreeHorizontalPanes style (54 and 56
		' to 61), while every other style in this part of the class sets HalfHeight.
		InitStyle054.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle054.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 55 in the ThreeHorizontalByTwoVerticalPanes group from left, right and top
	''' parameters, with no Description or Popularity.
	''' </summary>
	Private Shared Function InitStyle055() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim top_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle055 = New WindowDef("Style 55",
									 WindowTypeEnum.Standard,
									 ParametricWindowElevationStyleEnum.CasementSixPanes,
									 WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes,
									 _windowMaterialsExcludingAluminiumClad,
									 _standardWindowGlazing) With
		   {.LeftWidth = lw_p, .RightWidth = rw_p,
			.TopHeight = top_p, .LibraryId = New Guid("fa1c4f21-bf6b-4760-b38f-6a9f4bdd31dc")}
		' Here the transom mode is set before the module width mode, the reverse of the other
		' functions; both still precede the calculation call.
		InitStyle055.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle055.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle055.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 56 with the side width parameters only. It sets Popularity between the module
	''' mode and the calculation call.
	''' </summary>
	Private Shared Function InitStyle056() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		InitStyle056 = New WindowDef("Style 56",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerTopHung,
					 WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .LibraryId = New Guid("1eb51f8e-2053-41e4-8099-f2c2b15e462d"),
				  .Description = "Centre top opener with fixed lights either side"
				}
		InitStyle056.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle056.Popularity = 60
		InitStyle056.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 57. It matches Style 56 in group, materials, parameters and popularity, and
	''' differs only in elevation style, LibraryId and Description.
	''' </summary>
	Private Shared Function InitStyle057() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		InitStyle057 = New WindowDef("Style 57",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerLeftHung,
					 WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .LibraryId = New Guid("8fc4eb5f-444d-4b01-9dde-9824fec76201"),
				  .Description = "Centre LH opener, fixed lights either side"
				  }
		InitStyle057.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle057.Popularity = 60
		InitStyle057.CalculateCalculatedParameters()
	End Function

	''' <summary>
	''' Builds Style 58, the third ThreeHorizontalPanes variant with a centre opener.
	''' </summary>
	Private Shared Function InitStyle058() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		InitStyle058 = New WindowDef("Style 58",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerRightHung,
					 WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .LibraryId = New Guid("156aecc6-16c0-4c8a-be17-6f3cf5a6cfe0"),
				  .Description = "Centre RH opener, fixed lights either side"
				  }
		InitStyle058.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle058.CalculateCalculatedParameters()
		' Popularity is assigned after CalculateCalculatedParameters here, which makes it the only
		' property in this part of the class set after that call.
		InitStyle058.Popularity = 60
	End Function


	''' <summary>
	''' Builds Style 59. It and Style 60 are the only styles here constructed with
	''' _allWindowMaterials rather than _windowMaterialsExcludingAluminiumClad.
	''' </summary>
	Private Shared Function InitStyle059() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		InitStyle059 = New WindowDef("Style 59",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpenersTopHung,
  WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
					 _allWindowMaterials,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .LibraryId = New Guid("26cf893f-2a2a-4849-ac05-f5a7862fecb5"),
				  .Description = "Two top hung with fixed light"
			}
		InitStyle059.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle059.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 60. It sets Popularity inside the initializer, at 100, the highest value used
	''' in this part of the class.
	''' </summary>
	Private Shared Function InitStyle060() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		InitStyle060 = New WindowDef("Style 60",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpeners,
WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
					 _allWindowMaterials,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .LibraryId = New Guid("c80caebf-c933-4bc0-b996-b1671cd9fd79"),
				  .Description = "Two side hungs with fixed light",
				  .Popularity = 100
			}
		InitStyle060.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle060.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 61, a ThreeHorizontalPanes style that sets CanHaveDummyFixedPanels to False in
	''' its initializer, as Style 52 does.
	''' </summary>
	Private Shared Function InitStyle061() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter

		InitStyle061 = New WindowDef("Style 61",
		WindowTypeEnum.Standard,
		ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesOpenersTopHung,
		WindowDef.WindowGroupEnum.ThreeHorizontalPanes,
		_windowMaterialsExcludingAluminiumClad,
		_standardWindowGlazing) With {
									.LeftWidth = lw_p,
									.RightWidth = rw_p,
									.LibraryId = New Guid("f2b727ae-5666-4067-b729-6533d87d5fc8"),
									.Description = "Triple top hung",
									.CanHaveDummyFixedPanels = False
								 }
		InitStyle061.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle061.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 62 in the FourPanesWithSingleSidePanes group. It is sized by opener width and
	''' opener height like the TwoByTwoPanes styles, but it uses ThirdWidth for the module mode.
	''' </summary>
	Private Shared Function InitStyle062() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter
		InitStyle062 = New WindowDef("Style 62",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersTopHung,
					 WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
						  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
						  .OpenerHeight = oh_p,
						  .LibraryId = New Guid("c0da33de-62f0-4d80-9eff-ab13382fccdd"),
						  .Description = "Two top hungs with top over fixed"
						  }
		InitStyle062.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle062.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle062.Popularity = 60

		InitStyle062.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 62b. It shares Style 62's group, but it assigns a TopHeight parameter where
	''' Style 62 assigns OpenerHeight, and it keeps the opener width from the shared getter.
	''' </summary>
	Private Shared Function InitStyle062b() As WindowDef
		Dim ht_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle062b = New WindowDef("Style 62b",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleSidePanes,
					 WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes,
						 _windowMaterialsExcludingAluminiumClad,
						 _standardWindowGlazing) With {
				  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
				  .TopHeight = ht_p,
				  .LibraryId = New Guid("57d2d4a5-f4a0-4240-99e3-8dde4add649f")
				  }
		InitStyle062b.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle062b.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle062b.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 63, sized like Style 62 through opener width and height. It sets Popularity to
	''' 80 inside the initializer.
	''' </summary>
	Private Shared Function InitStyle063() As WindowDef
		Dim oh_p As OpenerHeightParameter = WindowDef.GetOpenerHeightParameter
		InitStyle063 = New WindowDef("Style 63",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners,
					 WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
				  .OpenerWidth = WindowDef.GetOpenerWidthParameter(Nothing),
				  .OpenerHeight = oh_p,
				  .LibraryId = New Guid("b95065a4-7e58-4fe0-9a1e-1bc6171e4491"),
				  .Description = "Two side hungs with top over fixed",
				  .Popularity = 80
				  }
		InitStyle063.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle063.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle063.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 64 from four parameters. TopHeight receives a SideTopHeightParameter and
	''' MiddleHeight receives a CentreTopHeightParameter; Styles 65 and 67 use the same set.
	''' </summary>
	Private Shared Function InitStyle064() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim st_p As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter
		Dim ct_p As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter
		InitStyle064 = New WindowDef("Style 64",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpenersCentreTopOpener,
					 WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .TopHeight = st_p,
				  .MiddleHeight = ct_p,
				  .LibraryId = New Guid("6dfb4bbd-eec1-4891-9163-548d15c29342"),
				  .Description = "Two side hungs under fixed lights, centre top hung over fixed light",
				  .Popularity = 60
				  }
		InitStyle064.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle064.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle064.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 65 with the same four parameters as Style 64, but with no Description or
	''' Popularity.
	''' </summary>
	Private Shared Function InitStyle065() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim st_p As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter
		Dim ct_p As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter
		InitStyle065 = New WindowDef("Style 65",
	 WindowTypeEnum.Standard,
	 ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpeners,
	 WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes,
	 _windowMaterialsExcludingAluminiumClad,
	 _standardWindowGlazing) With {
				  .LeftWidth = lw_p,
				  .RightWidth = rw_p,
				  .TopHeight = st_p,
				  .MiddleHeight = ct_p,
				  .LibraryId = New Guid("08516214-b5a6-446e-8ade-f02d1f4e5bb5")}
		InitStyle065.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle065.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle065.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 66. A SideTopHeightParameter goes into TopHeight and MiddleHeight is left
	''' unset, which is the pattern shared by Styles 68 and 69 in the same five-pane group.
	''' </summary>
	Private Shared Function InitStyle066() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim st_p As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter
		InitStyle066 = New WindowDef("Style 66",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners,
					 WindowDef.WindowGroupEnum.FivePanesWithDoubleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = st_p, .LibraryId = New Guid("85af5fa4-7fa4-4a3d-9568-d724ce3f8019")
			}
		InitStyle066.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle066.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle066.CalculateCalculatedParameters()
	End Function

	''' <summary>
	''' Builds Style 67 with the side-width, side-top and centre-top parameters of Style 64.
	''' </summary>
	Private Shared Function InitStyle067() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim st_p As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter
		Dim ct_p As CentreTopHeightParameter = WindowDef.GetCentreTopHeightParameter
		InitStyle067 = New WindowDef("Style 67",
																	  WindowTypeEnum.Standard,
																	  ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpenersCentreTopOpener,
																	  WindowDef.WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes,
																	  _windowMaterialsExcludingAluminiumClad,
																	  _standardWindowGlazing) With {.LeftWidth = lw_p,
																									.RightWidth = rw_p,
																									.TopHeight = st_p,
																									.MiddleHeight = ct_p,
							  .LibraryId = New Guid("3bc5702b-7bc4-4b4a-8127-b839deab6931")}
		InitStyle067.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle067.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle067.CalculateCalculatedParameters()
	End Function

	''' <summary>
	''' Builds Style 68 with the left, right and side-top parameters used by Style 66.
	''' </summary>
	Private Shared Function InitStyle068() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim st_p As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter
		InitStyle068 = New WindowDef("Style 68",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung,
					 WindowDef.WindowGroupEnum.FivePanesWithDoubleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = st_p, .LibraryId = New Guid("5a17dd89-646c-473b-8099-b007c9c45f25")
			}
		InitStyle068.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle068.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle068.CalculateCalculatedParameters()
	End Function

	''' <summary>
	''' Builds Style 69 with the same parameter set and modes as Styles 66 and 68.
	''' </summary>
	Private Shared Function InitStyle069() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim st_p As SideTopHeightParameter = WindowDef.GetSideTopHeightParameter
		InitStyle069 = New WindowDef("Style 69",
					 WindowTypeEnum.Standard,
						 ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung,
					 WindowDef.WindowGroupEnum.FivePanesWithDoubleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = st_p, .LibraryId = New Guid("8f598804-9caf-450f-918d-d74577f77e67")
			}
		InitStyle069.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle069.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle069.CalculateCalculatedParameters()
	End Function

	''' <summary>
	''' Builds Style 70 in the FourPanesWithThreeTopPanes group. It uses a plain TopHeightParameter
	''' for TopHeight alongside the two side widths.
	''' </summary>
	Private Shared Function InitStyle070() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim ht_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle070 = New WindowDef("Style 70",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesSideOpenersOneLowerPane,
					 WindowDef.WindowGroupEnum.FourPanesWithThreeTopPanes,
						 _windowMaterialsExcludingAluminiumClad,
						 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = ht_p, .LibraryId = New Guid("9816c40d-ebd7-4b57-b217-2e0c40bf460b")
			}
		InitStyle070.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle070.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle070.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 70b, which matches Style 70 in group, parameters and modes and differs in
	''' elevation style and LibraryId.
	''' </summary>
	Private Shared Function InitStyle070b() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim ht_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle070b = New WindowDef("Style 70b",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementFourPanesWithThreeTopPanes,
					 WindowDef.WindowGroupEnum.FourPanesWithThreeTopPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = ht_p, .LibraryId = New Guid("8807f6ef-7d7b-4985-9f9e-4855b7a1ad5c")
			}
		InitStyle070b.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle070b.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle070b.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 71, the last FourPanesWithThreeTopPanes style here, sized the same way as
	''' Styles 70 and 70b.
	''' </summary>
	Private Shared Function InitStyle071() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		Dim ht_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle071 = New WindowDef("Style 71",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesTopHungOneLowerPane,
					 WindowDef.WindowGroupEnum.FourPanesWithThreeTopPanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = ht_p, .LibraryId = New Guid("1be512e0-6147-404a-9374-5a14cb024a8d")
			}
		InitStyle071.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle071.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle071.CalculateCalculatedParameters()
	End Function


	''' <summary>
	''' Builds Style 72 in the FourPanesWithSingleSidePanes group from left and right widths plus a
	''' top height, rather than the opener sizes Styles 62 and 63 use.
	''' </summary>
	Private Shared Function InitStyle072() As WindowDef
		Dim lw_p As LeftWidthParameter = WindowDef.GetLeftWidthParameter
		Dim rw_p As RightWidthParameter = WindowDef.GetRightWidthParameter
		' Although named st_p, this local holds a TopHeightParameter from GetTopHeightParameter,
		' not the SideTopHeightParameter that st_p holds in Styles 64 to 69.
		Dim st_p As TopHeightParameter = WindowDef.GetTopHeightParameter
		InitStyle072 = New WindowDef("Style 72",
					 WindowTypeEnum.Standard,
					 ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener,
					 WindowDef.WindowGroupEnum.FourPanesWithSingleSidePanes,
					 _windowMaterialsExcludingAluminiumClad,
					 _standardWindowGlazing) With {.LeftWidth = lw_p, .RightWidth = rw_p, .TopHeight = st_p, .LibraryId = New Guid("a7ced254-f5d0-421d-b8a4-98226d6e00e2")
			}
		InitStyle072.SetModuleWidthCalculationMode(ModuleWidthCalculationModeEnum.ThirdWidth)
		InitStyle072.SetTransomHeightCalculationMode(TransomHeightCalculationModeEnum.HalfHeight)
		InitStyle072.CalculateCalculatedParameters()
	End Function

#End Region

End Class

End Namespace
