' Builds the roof lantern catalogue and groups it for selection. GetStandardRoofLanternDefs
' creates seven fixed style definitions, each with its own width and length range, name, costing
' name and library id, and GetRoofLanternDefs returns them as the full catalogue.
' GetRoofLanternDefGroups wraps that catalogue in one Standard RoofLanternDefGroup, whose
' archetype InitStandardRoofLantern builds from limits found in the catalogue. RoofLanternDefGroup
' keeps only the definitions of its own group and reports group-wide defaults and size limits from
' them. Every call builds new definitions, so the only state shared between calls is the static
' material and glazing arrays.
Namespace Parametrics

	''' <summary>
	''' Factory for <see cref="RoofLanternDef"/>
	''' </summary>
	Public Class RoofLanternDefFactory

		Private Const LengthLabel As String = "Upstand Wall Length"

        Private Const WidthLabel As String = "Upstand Wall Width"
        ''' <summary>
        ''' Holds Aluminium only, and is the material set handed to the archetype and to all seven
        ''' styles, so every lantern built here offers a single frame material.
        ''' </summary>
        Private Shared ReadOnly _allRoofLanternMaterials As FrameMaterialEnum() = {FrameMaterialEnum.Aluminium}
        Private Shared ReadOnly _roofLanternMaterialsExcludingPvcu As FrameMaterialEnum() = {FrameMaterialEnum.Aluminium, FrameMaterialEnum.Softwood, FrameMaterialEnum.Hardwood, FrameMaterialEnum.AluminiumCladPVCu, FrameMaterialEnum.AluminiumCladSoftwood}
        ''' <summary>
        ''' Shared by every definition built here and returned by GetUvaluesForRoofLantern for the
        ''' Standard style, so adding a glazing type here changes both.
        ''' </summary>
        Private Shared ReadOnly _standardRoofLanternGlazing As GlazingTypeEnum() = {GlazingTypeEnum.DoubleGlazed, GlazingTypeEnum.TripleGlazed, GlazingTypeEnum.Custom}

		''' <summary>
		''' When populateRoofLanternDefs is False the group gets an empty list, so its Min and Max
		''' size properties all return 0. The archetype still uses the full catalogue either way.
		''' </summary>
		Shared Function GetRoofLanternDefGroups(populateRoofLanternDefs As Boolean) As List(Of RoofLanternDefGroup)
			Dim lStdRoofLanternDefs As New List(Of RoofLanternDef)
			If populateRoofLanternDefs Then
				' Each call builds new instances, so the group's definitions are separate objects
				' from those used below to work out the archetype's limits.
				lStdRoofLanternDefs = RoofLanternDefFactory.GetRoofLanternDefs
			End If
			Dim lDefs As New List(Of RoofLanternDefGroup)
			' The archetype takes CrystalStyle1 with a 1500 x 3000 default and its own library id,
			' which is separate from Style 1's. Its limits always come from the full catalogue.
			Dim lStdGroup As New RoofLanternDefGroup(RoofLanternDef.RoofLanternGroupEnum.Standard, InitStandardRoofLantern(RoofLanternDef.RoofLanternTypeEnum.CrystalStyle1, 1500, 3000, New Guid("dcef09a1-ae45-47d8-80f8-d1732cf28235"), RoofLanternDefFactory.GetRoofLanternDefs), lStdRoofLanternDefs, "Roof Lanterns")
			lDefs.Add(lStdGroup)
			Return lDefs
		End Function

		''' <summary>
		''' Returns a new list on each call, so a caller may add or remove entries without affecting
		''' later calls.
		''' </summary>
		Shared Function GetRoofLanternDefs() As List(Of RoofLanternDef)
			Dim lDefs As New List(Of RoofLanternDef)

        
            lDefs = RoofLanternDefFactory.GetStandardRoofLanternDefs.ToList

			Return lDefs
		End Function

		''' <summary>
		''' The order Style 1 to Style 7 is the order of the returned list and of any group built
		''' from it.
		''' </summary>
		Shared Function GetStandardRoofLanternDefs() As List(Of RoofLanternDef)
			Dim lDefs As New List(Of RoofLanternDef)
			lDefs.Add(InitStyle1())
			lDefs.Add(InitStyle2())
			lDefs.Add(InitStyle3())
			lDefs.Add(InitStyle4())
			lDefs.Add(InitStyle5())
			lDefs.Add(InitStyle6())
			lDefs.Add(InitStyle7())
			Return lDefs
		End Function

		''' <summary>
		''' Gets the available U values for a given RoofLantern style. Note that beyond the allowance to set U-values to whatever the user enters there are no 'real' standard values at present.
		''' </summary>
		''' <param name="excludeCustom">if True, only include the standard U values defined here (no custom). If False then the custom value is included as well,
		''' the windows' Ufactor property can be set to whatever the user selects, but there are no Manufacturers' values against which to check it.</param>
		Public Shared Function GetUvaluesForRoofLantern(roofLanternStyle As RoofLanternDef.RoofLanternStyleEnum, excludeCustom As Boolean) As IEnumerable(Of GlazingTypeEnum)
			' Only the Standard style has a case. Any other style value throws
			' NotImplementedException rather than returning an empty set.
			Dim lGlazing As IEnumerable(Of GlazingTypeEnum)
			Select Case roofLanternStyle
				Case RoofLanternDef.RoofLanternStyleEnum.Standard
					lGlazing = _standardRoofLanternGlazing
				Case Else
					Throw New NotImplementedException(String.Format("No case for {0} {1}", "RoofLanternStyleEnum", roofLanternStyle))
			End Select
			If excludeCustom Then
				' Except is evaluated lazily and drops duplicates, so for Standard this yields
				' DoubleGlazed and TripleGlazed.
				Return lGlazing.Except(New List(Of GlazingTypeEnum) From {GlazingTypeEnum.Custom})
			Else
				' This is the shared static array itself, not a copy.
				Return lGlazing
			End If
		End Function

        Private Shared Function InitStandardRoofLantern(roofLanternType As RoofLanternDef.RoofLanternTypeEnum, width As Double, length As Double, libraryId As Guid, possibleRoofLanternDefs As List(Of RoofLanternDef)) As RoofLanternDef
            ' Keeps the definitions whose Group equals the given type. Enumerable.Min throws
            ' InvalidOperationException on an empty sequence, so at least one definition must
            ' match or the next two lines fail.
            Dim lDefaultRoofLanternDefsOfType = possibleRoofLanternDefs.Where(Function(x) x.Group = roofLanternType).ToList

            ' The lower limit is the smallest minimum and the upper limit is the smallest maximum
            ' among the matching definitions. For two matches with widths of 750 to 1500 and 1000
            ' to 3000, this gives 750 to 1500.
            Dim lWidth As New WidthParameter(width, lDefaultRoofLanternDefsOfType.Select(Function(x) x.Width).Min(Function(x) x.MinValue), lDefaultRoofLanternDefsOfType.Select(Function(x) x.Width).Min(Function(x) x.MaxValue), WidthLabel)
            Dim lLength As New LengthParameter(length, lDefaultRoofLanternDefsOfType.Select(Function(x) x.Length).Min(Function(x) x.MinValue), lDefaultRoofLanternDefsOfType.Select(Function(x) x.Length).Min(Function(x) x.MaxValue), LengthLabel)

            ' The enum is formatted by name, so CrystalStyle1 gives the name "Style CrystalStyle1"
            ' and a matching costing name, unlike the plain "Style 1" set in InitStyle1.
            Return New RoofLanternDef(String.Format("Style {0}", roofLanternType), RoofLanternDef.RoofLanternStyleEnum.Standard, roofLanternType, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "Roof lantern", .FrameStyleNameForCosting = String.Format("Roof lantern style {0}", roofLanternType), .LibraryId = libraryId}
        End Function

        Private Shared Function InitStyle1() As RoofLanternDef
            ' Styles 1, 2, 3 and 6 share this 750 to 1500 width range with a 1500 default. Styles
            ' 4, 5 and 7 allow wider lanterns.
            Dim lWidth As New WidthParameter(1500, 750, 1500, WidthLabel)
            Dim lLength As New LengthParameter(3000, 1250, 3000, LengthLabel)

            Return New RoofLanternDef("Style 1", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle1, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "Contemporary design", .FrameStyleNameForCosting = "Style 1", .LibraryId = New Guid("660173db-0b4b-4ef0-ae26-8756bb8489bf")}
        End Function

		Private Shared Function InitStyle2() As RoofLanternDef
			Dim lWidth As New WidthParameter(1500, 750, 1500, WidthLabel)
			Dim lLength As New LengthParameter(3000, 1250, 3000, LengthLabel)

			Return New RoofLanternDef("Style 2", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle2With1Support, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "1 x 2", .FrameStyleNameForCosting = "Style 2", .LibraryId = New Guid("99b3f21a-685c-4757-b380-a25197453115")}
		End Function

		Private Shared Function InitStyle3() As RoofLanternDef
			Dim lWidth As New WidthParameter(1500, 750, 1500, WidthLabel)
			Dim lLength As New LengthParameter(3000, 2250, 4500, LengthLabel)

			Return New RoofLanternDef("Style 3", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With1Support, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "2 x 2", .FrameStyleNameForCosting = "Style 3", .LibraryId = New Guid("039fc9da-766b-45ed-95b9-e78b599c5115")}
		End Function

		Private Shared Function InitStyle4() As RoofLanternDef
			' The default of 1500 is also the minimum here, so Style 4 cannot be narrower than its
			' default.
			Dim lWidth As New WidthParameter(1500, 1500, 2750, WidthLabel)
			Dim lLength As New LengthParameter(3000, 2250, 3000, LengthLabel)

			Return New RoofLanternDef("Style 4", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle2With2Supports, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "1 x 3", .FrameStyleNameForCosting = "Style 4", .LibraryId = New Guid("d19f7e6d-ed93-44b8-af8b-ec3e02c8cde0")}
		End Function

		Private Shared Function InitStyle5() As RoofLanternDef
			Dim lWidth As New WidthParameter(1500, 1000, 3000, WidthLabel)
			Dim lLength As New LengthParameter(3000, 2250, 4500, LengthLabel)

			Return New RoofLanternDef("Style 5", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With2Supports, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "2 x 3", .FrameStyleNameForCosting = "Style 5", .LibraryId = New Guid("30bea637-f26d-4fb3-a360-916b5cf9b9b4")}
		End Function

		Private Shared Function InitStyle6() As RoofLanternDef
			Dim lWidth As New WidthParameter(1500, 750, 1500, WidthLabel)
			' The default of 3000 equals the minimum, so Style 6 only grows from its default
			' length, up to 6000.
			Dim lLength As New LengthParameter(3000, 3000, 6000, LengthLabel)

			Return New RoofLanternDef("Style 6", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle2With3Supports, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "1 x 4", .FrameStyleNameForCosting = "Style 6", .LibraryId = New Guid("75a49222-0693-45d2-85f7-3b28cfae34e7")}
		End Function

		Private Shared Function InitStyle7() As RoofLanternDef
			Dim lWidth As New WidthParameter(1500, 1000, 3000, WidthLabel)
			Dim lLength As New LengthParameter(3000, 2250, 6000, LengthLabel)

			Return New RoofLanternDef("Style 7", RoofLanternDef.RoofLanternStyleEnum.Standard, RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With3Supports, lWidth, lLength, RoofLanternDef.RoofLanternGroupEnum.Standard, _allRoofLanternMaterials, _standardRoofLanternGlazing) With {.Description = "2 x 4", .FrameStyleNameForCosting = "Style 7", .LibraryId = New Guid("c4449c16-5364-42a0-a703-f811182fa81e")}
		End Function

	End Class

	''' <summary>
	''' Holds one group's archetype for defaults, plus that group's definitions for size limits.
	''' </summary>
	Public Class RoofLanternDefGroup

		Private _GroupRoofLanternDef As RoofLanternDef

		Private _Name As String

		Private _RoofLanternDefs As List(Of RoofLanternDef)

		Private _RoofLanternGroup As RoofLanternDef.RoofLanternGroupEnum

		''' <param name="archetypalRoofLanternDef">Should have been constructed within the universal limits defined for all RoofLanterns</param>
		''' <param name="possibleRoofLanternDefs">all RoofLanternDefs that have been constructed.</param>
		Sub New(group As RoofLanternDef.RoofLanternGroupEnum, archetypalRoofLanternDef As RoofLanternDef, possibleRoofLanternDefs As List(Of RoofLanternDef), Optional name As String = Nothing)
			' Guards the rule that the archetype belongs to the group it represents; a mismatch
			' throws before any field is set.
			If archetypalRoofLanternDef.Group <> group Then
				Throw New Exception("groupRoofLanternDef.Group <> group")
			End If
			_RoofLanternGroup = group
			_GroupRoofLanternDef = archetypalRoofLanternDef
			' Filtering makes it fine to pass the whole catalogue. ToList takes a copy, so later
			' changes to the caller's list do not reach the group.
			_RoofLanternDefs = possibleRoofLanternDefs.Where(Function(x) x.Group = group).ToList
			_Name = name
		End Sub

		''' <summary>
		''' Read from the archetype, not from the member definitions, so the group built by the
		''' factory reports 3000 here.
		''' </summary>
		Public ReadOnly Property DefaultLength As Double
			Get
				Return GroupRoofLanternDef.Length.DefaultValue
			End Get
		End Property

		Public ReadOnly Property DefaultWidth As Double
			Get
				Return GroupRoofLanternDef.Width.DefaultValue
			End Get
		End Property

		Public ReadOnly Property GroupRoofLanternDef As RoofLanternDef
			Get
				Return _GroupRoofLanternDef
			End Get
		End Property

		''' <summary>
		''' True only for Standard; every other group value reports False.
		''' </summary>
		Public ReadOnly Property IsCommonGroup As Boolean
			Get
				Select Case RoofLanternGroup
					Case RoofLanternDef.RoofLanternGroupEnum.Standard
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' With all seven standard styles this is 6000, from Styles 6 and 7. An empty group gives 0
		''' rather than letting Max throw.
		''' </summary>
		Public ReadOnly Property MaxLengthForGroup As Double
			Get
				If RoofLanternDefs.Count = 0 Then
					Return 0
				Else
					Return RoofLanternDefs.Select(Function(x) x.Length.MaxValue).Max
				End If
			End Get
		End Property

		''' <summary>
		''' With all seven standard styles this is 3000, from Styles 5 and 7.
		''' </summary>
		Public ReadOnly Property MaxWidthForGroup As Double
			Get
				If RoofLanternDefs.Count = 0 Then
					Return 0
				Else
					Return RoofLanternDefs.Select(Function(x) x.Width.MaxValue).Max
				End If
			End Get
		End Property

		''' <summary>
		''' With all seven standard styles this is 1250, from Styles 1 and 2.
		''' </summary>
		Public ReadOnly Property MinLengthForGroup As Double
			Get
				If RoofLanternDefs.Count = 0 Then
					Return 0
				Else
					Return RoofLanternDefs.Select(Function(x) x.Length.MinValue).Min
				End If
			End Get
		End Property

		''' <summary>
		''' With all seven standard styles this is 750, the minimum shared by Styles 1, 2, 3 and 6.
		''' </summary>
		Public ReadOnly Property MinWidthForGroup As Double
			Get
				If RoofLanternDefs.Count = 0 Then
					Return 0
				Else
					Return RoofLanternDefs.Select(Function(x) x.Width.MinValue).Min
				End If
			End Get
		End Property

		Public ReadOnly Property Name As String
			Get
				Return _Name
			End Get
		End Property

		''' <summary>
		''' Returns the group's own list, so entries added through it change the Min and Max results
		''' above.
		''' </summary>
		Public ReadOnly Property RoofLanternDefs As List(Of RoofLanternDef)
			Get
				Return _RoofLanternDefs
			End Get
		End Property

		Public ReadOnly Property RoofLanternGroup As RoofLanternDef.RoofLanternGroupEnum
			Get
				Return _RoofLanternGroup
			End Get
		End Property

	End Class

End Namespace
