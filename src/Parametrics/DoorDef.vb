' Describes a parametric door as a FrameDef whose dimensions are DoubleParameter objects, and
' turns that description into the forms other code uses: a DoorData record, a readable
' description, a symbol name built from the door's settings and dimensions, and a compressed
' Base64 XML string that GetDoorDefFromBase64 turns back into a DoorDef. Door style and frame
' material together drive the defaults. DefaultMaterial picks a material from the style, and
' ApplyDefaultFrameParameters, reached through OnMaterialChanged, rewrites the jamb, cill, opener
' and bar dimensions for that style and material pair. Because both read DoorStyle, the style has
' to be in place before the material is assigned. Copy builds a new def through the constructor
' and then overwrites its fields, duplicating each parameter with its own Copy method.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports GARTERO.Shared.IO

Namespace Parametrics

    ''' <summary>
    ''' Only some dimension parameters get an instance when the object is created: cill thickness,
    ''' jamb depth and width, opener frame thickness and opener overlap. The others stay Nothing
    ''' until something assigns them, which is why Copy, GetDoorData and Validate test those for
    ''' Nothing before using them.
    ''' </summary>
    Public Class DoorDef
        Inherits FrameDef

        ''' <summary>
        ''' Used by the bifold defaults as the jamb width and opener frame thickness for most
        ''' materials. The French, panel and patio defaults use it as the opener frame thickness for
        ''' aluminium.
        ''' </summary>
        Public Const DoorFrameAllowance As Double = 80.0

        ''' <summary>
        '''     Gets or sets the bar thickness.
        ''' </summary>
        ''' <value>
        '''     The thickness of the bar.
        ''' </value>
        Public Property BarThickness As DoubleParameter

        ''' <summary>
        '''     Gets or sets the height of the bottom nosing.
        ''' </summary>
        ''' <value>
        '''     The height of the bottom nosing.
        ''' </value>
        Public Property BottomHeight As DoubleParameter

        ''' <summary>
        '''     Gets or sets the width of the centre.
        ''' </summary>
        ''' <value>
        '''     The width of the centre.
        ''' </value>
        Public Property CentreWidth As DoubleParameter

        ''' <summary>
        '''     Gets or sets the cill thickness.
        ''' </summary>
        ''' <value>
        '''     The thickness of the cill.
        ''' </value>
        Public Property CillThickness As DoubleParameter = New DoubleParameter("Cill Thickness", "CillThickness", 30, 0.0, 100.0)

        ''' <summary>
        '''     Gets or sets the column count for sorting/filtering.
        ''' </summary>
        ''' <value>
        '''     The column count for sorting/filtering.
        ''' </value>
        <XmlIgnore>
        Public Property ColumnCount As Integer
            Get
                Return Me._columnCount
            End Get
            Private Set(value As Integer)
                Me._columnCount = value
            End Set
        End Property

        ''' <summary>
        '''     Gets or sets the door hung side.
        ''' </summary>
        ''' <value>
        '''     The door hung side.
        ''' </value>
        Public Property DoorHungSide As String

        ''' <summary>
        '''     Gets or sets the door style.
        ''' </summary>
        ''' <value>
        '''     The door style.
        ''' </value>
        Public Property DoorType As DoorTypeEnum

        ''' <summary>
        '''     Gets or sets a value indicating whether [flip door].
        ''' </summary>
        ''' <value>
        '''     <c>true</c> if [flip door]; otherwise, <c>false</c>.
        ''' </value>
        Public Property FlipDoor As Boolean

        ''' <summary>
        '''     Gets or sets the jamb depth.
        ''' </summary>
        ''' <value>
        '''     The jamb depth.
        ''' </value>
        Public Property JambDepth As DoubleParameter = New DoubleParameter("Jamb Depth", "JambDepth", 70, 40.0, 150.0)

        ''' <summary>
        '''     Gets or sets the jamb width.
        ''' </summary>
        ''' <value>
        '''     The jamb width.
        ''' </value>
        Public Property JambWidth As DoubleParameter = New DoubleParameter("Jamb Width", "JambWidth", 50, 10.0, 150.0)

        ''' <summary>
        '''     Gets or sets the left width.
        ''' </summary>
        ''' <value>
        '''     The left width.
        ''' </value>
        Public Property LeftWidth As DoubleParameter

        ''' <summary>
        '''     Gets or sets the height of the middle.
        ''' </summary>
        ''' <value>
        '''     The height of the middle.
        ''' </value>
        Public Property MiddleHeight As DoubleParameter

        ''' <summary>
        '''     The module width calculation mode used by a Door.
        ''' </summary>
        Public Property ModuleWidthCalculationMode As ModuleWidthCalculationModeEnum = ModuleWidthCalculationModeEnum.FromParameter

        ''' <summary>
        '''     Gets or sets the mullion offset.
        ''' </summary>
        ''' <value>
        '''     The mullion offset.
        ''' </value>
        Public Property MullionOffset As DoubleParameter

        ''' <summary>
        '''     Gets or sets the thickness of the mullion.
        ''' </summary>
        ''' <value>
        '''     The thickness of the mullion.
        ''' </value>
        Public Property MullionThickness As DoubleParameter

        ''' <summary>
        '''     Gets or sets the width of the door's opener frame.
        ''' </summary>
        Public Property OpenerFrameThickness As DoubleParameter = New DoubleParameter("Opener Frame Thickness", "OpenerFrameThickness", 100, 25.0, 150.0)

        ''' <summary>
        '''     Gets or sets the height of the opener.
        ''' </summary>
        ''' <value>
        '''     The height of the opener.
        ''' </value>
        Public Property OpenerHeight As DoubleParameter

        ''' <summary>
        '''     Gets or sets the width of the door's overlap.
        ''' </summary>
        Public Property OpenerOverlap As DoubleParameter = New DoubleParameter("Opener Overlap", "OpenerOverlap", 10, 0.0, 150.0)

        ''' <summary>
        '''     Gets or set the width of the opener.
        ''' </summary>
        ''' <value>
        '''     The width of the opener.
        ''' </value>
        Public Property OpenerWidth As DoubleParameter

        ''' <summary>
        '''     Gets or set the door elevation.
        ''' </summary>
        ''' <value>
        '''     The door elevation.
        ''' </value>
        Public Property ParametricDoorElevationStyle As ParametricDoorElevationStyleEnum
            Get
                Return Me._parametricDoorElevationStyle
            End Get
            Set(value As ParametricDoorElevationStyleEnum)
                Me._parametricDoorElevationStyle = value
            End Set
        End Property

        ''' <summary>
        '''     Gets or sets the right width.
        ''' </summary>
        ''' <value>
        '''     The right width.
        ''' </value>
        Public Property RightWidth As DoubleParameter

        ''' <summary>
        '''     Gets or sets the width of the side light.
        ''' </summary>
        ''' <value>
        '''     The width of the side light.
        ''' </value>
        Public Property SidelightWidth As DoubleParameter

        ''' <summary>
        ''' The sliding door direction.
        ''' </summary>
        Public Property SlidingDoorDirection As SlidingDoorDirectionEnum?

        ''' <summary>
        '''     Gets or sets the height of the top nosing.
        ''' </summary>
        ''' <value>
        '''     The height of the top nosing.
        ''' </value>
        Public Property TopHeight As DoubleParameter

        ''' <summary>
        '''     Gets or sets the height of the toplight.
        ''' </summary>
        ''' <value>
        '''     The height of the toplight.
        ''' </value>
        Public Property ToplightHeight As DoubleParameter

        ''' <summary>
        ''' Backs ColumnCount, which is marked XmlIgnore. Its value is therefore left out by
        ''' GetDoorDefBase64 and comes back as zero from GetDoorDefFromBase64.
        ''' </summary>
        Private _columnCount As Integer

        ''' <summary>
        ''' Backs DoorStyle. DefaultMaterial, ApplyDefaultFrameParameters and DoorStyleEnumToWords
        ''' all branch on this value.
        ''' </summary>
        Private _doorStyle As DoorStyleEnum

        Private _group As DoorGroupEnum
        Private _parametricDoorElevationStyle As ParametricDoorElevationStyleEnum
        Private _rowCount As Integer

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to rebuild a def in
        ''' GetDoorDefFromBase64. On this path Material is not set from DefaultMaterial, and the
        ''' initialised parameters keep their built-in values until the XML overwrites them.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Delegates to the full constructor with zero left and right panes. Copy uses this form
        ''' and then restores the pane counts afterwards.
        ''' </summary>
        Public Sub New(name As String, doorStyle As DoorStyleEnum, doorType As DoorTypeEnum, parametricDoorElevationStyle As ParametricDoorElevationStyleEnum, width As DoubleParameter, height As DoubleParameter, group As DoorGroupEnum, supportedDoorMaterials As IEnumerable(Of FrameMaterialEnum), supportedGlazing As IEnumerable(Of GlazingTypeEnum))
            Me.New(name, doorStyle, doorType, parametricDoorElevationStyle, width, height, group, supportedDoorMaterials, supportedGlazing, 0, 0)
        End Sub

        ''' <summary>
        ''' DefaultMaterial reads DoorStyle, so DoorStyle must be assigned before the Material
        ''' assignment at the end. Reordering would pick the material from the previous or default
        ''' style. A supported list that is Nothing (as on a def read back from storage) stays
        ''' Nothing.
        ''' </summary>
        Public Sub New(name As String, doorStyle As DoorStyleEnum, doorType As DoorTypeEnum, parametricDoorElevationStyle As ParametricDoorElevationStyleEnum, width As DoubleParameter, height As DoubleParameter, group As DoorGroupEnum, supportedDoorMaterials As IEnumerable(Of FrameMaterialEnum), supportedGlazing As IEnumerable(Of GlazingTypeEnum), leftPanes As Integer, rightPanes As Integer)
            Me.Name = name
            Me.DoorType = doorType
            Me.DoorStyle = doorStyle
            Me.ParametricDoorElevationStyle = parametricDoorElevationStyle
            ' ToArray takes its own array from the sequence, so later changes to the caller's
            ' collection don't reach this def.
            Me.SupportedMaterials = supportedDoorMaterials?.ToArray()
            Me.SupportedGlazing = supportedGlazing?.ToArray()
            Me.Width = width
            Me.Group = group
            Me.Height = height
            Me.LeftPanes = leftPanes
            Me.RightPanes = rightPanes
            ' The costing name starts out equal to the display name, and callers may change it
            ' later.
            Me.FrameStyleNameForCosting = name
            Me.Material = Me.DefaultMaterial()
        End Sub

        ''' <summary>
        '''     Gets or sets the style of the door.
        ''' </summary>
        ''' <value>
        '''     The style of the door.
        ''' </value>
        Public Property DoorStyle As DoorStyleEnum
            Get
                Return Me._doorStyle
            End Get
            Set(value As DoorStyleEnum)
                ' Only stores the value. Changing the style afterwards doesn't re-run
                ' DefaultMaterial or ApplyDefaultFrameParameters, so the dimensions keep the
                ' previous style's defaults until the material changes or a caller applies the
                ' defaults itself.
                Me._doorStyle = value
            End Set
        End Property

        ''' <summary>
        '''     A categorisation used for sorting/filtering purposes
        ''' </summary>
        ''' <value>
        '''     The group.
        ''' </value>
        Public Property Group As DoorGroupEnum
            Get
                Return Me._group
            End Get
            Set(value As DoorGroupEnum)
                Me._group = value
            End Set
        End Property

        ''' <summary>
        '''     Gets or sets the left matrix panes.
        ''' </summary>
        ''' <value>
        '''     The left matrix panes.
        ''' </value>
        Public Property LeftPanes As Integer

        ''' <summary>
        '''     Gets or sets the right matrix panes.
        ''' </summary>
        ''' <value>
        '''     The right matrix panes.
        ''' </value>
        Public Property RightPanes As Integer

        ''' <summary>
        ''' Maps a style to the wording used by GetDescription; Composite, for instance, reads
        ''' "External Door". A DoorStyleEnum member with no case here throws
        ''' NotImplementedException, so a new style needs a case added.
        ''' </summary>
        Public Shared Function DoorStyleEnumToWords(doorStyle As DoorStyleEnum) As String
            Select Case doorStyle
                Case DoorStyleEnum.Standard
                    Return "Standard Door"
                Case DoorStyleEnum.Bifolds
                    Return "Bi-fold Door"
                Case DoorStyleEnum.Patio
                    Return "Patio Door"
                Case DoorStyleEnum.French
                    Return "French Door"
                Case DoorStyleEnum.Panel
                    Return "Panel Door"
                Case DoorStyleEnum.Composite
                    Return "External Door"
                Case Else
                    Throw New NotImplementedException($"No case for {NameOf(doorStyle)} {doorStyle}")
            End Select
        End Function

        ''' <summary>
        ''' Reverses GetDoorDefBase64: Base64 text, then the bytes are decompressed, then the XML is
        ''' deserialized. Nothing, empty or whitespace-only input returns Nothing, and malformed
        ''' Base64 makes Convert.FromBase64String throw FormatException.
        ''' </summary>
        Public Shared Function GetDoorDefFromBase64(DoorDefBase64 As String) As DoorDef
            If String.IsNullOrWhiteSpace(DoorDefBase64) Then
                Return Nothing
            Else
                Dim textEncoding As Encoding = Encoding.Unicode

                Dim byteArray As Byte() = System.Convert.FromBase64String(DoorDefBase64)
                ' The decompressed stream is owned and disposed by the Using block below.
                Dim ms As MemoryStream = StreamHelper.Decompress(byteArray, byteArray.Length)

                Dim result As DoorDef = Nothing
                Using ms
                    Dim xs As XmlSerializer = New XmlSerializer(GetType(DoorDef))
                    ' With DTD processing prohibited, XML that contains a DTD raises an
                    ' XmlException. Because the resolver is Nothing, no external resource is
                    ' fetched while reading.
                    Dim settings As New XmlReaderSettings() With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
                    ' XmlReader works out the text encoding from the stream's content. This is how
                    ' the UTF-16 bytes written by GetDoorDefBase64 get read correctly.
                    Using reader As XmlReader = XmlReader.Create(ms, settings)
                        result = DirectCast(xs.Deserialize(reader), DoorDef)
                    End Using
                End Using
                Return result
            End If
        End Function

        ''' <summary>
        '''     Applies the default frame parameters.
        ''' </summary>
        Public Sub ApplyDefaultFrameParameters()
            ' Only Bifolds, Patio, French and Panel rewrite any dimensions. Standard falls through
            ' the Select, and Composite has an empty case, so both keep whatever parameter values
            ' they already hold.
            Select Case Me.DoorStyle
                Case DoorStyleEnum.Bifolds
                    Me.ApplyBifoldFrameParameters()
                    Exit Sub
                Case DoorStyleEnum.Patio
                    Me.ApplyPatioFrameParameters()
                    Exit Sub
                Case DoorStyleEnum.French
                    Me.ApplyFrenchFrameParameters()
                    Exit Sub
                Case DoorStyleEnum.Panel
                    Me.ApplyPanelFrameParameters()
                    Exit Sub
                Case DoorStyleEnum.Composite
            End Select
        End Sub

        ''' <summary>
        ''' Builds the new def through the constructor with the source's style, then copies the
        ''' remaining fields over. As a result, the constructor's DefaultMaterial choice is replaced
        ''' by the source's Material. Width and Height are dereferenced without a check, so both
        ''' must be set on the source.
        ''' </summary>
        Public Function Copy() As DoorDef
            Dim result As New DoorDef(Me.Name, Me.DoorStyle, Me.DoorType, Me.ParametricDoorElevationStyle, Me.Width.Copy(), Me.Height.Copy(), Me.Group, Me.SupportedMaterials, Me.SupportedGlazing)
            With result
                .Description = Me.Description
                .FrameStyleNameForCosting = Me.FrameStyleNameForCosting
                .ModuleWidthCalculationMode = Me.ModuleWidthCalculationMode
                .Group = Me.Group
                .LibraryId = Me.LibraryId
                .LeftPanes = Me.LeftPanes
                .RightPanes = Me.RightPanes
                .Popularity = Me.Popularity
                ' The parameter copies below run after this Material assignment. Whatever values
                ' the new def holds at this point are then replaced by the source's values.
                .Material = Me.Material
                .DoorStyle = Me.DoorStyle
                .FlipDoor = Me.FlipDoor
                .SlidingDoorDirection = Me.SlidingDoorDirection
                .DoorHungSide = Me.DoorHungSide

                ' A parameter that is Nothing on the source is skipped rather than cleared. The
                ' copy keeps its own initial value, which for cill thickness, jamb, opener frame
                ' and opener overlap is a fresh default instance and not Nothing.
                If Me.ToplightHeight IsNot Nothing Then .ToplightHeight = Me.ToplightHeight.Copy()
                If Me.SidelightWidth IsNot Nothing Then .SidelightWidth = Me.SidelightWidth.Copy()
                If Me.BarThickness IsNot Nothing Then .BarThickness = Me.BarThickness.Copy()
                If Me.BottomHeight IsNot Nothing Then .BottomHeight = Me.BottomHeight.Copy()
                If Me.CentreWidth IsNot Nothing Then .CentreWidth = Me.CentreWidth.Copy()
                If Me.CillThickness IsNot Nothing Then .CillThickness = Me.CillThickness.Copy()
                If Me.JambDepth IsNot Nothing Then .JambDepth = Me.JambDepth.Copy()
                If Me.JambWidth IsNot Nothing Then .JambWidth = Me.JambWidth.Copy()
                If Me.LeftWidth IsNot Nothing Then .LeftWidth = Me.LeftWidth.Copy()
                If Me.MiddleHeight IsNot Nothing Then .MiddleHeight = Me.MiddleHeight.Copy()
                If Me.MullionOffset IsNot Nothing Then .MullionOffset = Me.MullionOffset.Copy()
                If Me.MullionThickness IsNot Nothing Then .MullionThickness = Me.MullionThickness.Copy()
                If Me.OpenerFrameThickness IsNot Nothing Then .OpenerFrameThickness = Me.OpenerFrameThickness.Copy()
                If Me.OpenerHeight IsNot Nothing Then .OpenerHeight = Me.OpenerHeight.Copy()
                If Me.OpenerOverlap IsNot Nothing Then .OpenerOverlap = Me.OpenerOverlap.Copy()
                If Me.OpenerWidth IsNot Nothing Then .OpenerWidth = Me.OpenerWidth.Copy()
                If Me.RightWidth IsNot Nothing Then .RightWidth = Me.RightWidth.Copy()
                If Me.TopHeight IsNot Nothing Then .TopHeight = Me.TopHeight.Copy()
            End With

            Return result
        End Function

        ''' <summary>
        ''' Called by the full constructor to choose the starting material. Bifolds start as
        ''' aluminium, and every other style, including any added later, starts as PVCu.
        ''' </summary>
        Public Overrides Function DefaultMaterial() As FrameMaterialEnum
            Select Case Me.DoorStyle
                Case DoorStyleEnum.Bifolds
                    Return FrameMaterialEnum.Aluminium

                Case Else
                    Return FrameMaterialEnum.PVCu
            End Select
        End Function

        ''' <summary>
        '''     Gets the description.
        ''' </summary>
        ''' <param name="uValue">The u value.</param>
        ''' <param name="hexColor">The hexColor Value.</param>
        ''' <param name="hideGlazingDescription">determines if glazing descriptions should be hidden.</param>
        ''' <returns>
        '''     The description.
        ''' </returns>
        Public Function GetDescription(uValue As Double, hexColor As String, hideGlazingDescription As Boolean) As String
            ' Each part comes from the FrameDef and DoorDef word helpers, so an unmapped style
            ' makes DoorStyleEnumToWords throw here.
            Dim materialName As String = FrameDef.FrameMaterialEnumToWords(Me.Material)
            Dim styleDescription As String = DoorDef.DoorStyleEnumToWords(Me.DoorStyle)
            Dim glazingType As String = FrameDef.GlazingTypeEnumToWords(Me.Glazing, uValue)
            Dim colorName As String = FrameDef.HexColorToName(Me.Material, hexColor)
            Dim FrameStyleName As String = Me.Name
            Dim separator As String = " "
            ' Both formats put the material first and end with "Width x Heightmm". For example, a
            ' 900 by 2100 door ends with "900 x 2100mm". The only difference is whether the
            ' glazing words appear between the material and the style.
            If hideGlazingDescription Then
                Return $"{materialName} {styleDescription}, {colorName} {FrameStyleName}{separator}{Me.Width.Value} x {Me.Height.Value}mm"
            Else
                Return $"{materialName} {glazingType} {styleDescription}, {colorName} {FrameStyleName}{separator}{Me.Width.Value} x {Me.Height.Value}mm"
            End If
        End Function

        ''' <summary>
        '''     Gets the door data.
        ''' </summary>
        ''' <param name="tolerance">The tolerance.</param>
        ''' <returns>
        '''     The door data.
        ''' </returns>
        Public Function GetDoorData(Optional tolerance As Double = 0.0) As DoorData
            ' The tolerance is added only to the overall height and width. For example, Height
            ' 2100 and tolerance 5 give 2105, while jamb, cill and opener values pass through
            ' unchanged. JambDepth, JambWidth and CillThickness are read without a Nothing check,
            ' so they must be set.
            Dim result As New DoorData()
            With result
                ' The null-conditional leaves the colour as Nothing when no Color is assigned,
                ' instead of throwing.
                .Color = Me.Color?.HexColor
                .Height = Me.Height.Value + tolerance
                .Width = Me.Width.Value + tolerance
                .JambDepth = Me.JambDepth.Value
                .JambWidth = Me.JambWidth.Value
                ' The outer sill is always switched on, with its thickness taken from
                ' CillThickness.
                .OuterSill = True
                .OuterSillThickness = Me.CillThickness.Value
                .LeftPanes = Me.LeftPanes
                .RightPanes = Me.RightPanes
                .ParametricElevationStyle = Me.ParametricDoorElevationStyle
                .DoorType = Me.DoorType
                .FlipDoor = Me.FlipDoor
                .SlidingDoorDirection = Me.SlidingDoorDirection

                ' Only these optional parameters are transferred, and each one only when set;
                ' otherwise the DoorData field keeps its own default.
                If Me.ToplightHeight IsNot Nothing Then .ToplightHeight = Me.ToplightHeight.Value
                If Me.SidelightWidth IsNot Nothing Then .SidelightWidth = Me.SidelightWidth.Value
                If Me.OpenerOverlap IsNot Nothing Then .OpenerOverlap = Me.OpenerOverlap.Value
                If Me.OpenerFrameThickness IsNot Nothing Then .OpenerFrameThickness = Me.OpenerFrameThickness.Value
                If Me.BarThickness IsNot Nothing Then .BarThickness = Me.BarThickness.Value
                If Me.OpenerHeight IsNot Nothing Then .OpenerHeight = Me.OpenerHeight.Value
                If Me.OpenerWidth IsNot Nothing Then .OpenerWidth = Me.OpenerWidth.Value
            End With

            Return result
        End Function

        ''' <summary>
        ''' Serializes to a string, encodes it as UTF-16 (Encoding.Unicode), compresses the bytes
        ''' with StreamHelper.Compress and returns Base64 text. GetDoorDefFromBase64 undoes these
        ''' steps in reverse order. Members marked XmlIgnore, such as ColumnCount, are not included.
        ''' </summary>
        Public Function GetDoorDefBase64() As String
            Dim textEncoding As Encoding = Encoding.Unicode
            Dim xs As XmlSerializer = New XmlSerializer(GetType(DoorDef))
            Dim xml As StringBuilder = New StringBuilder()
            Dim tw As StringWriter = New StringWriter(xml)
            xs.Serialize(tw, Me)
            ' Closing the writer before reading the builder makes sure all serialized text is in
            ' the builder before it is encoded.
            tw.Close()
            Return Convert.ToBase64String(StreamHelper.Compress(textEncoding.GetBytes(xml.ToString())))
        End Function

        ''' <summary>
        ''' Builds a name from the elevation style number, pane counts, flip flag and each
        ''' dimension, in a fixed order. For example, elevation style 3 with 2 left panes, 1 right
        ''' pane and no flip starts "UD_3__2_1_False", then the parameter segments follow. The order
        ''' of the appends decides the name, so inserting or moving one changes the name produced
        ''' for every door.
        ''' </summary>
        Public Overrides Function GetSymbolName() As String
            Dim symbolName As StringBuilder = New StringBuilder()
            symbolName.Append("UD_")
            symbolName.Append(CInt(Me.ParametricDoorElevationStyle))
            symbolName.Append("_")
            ' Two separators are appended in a row, which is why the pane count follows a doubled
            ' underscore.
            symbolName.Append("_")
            symbolName.Append(Me.LeftPanes)
            symbolName.Append("_")
            symbolName.Append(Me.RightPanes)
            symbolName.Append("_")
            ' StringBuilder.Append on a Boolean writes "True" or "False".
            symbolName.Append(Me.FlipDoor)

            AppendDoubleParameter(symbolName, Me.Width)
            AppendDoubleParameter(symbolName, Me.Height)
            AppendDoubleParameter(symbolName, Me.OpenerHeight)
            AppendDoubleParameter(symbolName, Me.OpenerWidth)
            AppendDoubleParameter(symbolName, Me.MullionOffset)
            AppendDoubleParameter(symbolName, Me.MullionThickness)
            AppendDoubleParameter(symbolName, Me.TopHeight)
            AppendDoubleParameter(symbolName, Me.MiddleHeight)
            AppendDoubleParameter(symbolName, Me.BottomHeight)
            AppendDoubleParameter(symbolName, Me.LeftWidth)
            AppendDoubleParameter(symbolName, Me.RightWidth)
            AppendDoubleParameter(symbolName, Me.CentreWidth)
            AppendDoubleParameter(symbolName, Me.BarThickness)
            AppendDoubleParameter(symbolName, Me.CillThickness)
            AppendDoubleParameter(symbolName, Me.JambWidth)
            AppendDoubleParameter(symbolName, Me.JambDepth)
            AppendDoubleParameter(symbolName, Me.MullionThickness)
            AppendDoubleParameter(symbolName, Me.OpenerOverlap)
            AppendDoubleParameter(symbolName, Me.OpenerFrameThickness)
            AppendDoubleParameter(symbolName, Me.ToplightHeight)
            AppendDoubleParameter(symbolName, Me.SidelightWidth)
            ' The sliding direction adds a segment only when it has a value, so doors with no
            ' direction produce a name one segment shorter.
            If Me.SlidingDoorDirection.HasValue Then
                symbolName.Append("_")
                symbolName.Append(CInt(Me.SlidingDoorDirection.Value))
            End If
            Return symbolName.ToString()
        End Function

        Public Overrides Function ToString() As String
            ' An unset Description comes out as empty text, which leaves the name followed by a
            ' trailing space.
            Return $"{Me.Name} {Me.Description}"
        End Function

        ''' <inheritdoc />
        Public Overrides Function Validate() As ParameterValidationResult
            ' Validates each dimension parameter that is set and merges the failures. The result
            ' is Valid only when none of them fail. Otherwise it is Invalid, carrying every error
            ' message from every failing parameter, in the order the checks are listed.
            Dim validationResults As List(Of ParameterValidationResult) = New List(Of ParameterValidationResult)()
            If Me.BarThickness IsNot Nothing Then validationResults.Add(Me.BarThickness.Validate())
            If Me.BottomHeight IsNot Nothing Then validationResults.Add(Me.BottomHeight.Validate())
            If Me.CentreWidth IsNot Nothing Then validationResults.Add(Me.CentreWidth.Validate())
            If Me.CillThickness IsNot Nothing Then validationResults.Add(Me.CillThickness.Validate())
            If Me.Height IsNot Nothing Then validationResults.Add(Me.Height.Validate())
            If Me.JambDepth IsNot Nothing Then validationResults.Add(Me.JambDepth.Validate())
            If Me.JambWidth IsNot Nothing Then validationResults.Add(Me.JambWidth.Validate())
            If Me.LeftWidth IsNot Nothing Then validationResults.Add(Me.LeftWidth.Validate())
            If Me.MiddleHeight IsNot Nothing Then validationResults.Add(Me.MiddleHeight.Validate())
            If Me.MullionOffset IsNot Nothing Then validationResults.Add(Me.MullionOffset.Validate())
            If Me.MullionThickness IsNot Nothing Then validationResults.Add(Me.MullionThickness.Validate())
            If Me.OpenerHeight IsNot Nothing Then validationResults.Add(Me.OpenerHeight.Validate())
            If Me.OpenerWidth IsNot Nothing Then validationResults.Add(Me.OpenerWidth.Validate())
            If Me.RightWidth IsNot Nothing Then validationResults.Add(Me.RightWidth.Validate())
            If Me.TopHeight IsNot Nothing Then validationResults.Add(Me.TopHeight.Validate())
            If Me.Width IsNot Nothing Then validationResults.Add(Me.Width.Validate())
            If Me.ToplightHeight IsNot Nothing Then validationResults.Add(Me.ToplightHeight.Validate())
            If Me.SidelightWidth IsNot Nothing Then validationResults.Add(Me.SidelightWidth.Validate())
            If Me.OpenerOverlap IsNot Nothing Then validationResults.Add(Me.OpenerOverlap.Validate())
            If Me.OpenerFrameThickness IsNot Nothing Then validationResults.Add(Me.OpenerFrameThickness.Validate())
            ' The query is deferred, so Any and SelectMany each run the filter over the list; the
            ' Validate calls themselves have already run above.
            Dim invalidResults As IEnumerable(Of ParameterValidationResult) = validationResults.Where(Function(x) Not x.IsValid)
            If invalidResults.Any() Then Return ParameterValidationResult.Invalid(invalidResults.SelectMany(Function(x) x.ErrorMessages)) Else Return ParameterValidationResult.Valid()
        End Function

        ''' <summary>
        ''' Overrides the FrameDef hook so that a material change re-applies the style's frame
        ''' defaults. That in turn overwrites any user-edited values of those parameters.
        ''' </summary>
        Protected Overrides Sub OnMaterialChanged()
            Me.ApplyDefaultFrameParameters()
        End Sub

        ''' <summary>
        ''' Sets both Value and DefaultValue for each affected parameter. CillThickness, JambDepth,
        ''' OpenerFrameThickness, JambWidth and OpenerOverlap are dereferenced directly, so they
        ''' must not be Nothing; BarThickness is optional and is checked first.
        ''' </summary>
        Private Sub ApplyBifoldFrameParameters()
            Me.CillThickness.Value = 30.0
            Me.CillThickness.DefaultValue = 30.0
            Me.JambDepth.Value = 70.0
            Me.JambDepth.DefaultValue = 70.0

            ' A material with no case here leaves the opener frame thickness and jamb width as
            ' they were. The overlap and bar steps below still run, based on the existing jamb
            ' width.
            Select Case Me.Material
                Case FrameMaterialEnum.PVCu
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Me.JambWidth.Value = 100.0
                    Me.JambWidth.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.Aluminium
                    Me.OpenerFrameThickness.Value = 65.0
                    Me.OpenerFrameThickness.DefaultValue = 65.0
                    Me.JambWidth.Value = DoorDef.DoorFrameAllowance
                    Me.JambWidth.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.Softwood
                    Me.OpenerFrameThickness.Value = DoorDef.DoorFrameAllowance
                    Me.OpenerFrameThickness.DefaultValue = DoorDef.DoorFrameAllowance
                    Me.JambWidth.Value = DoorDef.DoorFrameAllowance
                    Me.JambWidth.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.Hardwood
                    Me.OpenerFrameThickness.Value = DoorDef.DoorFrameAllowance
                    Me.OpenerFrameThickness.DefaultValue = DoorDef.DoorFrameAllowance
                    Me.JambWidth.Value = DoorDef.DoorFrameAllowance
                    Me.JambWidth.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladSoftwood
                    Me.OpenerFrameThickness.Value = DoorDef.DoorFrameAllowance
                    Me.OpenerFrameThickness.DefaultValue = DoorDef.DoorFrameAllowance
                    Me.JambWidth.Value = DoorDef.DoorFrameAllowance
                    Me.JambWidth.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladPVCu
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Me.JambWidth.Value = 100.0
                    Me.JambWidth.DefaultValue = 100.0
                    Exit Select
            End Select

            ' The overlap is half the jamb width. For example, aluminium gives a jamb width of 80,
            ' so the overlap is 40; PVCu gives 100, so the overlap is 50.
            Me.OpenerOverlap.Value = Me.JambWidth.Value / 2.0
            Me.OpenerOverlap.DefaultValue = Me.JambWidth.DefaultValue / 2.0

            ' The bar follows the jamb width, so with aluminium it becomes 80.
            If Me.BarThickness IsNot Nothing Then Me.BarThickness.Value = Me.JambWidth.Value
            If Me.BarThickness IsNot Nothing Then Me.BarThickness.DefaultValue = Me.JambWidth.DefaultValue
        End Sub

        ''' <summary>
        ''' Same sequence as the bifold defaults, except that the jamb width is taken from the
        ''' opener frame thickness instead of being chosen per material. For example, PVCu gives 120
        ''' for both, so the overlap is 60.
        ''' </summary>
        Private Sub ApplyFrenchFrameParameters()
            Me.CillThickness.Value = 30.0
            Me.CillThickness.DefaultValue = 30.0
            Me.JambDepth.Value = 70.0
            Me.JambDepth.DefaultValue = 70.0

            Select Case Me.Material
                Case FrameMaterialEnum.PVCu
                    Me.OpenerFrameThickness.Value = 120.0
                    Me.OpenerFrameThickness.DefaultValue = 120.0
                    Exit Select
                Case FrameMaterialEnum.Aluminium
                    Me.OpenerFrameThickness.Value = DoorDef.DoorFrameAllowance
                    Me.OpenerFrameThickness.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.Softwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.Hardwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladSoftwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladPVCu
                    Me.OpenerFrameThickness.Value = 120.0
                    Me.OpenerFrameThickness.DefaultValue = 120.0
                    Exit Select
            End Select

            ' The jamb width is read from the opener frame thickness after the material switch, so
            ' it must stay below that switch.
            Me.JambWidth.Value = Me.OpenerFrameThickness.Value
            Me.JambWidth.DefaultValue = Me.OpenerFrameThickness.DefaultValue

            Me.OpenerOverlap.Value = Me.JambWidth.Value / 2.0
            Me.OpenerOverlap.DefaultValue = Me.JambWidth.DefaultValue / 2.0

            If Me.BarThickness IsNot Nothing Then Me.BarThickness.Value = Me.JambWidth.Value
            If Me.BarThickness IsNot Nothing Then Me.BarThickness.DefaultValue = Me.JambWidth.DefaultValue
        End Sub

        ''' <summary>
        ''' Same values and steps as the French defaults. For example, aluminium gives an opener
        ''' frame thickness of 80, a jamb width of 80 and an overlap of 40.
        ''' </summary>
        Private Sub ApplyPanelFrameParameters()
            Me.CillThickness.Value = 30.0
            Me.CillThickness.DefaultValue = 30.0
            Me.JambDepth.Value = 70.0
            Me.JambDepth.DefaultValue = 70.0

            Select Case Me.Material
                Case FrameMaterialEnum.PVCu
                    Me.OpenerFrameThickness.Value = 120.0
                    Me.OpenerFrameThickness.DefaultValue = 120.0
                    Exit Select
                Case FrameMaterialEnum.Aluminium
                    Me.OpenerFrameThickness.Value = DoorDef.DoorFrameAllowance
                    Me.OpenerFrameThickness.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.Softwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.Hardwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladSoftwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladPVCu
                    Me.OpenerFrameThickness.Value = 120.0
                    Me.OpenerFrameThickness.DefaultValue = 120.0
                    Exit Select
            End Select

            Me.JambWidth.Value = Me.OpenerFrameThickness.Value
            Me.JambWidth.DefaultValue = Me.OpenerFrameThickness.DefaultValue

            Me.OpenerOverlap.Value = Me.JambWidth.Value / 2.0
            Me.OpenerOverlap.DefaultValue = Me.JambWidth.DefaultValue / 2.0

            If Me.BarThickness IsNot Nothing Then Me.BarThickness.Value = Me.JambWidth.Value
            If Me.BarThickness IsNot Nothing Then Me.BarThickness.DefaultValue = Me.JambWidth.DefaultValue
        End Sub

        ''' <summary>
        ''' Unlike the other styles, the jamb depth is 125 and the jamb width is fixed at 60
        ''' whatever the material. The overlap therefore always comes out as 30 and the bar as 60;
        ''' the material only changes the opener frame thickness.
        ''' </summary>
        Private Sub ApplyPatioFrameParameters()
            Me.CillThickness.Value = 30.0
            Me.CillThickness.DefaultValue = 30.0
            Me.JambDepth.Value = 125.0
            Me.JambDepth.DefaultValue = 125.0

            Select Case Me.Material
                Case FrameMaterialEnum.PVCu
                    Me.OpenerFrameThickness.Value = 120.0
                    Me.OpenerFrameThickness.DefaultValue = 120.0
                    Exit Select
                Case FrameMaterialEnum.Aluminium
                    Me.OpenerFrameThickness.Value = DoorDef.DoorFrameAllowance
                    Me.OpenerFrameThickness.DefaultValue = DoorDef.DoorFrameAllowance
                    Exit Select
                Case FrameMaterialEnum.Softwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.Hardwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladSoftwood
                    Me.OpenerFrameThickness.Value = 100.0
                    Me.OpenerFrameThickness.DefaultValue = 100.0
                    Exit Select
                Case FrameMaterialEnum.AluminiumCladPVCu
                    Me.OpenerFrameThickness.Value = 120.0
                    Me.OpenerFrameThickness.DefaultValue = 120.0
                    Exit Select
            End Select

            Me.JambWidth.Value = 60.0
            Me.JambWidth.DefaultValue = 60.0

            Me.OpenerOverlap.Value = Me.JambWidth.Value / 2.0
            Me.OpenerOverlap.DefaultValue = Me.JambWidth.DefaultValue / 2.0

            If Me.BarThickness IsNot Nothing Then Me.BarThickness.Value = Me.JambWidth.Value
            If Me.BarThickness IsNot Nothing Then Me.BarThickness.DefaultValue = Me.JambWidth.DefaultValue
        End Sub

        ''' <summary>
        '''     Door Group Data
        ''' </summary>
        Private Class DoorGroupData
            ''' <summary>
            ''' A plain holder of row, column and pane counts, filled in one step by Create.
            ''' </summary>
            Public Property ColumnCount As Integer
            Public Property NumberOfPanesForSortingFiltering As Integer
            Public Property RowCount As Integer

            Public Shared Function Create(rowCount As Integer, columnCount As Integer, numberOfPanesForSortingFiltering As Integer) As DoorGroupData
                Return New DoorGroupData() With {.RowCount = rowCount, .ColumnCount = columnCount, .NumberOfPanesForSortingFiltering = numberOfPanesForSortingFiltering}
            End Function
        End Class

        ''' <summary>
        ''' Stored in Group as a category for sorting and filtering. XmlSerializer writes enum
        ''' members by name, so renaming a member changes the stored text and can stop older strings
        ''' from deserializing.
        ''' </summary>
        Public Enum DoorGroupEnum
            Other
            Bifold2Panes
            Bifold3Panes
            Bifold4Panes
            Bifold5Panes
            Bifold6Panes
            SlidingPatio2Panes
            SlidingPatio3Panes
            SlidingPatio4Panes
            French
            FrenchWithSidelights
            FrenchWithSidelightLeft
            FrenchWithSidelightRight
            FrenchWithToplight
            SinglePanelGlassDoor
            SinglePanelGlassDoorWithToplight
            SinglePanelGlassDoorWithSidelights
            SinglePanelGlassDoorWithSidelightLeft
            SinglePanelGlassDoorWithSidelightRight
            Composite2Panel
            Composite4Panel
            Composite6Panel
            CompositeGeorgian
            CompositeHalfGlass
            CompositeVision
            CompositeOther
            Composite_FourPanelType1
            Composite_FourPanelType2
            Composite_Georgian
            Composite_GeorgianNoBar
            Composite_Georgian3Glazed
            Composite_HalfGlassType1
            Composite_HalfGlassType2
            Composite_HalfGlassType3
            Composite_HalfGlassType4
            Composite_HCVisionPanel
            Composite_LongVisionPanelType1
            Composite_LongVisionPanelType2
            Composite_Louvered
            Composite_PlainPanel
            Composite_RoundVisionPanel
            Composite_SinglePanelGlass
            Composite_SixPanelType1
            Composite_SixPanelType1Glazed2
            Composite_SixPanelType1Glazed4
            Composite_SixPanelType2
            Composite_Stable
            Composite_TwoPanelGlass
            Composite_TwoPanelType1
            Composite_TwoPanelType2
            Composite_TwoPanelType2GlassUpperPanel
            Composite_VisionPanel
            Composite_FourPanelType2HalfGlazed
            Composite_WoodPlank
            Composite_WoodPlankWithVisionPanel
            Composite_HCVisionPanelFlipped
            Composite_LongVisionPanelType1Flipped
            Composite_LongVisionPanelType2Flipped
            Composite_FourPanelType1GlassUpperPanel
            Composite_GeorgianBarThreeGlazed
            Composite_SixPanelType2Glazed2
            Composite_SixPanelType2Glazed4
            Composite_TwoPanelType1GlassUpperPanel
            Composite_TwoPanelType2Glass
        End Enum

        ''' <summary>
        '''     The door opening direction (in or out)
        ''' </summary>
        Public Enum DoorOpeningDirectionEnum
            Outwards
            Inwards
        End Enum

        ''' <summary>
        '''     Specifies the door style.
        ''' </summary>
        Public Enum DoorStyleEnum
            ''' <summary>
            ''' DoorStyleEnumToWords needs a case for each member. Only Bifolds changes
            ''' DefaultMaterial, and Standard and Composite receive no frame defaults in
            ''' ApplyDefaultFrameParameters.
            ''' </summary>
            Standard
            Bifolds
            Composite
            French
            Patio
            Panel
        End Enum
    End Class
End Namespace
