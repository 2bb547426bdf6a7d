' Abstract base for parametric frames, holding colour, size parameters, glazing and material, plus
' shared helpers that turn material and glazing enums into text and hex colours into named
' colours. The Glazing and Material setters reject values missing from SupportedGlazing or
' SupportedMaterials when those arrays are set. A material change then calls the subclass's
' OnMaterialChanged hook. Subclasses supply the default material, symbol name and validation, and
' may override CalculateCalculatedParameters.
Imports System.Text
Imports Xml=System.Xml.Serialization
Imports GARTERO.Shared.Color

Namespace Parametrics
''' <summary>
''' The XmlInclude attributes let the XML serializer write and read the three listed subclasses
''' through a FrameDef-typed reference.
''' </summary>
<Xml.XmlInclude(GetType(DoorDef))> <Xml.XmlInclude(GetType(WindowDef))> <Xml.XmlInclude(GetType(RoofLanternDef))> Public MustInherit Class FrameDef
#Region "Properties"
    Public Property Color As BaseNamedColor
    Public Property Description As String
    Public Property FrameStyleNameForCosting As String
    Private _glazing As GlazingTypeEnum
    Private _supportedGlazing As GlazingTypeEnum()
    Public Property Glazing As GlazingTypeEnum
        Get
            Return _glazing
        End Get
        Set(value As GlazingTypeEnum)
            ' A Nothing SupportedGlazing accepts any value; otherwise a value not in the array
            ' throws and the old glazing stays.
            If SupportedGlazing IsNot Nothing Then
                If Not (SupportedGlazing.Contains(value)) Then
                    Throw New ArgumentException($"Cannot set {NameOf(Glazing)} to {value} as it is not included in {NameOf(SupportedGlazing)}")
                End If
            End If

            _glazing = value
        End Set
    End Property
    Public Property Height As DoubleParameter
    Public Property LibraryId As Guid
    Public Property Name As String
    Public ReadOnly Property NameAndDescription As String
        Get
            If String.IsNullOrEmpty(Description) Then
                Return $"{Name}"
            End If
            Return $"{Name}: {Description}"
        End Get
    End Property
    Public Property Popularity As Integer
    Private _material As FrameMaterialEnum
    Public Property Material As FrameMaterialEnum
        Get
            Return _material
        End Get
        Set(value As FrameMaterialEnum)
            ' The check runs before the store, so a rejected material leaves the current one
            ' unchanged.
            If SupportedMaterials IsNot Nothing Then
                If Not (SupportedMaterials.Contains(value)) Then
                    Throw New ArgumentException($"Cannot set {NameOf(Material)} to {value} as it is not included in {NameOf(SupportedMaterials)}")
                End If
            End If

            _material = value

            ' The field is assigned first so OnMaterialChanged sees the new value; with no
            ' SupportedMaterials list the hook is skipped.
            If SupportedMaterials IsNot Nothing Then
                OnMaterialChanged()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Both supported lists are left out of the XML, and only subclasses can assign
    ''' SupportedGlazing.
    ''' </summary>
    <Xml.XmlIgnore()> Public Property SupportedGlazing As GlazingTypeEnum()
        Protected Set(value As GlazingTypeEnum())
            _supportedGlazing = value
        End Set
        Get
            Return _supportedGlazing
        End Get
    End Property
    <Xml.XmlIgnore()> Public Property SupportedMaterials As FrameMaterialEnum()
    Public Property Width As DoubleParameter
