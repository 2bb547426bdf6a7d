' Describes a roof lantern as a FrameDef. Its type chooses the plan symbol file and the extra size
' rules that Validate applies. The full constructor sets the style before asking DefaultMaterial
' for a material. It then runs ApplyDefaultFrameParameters, which also runs again whenever the
' material changes. An instance travels as text by XML-serializing it, compressing it and
' base64-encoding it, and GetRoofLanternDefFromBase64 reverses those steps.
Imports GARTERO.Shared.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace Parametrics
  Public Class RoofLanternDef
    Inherits FrameDef

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor. Built this way, Width and Length
    ''' stay Nothing, while FrameThickness and RidgeThickness keep their initializer defaults.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(name As String, roofLanternStyle As RoofLanternStyleEnum, roofLanternType As RoofLanternTypeEnum, width As DoubleParameter, length As DoubleParameter, group As RoofLanternGroupEnum, supportedRoofLanternMaterials As IEnumerable(Of FrameMaterialEnum), supportedGlazing As IEnumerable(Of GlazingTypeEnum))
      Me.Name = name
      Me.RoofLanternStyle = roofLanternStyle
      Me.RoofLanternType = roofLanternType
      ' A null list stays Nothing. Otherwise ToArray gives this instance its own array.
      Me.SupportedMaterials = supportedRoofLanternMaterials?.ToArray
      Me.SupportedGlazing = supportedGlazing?.ToArray
      Me.Width = width
      Me.Height = New DoubleParameter("", "", 0, 0, 0)
      Me.Length = length
      Me.Group = group
      Me.FrameStyleNameForCosting = name
      ' DefaultMaterial depends on RoofLanternStyle, so the style has to be assigned before this
      ' line.
      Me.Material = DefaultMaterial()

      'first layer of frame params set here.
      ApplyDefaultFrameParameters()

    End Sub

    Public Enum RoofLanternStyleEnum
      Standard
    End Enum

    Public Enum RoofLanternTypeEnum
      CrystalStyle1
      CrystalStyle2With1Support
      CrystalStyle2With2Supports
      CrystalStyle2With3Supports
      CrystalStyle3With1Support
      CrystalStyle3With2Supports
      CrystalStyle3With3Supports
    End Enum

    Public Enum RoofLanternGroupEnum
      Standard
    End Enum

    ''' <summary>
    ''' Default 70, allowed range 10 to 150. Copy replaces it with a copy of the source instance's
    ''' value.
    ''' </summary>
    Public Property FrameThickness As New DoubleParameter("Frame Thickness", ParameterKeys.FrameThickness, 70, 10, 150)
    Public Property Group As RoofLanternGroupEnum
    Public Property Length As DoubleParameter
    Public Property RidgeThickness As New DoubleParameter("Ridge Thickness", ParameterKeys.RidgeThickness, 99, 50, 200)
    Public Property RoofLanternStyle As RoofLanternStyleEnum
    Public Property RoofLanternType As RoofLanternTypeEnum

    Public ReadOnly Property SymbolFilename As String
      Get
        ' Case Else only catches integers cast to the enum that match no member.
        Select Case RoofLanternType
          Case RoofLanternTypeEnum.CrystalStyle1
            Return "roof_lantern_plan_style1.xml"
          Case RoofLanternTypeEnum.CrystalStyle2With1Support
            Return "roof_lantern_plan_style2_1support.xml"
          Case RoofLanternTypeEnum.CrystalStyle2With2Supports
            Return "roof_lantern_plan_style2_2supports.xml"
          Case RoofLanternTypeEnum.CrystalStyle2With3Supports
            Return "roof_lantern_plan_style2_3supports.xml"
          Case RoofLanternTypeEnum.CrystalStyle3With1Support
            Return "roof_lantern_plan_style3_1support.xml"
          Case RoofLanternTypeEnum.CrystalStyle3With2Supports
            Return "roof_lantern_plan_style3_2supports.xml"
          Case RoofLanternTypeEnum.CrystalStyle3With3Supports
            Return "roof_lantern_plan_style3_3supports.xml"
          Case Else
            Return "Roof_lantern_plan.xml"
        End Select
      End Get
    End Property
    ''' <summary>
    ''' A blank input returns Nothing, and input that is not base64 makes Convert throw.
    ''' Decompressing yields a stream of XML, and Using disposes that stream after deserializing.
    ''' </summary>
    Public Shared Function GetRoofLanternDefFromBase64(RoofLanternDefBase64 As String) As RoofLanternDef
      If String.IsNullOrWhiteSpace(RoofLanternDefBase64) Then Return Nothing
      Dim bytes = Convert.FromBase64String(RoofLanternDefBase64)

      Dim str = StreamHelper.Decompress(bytes, bytes.Length)

      Dim result As RoofLanternDef = Nothing
      Using str
        Dim s = New XmlSerializer(GetType(RoofLanternDef))
        result = CType(s.Deserialize(str), RoofLanternDef)
      End Using
      Return result
    End Function
    Public Shared Function RoofLanternStyleEnumToWords(roofLanternStyle As RoofLanternStyleEnum) As String
      Select Case roofLanternStyle
        Case RoofLanternStyleEnum.Standard
          Return "Roof Lantern"
        Case Else
          Throw New NotImplementedException($"No case for {NameOf(roofLanternStyle)} {roofLanternStyle}")
      End Select
    End Function
    ''' <summary>
    ''' Only the Standard style applies frame parameters. Any other value leaves the parameters
    ''' unchanged.
    ''' </summary>
    Public Sub ApplyDefaultFrameParameters()
      Select Case RoofLanternStyle
        Case RoofLanternStyleEnum.Standard
          ApplyFrameParameters()
      End Select
    End Sub
    ''' <summary>
    ''' Width, Length and the thickness parameters are copied through their own Copy methods, so
    ''' edits to the copy do not reach this instance. The constructor first applies its defaults and
    ''' then its material, and the assignments below overwrite them with this instance's values.
    ''' </summary>
    Public Function Copy() As RoofLanternDef

      Dim s = New RoofLanternDef(Name, RoofLanternStyle, RoofLanternType, Width.Copy, Length?.Copy, Group, SupportedMaterials, SupportedGlazing)

      With s
        .Description = Description
        .FrameStyleNameForCosting = FrameStyleNameForCosting
        .Group = Group
        .LibraryId = LibraryId
        .Popularity = Popularity

        .Material = Material
        .RoofLanternStyle = RoofLanternStyle

        If RidgeThickness IsNot Nothing Then
          .RidgeThickness = RidgeThickness.Copy
        End If

        If FrameThickness IsNot Nothing Then
          .FrameThickness = FrameThickness.Copy
        End If
      End With

      Return s
    End Function
    ''' <summary>
    ''' With only Standard defined, PVCu is returned only for cast values outside the enum.
    ''' </summary>
    Public Overrides Function DefaultMaterial() As FrameMaterialEnum
      Select Case RoofLanternStyle
        Case RoofLanternStyleEnum.Standard
          Return FrameMaterialEnum.Aluminium
        Case Else
          Return FrameMaterialEnum.PVCu
      End Select
    End Function
    ''' <summary>
    ''' Hiding glazing drops only the glazing words, and the glazing text is still computed. A style
    ''' with no wording makes RoofLanternStyleEnumToWords throw NotImplementedException.
    ''' </summary>
    Public Function GetDescription(uValue As Double, hexColor As String, hideGlazingDescription As Boolean) As String
      Dim materialStr = FrameMaterialEnumToWords(Material)
      Dim styleStr = RoofLanternStyleEnumToWords(RoofLanternStyle)
      Dim glazingStr = GlazingTypeEnumToWords(Glazing, uValue)
      Dim colorStr = HexColorToName(Material, hexColor)
      If hideGlazingDescription Then

        Return $"{materialStr} {styleStr}, {colorStr} {Name} {Width.Value} x {Length.Value}mm"
      Else

        Return $"{materialStr} {glazingStr} {styleStr}, {colorStr} {Name} {Width.Value} x {Length.Value}mm"
      End If
    End Function
    ''' <summary>
    ''' The XML text is encoded as UTF-16 (Encoding.Unicode) before compression.
    ''' GetRoofLanternDefFromBase64 must decompress back to bytes that XmlSerializer reads as that
    ''' same XML.
    ''' </summary>
    Public Function GetRoofLanternDefBase64() As String
      Dim encoding = System.Text.Encoding.Unicode
      Dim s = New XmlSerializer(GetType(RoofLanternDef))

      Dim sb = New StringBuilder()
      Dim outStream = New System.IO.StringWriter(sb)
      s.Serialize(outStream, Me)
      outStream.Close()
      Return Convert.ToBase64String(StreamHelper.Compress(encoding.GetBytes(sb.ToString)))
    End Function
    ''' <summary>
    ''' The key is "URL_" followed by the integer value of the type, so CrystalStyle2With1Support
    ''' gives "URL_1", and then each parameter in a fixed order. Reordering the enum or these calls
    ''' changes every generated name.
    ''' </summary>
    Public Overrides Function GetSymbolName() As String
      Dim sb = New System.Text.StringBuilder()
      sb.Append("URL_")
      sb.Append(CInt(RoofLanternType))

      AppendDoubleParameter(sb, Width)
      AppendDoubleParameter(sb, Length)
      AppendDoubleParameter(sb, FrameThickness)
      AppendDoubleParameter(sb, RidgeThickness)

      Return sb.ToString
    End Function
    Public Overrides Function ToString() As String
      Return $"{Name} {Description}"
    End Function
    ''' <summary>
    ''' Each parameter is first checked on its own. The cross-parameter rules run only when all of
    ''' those pass, so they never compare values that are out of range.
    ''' </summary>
    Public Overrides Function Validate() As ParameterValidationResult


      Dim allParams As New List(Of ParameterValidationResult)
      If Length IsNot Nothing Then allParams.Add(Length.Validate)

      If FrameThickness IsNot Nothing Then allParams.Add(FrameThickness.Validate)
      If RidgeThickness IsNot Nothing Then allParams.Add(RidgeThickness.Validate)

      If Width IsNot Nothing Then allParams.Add(Width.Validate)

      'firstly validate each parameter individually
      If Not allParams.Where(Function(x) Not x.IsValid).Any Then

        ' The first style and the two-part style with one support need a ridge margin, and the
        ' three-part style with one support needs both checks. Two supports need a length-to-width
        ' ratio of at least 1.5, and three supports need at least 2.
        Select Case RoofLanternType
          Case RoofLanternTypeEnum.CrystalStyle1
            allParams.Add(ValidateRidgeLength())
          Case RoofLanternTypeEnum.CrystalStyle2With1Support
            allParams.Add(ValidateRidgeLength())
          Case RoofLanternTypeEnum.CrystalStyle3With1Support
            allParams.Add(ValidateRidgeLength())
            allParams.Add(ValidateRatio(1.5))
          Case RoofLanternTypeEnum.CrystalStyle2With2Supports
            allParams.Add(ValidateRatio(1.5))
          Case RoofLanternTypeEnum.CrystalStyle3With2Supports
            allParams.Add(ValidateRatio(1.5))
          Case RoofLanternTypeEnum.CrystalStyle2With3Supports
            allParams.Add(ValidateRatio(2))
          Case RoofLanternTypeEnum.CrystalStyle3With3Supports
            allParams.Add(ValidateRatio(2))
        End Select
      End If

      'No feed back if valid
      Dim invalidResults = allParams.Where(Function(x) Not x.IsValid)

      ' Messages from every failing result are joined into one list, kept in the order the checks
      ' were added.
      If invalidResults.Any Then
        Return ParameterValidationResult.Invalid(invalidResults.SelectMany(Function(x) x.ErrorMessages))
      Else
        Return ParameterValidationResult.Valid
      End If
    End Function
    ''' <summary>
    ''' Keeps frame parameters in step with the material by reapplying the defaults for the style.
    ''' </summary>
    Protected Overrides Sub OnMaterialChanged()
      ApplyDefaultFrameParameters()
    End Sub
    Private Sub ApplyFrameParameters()

    End Sub
    ''' <summary>
    ''' Example: Length 4000 and Width 2000 give 2.0, which passes both 1.5 and 2. Width 3000 gives
    ''' about 1.33, which fails 1.5.
    ''' </summary>
    Private Function ValidateRatio(ratio As Double) As ParameterValidationResult
      If Length.Value / Width.Value < ratio Then
        Return ParameterValidationResult.Invalid($"Length must be at least {ratio} times longer than width")
      End If
      Return ParameterValidationResult.Valid
    End Function
    ''' <summary>
    ''' Example: Width 1000 and Length 1200 differ by 200, which is less than 250 and fails. Length
    ''' 1250 passes because the rule is not strict.
    ''' </summary>
    Private Function ValidateRidgeLength() As ParameterValidationResult
      Dim ridgeWidth As Double = 250
      If Length.Value - Width.Value < ridgeWidth Then
        Return ParameterValidationResult.Invalid($"Length must be at least {ridgeWidth}mm greater than width")
      End If
      Return ParameterValidationResult.Valid
    End Function
  End Class

End Namespace