#End Region

    Public Shared Function FrameMaterialEnumToWords(frameMaterial As FrameMaterialEnum) As String
        Select Case frameMaterial
            Case FrameMaterialEnum.Softwood : Return "Softwood"
            Case FrameMaterialEnum.Hardwood : Return "Hardwood"
            Case FrameMaterialEnum.PVCu : Return "PVCu"
            Case FrameMaterialEnum.Aluminium : Return "Aluminium"
            Case FrameMaterialEnum.AluminiumCladPVCu : Return "Aluminium Clad PVCu"
            Case FrameMaterialEnum.AluminiumCladSoftwood : Return "Aluminium Clad Softwood"
            Case FrameMaterialEnum.Composite : Return "Composite"
            Case FrameMaterialEnum.None : Return "Unknown"
            Case Else
                Throw New NotImplementedException($"No case for {NameOf(frameMaterial)} {frameMaterial}")
        End Select
    End Function

    ''' <summary>
    ''' Custom maps to 0 rather than a figure; a custom U-value is passed to the two-argument
    ''' GlazingTypeEnumToWords instead.
    ''' </summary>
    Public Shared Function GlazingTypeEnumToUValue(glazingType As GlazingTypeEnum) As Double
        Select Case glazingType
            Case GlazingTypeEnum.DoubleGlazed : Return 1.4
            Case GlazingTypeEnum.TripleGlazed : Return 1.1
            Case GlazingTypeEnum.Custom : Return 0
            Case Else
                Throw New NotImplementedException($"No case for {NameOf(glazingType)} {glazingType}")
        End Select
    End Function

    Public Shared Function GlazingTypeEnumToWords(glazingType As GlazingTypeEnum) As String
        Select Case glazingType
            ' For example, DoubleGlazed gives "Double Glazed (1.4 U-value)", with the number
            ' formatted by the current culture.
            Case GlazingTypeEnum.DoubleGlazed : Return $"Double Glazed ({GlazingTypeEnumToUValue(glazingType)} U-value)"
            Case GlazingTypeEnum.TripleGlazed : Return $"Triple Glazed ({GlazingTypeEnumToUValue(glazingType)} U-value)"
            Case GlazingTypeEnum.Custom : Return "Custom glazing"
            Case Else
                Throw New NotImplementedException($"No case for {NameOf(glazingType)} {glazingType}")
        End Select
    End Function

    ''' <summary>
    ''' Only Custom gets the supplied U-value appended to one decimal place, e.g. Custom with 1.24
    ''' gives "Custom glazing (1.2)"; other types ignore uValue.
    ''' </summary>
    Public Shared Function GlazingTypeEnumToWords(glazingType As GlazingTypeEnum, uValue As Double) As String
        Dim result = GlazingTypeEnumToWords(glazingType)

        If glazingType = GlazingTypeEnum.Custom Then
            Return $"{result} ({uValue:0.0})"
        Else
            Return result
        End If
    End Function

    ''' <summary>
    ''' Nothing or empty input returns Nothing. Otherwise the lower-cased hex is matched against the
    ''' material's standard colours, then its additional colours, and the first match's name is
    ''' returned. If nothing matches or the material has no colour set, the normalized hex is
    ''' returned.
    ''' </summary>
    Public Shared Function HexColorToName(frameMaterial As FrameMaterialEnum, hexColor As String) As String
        If String.IsNullOrEmpty(hexColor) Then Return Nothing

        Dim result = hexColor.ToLowerInvariant()

        If result.Length = 9 Then ' #FFFFFFFF -> strip alpha in form ff03062ff
            ' For example, "#FFAABBCC" is lower-cased and becomes "#aabbcc", dropping the two
            ' characters after the hash.
            result = "#" + result.Substring(3)
        End If

        Dim tg = Colors.GetColorsForFrame(frameMaterial)

        If tg IsNot Nothing Then
            Dim namedColor = tg.StandardColors.FirstOrDefault(Function(x) x.HexColor.ToLowerInvariant() = result)
            If namedColor IsNot Nothing Then
                result = namedColor.GetName()
            Else
                namedColor = tg.AdditionalColors.FirstOrDefault(Function(x) x.HexColor.ToLowerInvariant() = result)

                If namedColor IsNot Nothing Then
                    result = namedColor.GetName()
                End If
            End If
        End If

        Return result
    End Function

    Public Overridable Sub CalculateCalculatedParameters()
    End Sub

    Public MustOverride Function DefaultMaterial() As FrameMaterialEnum

    Public MustOverride Function GetSymbolName() As String

    Public MustOverride Function Validate() As ParameterValidationResult
    Public Overrides Function ToString() As String
        ' Reads Width.Value and Height.Value directly, so both must be set; e.g. name "W1" at 1200
        ' by 900 gives "W1 1200x900".
        Return $"{Name} {Width.Value}x{Height.Value}"
    End Function

    ''' <summary>
    ''' Appends "_" and the value, e.g. "_1200", and skips a Nothing parameter entirely.
    ''' </summary>
    Protected Sub AppendDoubleParameter(sb As StringBuilder, param As DoubleParameter)
        If param IsNot Nothing Then
            sb.Append("_")
            sb.Append(param.Value)
        End If
    End Sub

    Protected MustOverride Sub OnMaterialChanged()
End Class
End Namespace
