' Models a configurable window design and the maths that turns its settings into concrete sizes.
' Choosing a window group fixes the row, column and pane counts and the window style. Choosing an
' elevation style fixes the opener count, and a material change pushes per-material frame sizes
' into the parameters through OnMaterialChanged. Module widths and transom heights come from the
' current calculation modes: CalculateCalculatedParameters writes them back into the parameters,
' while GetWindowData only reads them into a snapshot. PanelFactory turns that snapshot into
' panels for the cached WindowInfo, and a definition round-trips through XML serialization,
' compression and Base64.
Imports System.IO
Imports System.Text
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports GARTERO.[Shared].IO

Namespace Parametrics
Public Class WindowDef
  Inherits FrameDef

#Region " Constants "

  ''' <summary>
  ''' Limits for a single panel. GetHeightParameter and GetWidthParameter multiply them by the row
  ''' or column count, so three columns give a frame width range of 600 to 6000. The panel-level
  ''' parameter factories below use them unscaled.
  ''' </summary>
  Public Const WindowPanelMaxHeight As Double = 3000.0
  Public Const WindowPanelMaxWidth As Double = 2000.0
  Public Const WindowPanelMinHeight As Double = 400.0
  Public Const WindowPanelMinWidth As Double = 200.0

#End Region

#Region " Member variables "

  ' The following member variables are not set in the constructor, so there are default
  ' values set here.
  Private _cillThickness As DoubleParameter
  ''' <summary>
  ''' Has no setter of its own in practice: only the Group setter fills it, from the group table, so
  ''' it stays 0 until Group is assigned.
  ''' </summary>
  Private _columnCount As Integer
  Private _group As WindowGroupEnum
  Private _jambDepth As DoubleParameter
  Private _jambWidth As DoubleParameter
  ''' <summary>
  ''' FromParameter makes CalculateModuleWidth keep each width parameter's own Value, only clamping
  ''' and rounding it.
  ''' </summary>
  Private _ModuleWidthCalculationMode As ModuleWidthCalculationModeEnum = ModuleWidthCalculationModeEnum.FromParameter
  ''' <summary>
  ''' Filled by the ParametricWindowElevationStyle setter from the opener table, though the public
  ''' setter lets callers overwrite it afterwards.
  ''' </summary>
  Private _numberOfOpenerPanesForSortingFiltering As Integer
  ''' <summary>
  ''' Filled by the Group setter from the third value in the group table.
  ''' </summary>
  Private _numberOfPanesForSortingFiltering As Integer
  Private _openerFrameThickness As DoubleParameter
  Private _openerOverlap As DoubleParameter
  Private _parametricWindowElevationStyle As ParametricWindowElevationStyleEnum
  Private _rowCount As Integer
  ''' <summary>
  ''' Starts holding only FromParameter. SetModuleWidthCalculationMode appends to it, and Copy hands
  ''' this same list object to the copy, so an append made through either window shows up in both.
  ''' </summary>
  Private _supportedModuleWidthCalculationModes As New List(Of ModuleWidthCalculationModeEnum) From {ModuleWidthCalculationModeEnum.FromParameter}
  ''' <summary>
  ''' Shared in the same way as the module width list: Copy assigns the reference and
  ''' SetTransomHeightCalculationMode appends to it.
  ''' </summary>
  Private _supportedTransomHeightCalculationModes As New List(Of TransomHeightCalculationModeEnum) From {TransomHeightCalculationModeEnum.FromParameter}
  Private _transomHeightCalculationMode As TransomHeightCalculationModeEnum = TransomHeightCalculationModeEnum.FromParameter
  ''' <summary>
  ''' Cache filled by UpdateWindowInfo and read through GetWindowInfo. No setter in this class
  ''' clears it, so it keeps the panels built from the values current at that time until
  ''' UpdateWindowInfo runs again.
  ''' </summary>
  Private _windowInfo As WindowInfo
  Private _windowStyle As WindowStyleEnum

#End Region

#Region " Shared member variables "

  ''' <summary>
  ''' Default width for side openers. Every width factory below uses it, and it lies inside the 200
  ''' to 2000 panel range.
  ''' </summary>
  Public Shared ReadOnly SideOpenerDefaultWidth As Double = 610.0
  ''' <summary>
  ''' Default height for top openers. It equals WindowPanelMinHeight, so the height factories start
  ''' their parameters at the bottom of their range.
  ''' </summary>
  Public Shared ReadOnly TopOpenerDefaultHeight As Double = 400.0

#End Region

#Region " Shared variables "

  ''' <summary>
  ''' Default frame heights and widths, worked out once when the type is first used. Each comes from
  ''' BrickSizing under the BrickPlus2Joints condition. GetHeightParameter and GetWidthParameter
  ''' pick among them by row or column count.
  ''' </summary>
  Private Shared ReadOnly _height16Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 16)
  Private Shared ReadOnly _height24Bricks As Double = BrickSizing.GetHeight(BrickSizingCondition.BrickPlus2Joints, 24)
  Private Shared ReadOnly _width10Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 10, False)
  Private Shared ReadOnly _width12Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 12, False)
  Private Shared ReadOnly _width14Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 14, False)
  ''' <summary>
  ''' The only width computed with True as the last BrickSizing argument; every other width passes
  ''' False.
  ''' </summary>
  Private Shared ReadOnly _width2BricksAndHalf As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 2, True)
  Private Shared ReadOnly _width4Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 4, False)
  Private Shared ReadOnly _width5Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 5, False)
  Private Shared ReadOnly _width8Bricks As Double = BrickSizing.GetLength(BrickSizingCondition.BrickPlus2Joints, 8, False)

#End Region

#Region " Constructors "

  ''' <summary> Parameterless constructor. </summary>
  Public Sub New()
    ' XmlSerializer needs a public parameterless constructor, and GetWindowDefFromBase64 relies on
    ' this one. It leaves Group unassigned, so RowCount and ColumnCount stay 0 until
    ' deserialization sets Group.
    MyBase.New()

    CanHaveDummyFixedPanels = True
  End Sub

  ''' <summary> Constructor where the enumeration value is used to create a standard window.
  ''' </summary>
  Public Sub New(name As String,
                    windowType As WindowTypeEnum,
                    parametricWindowElevationStyle As ParametricWindowElevationStyleEnum,
                    group As WindowGroupEnum,
                    supportedWindowMaterials As IEnumerable(Of FrameMaterialEnum),
                    supportedGlazing As IEnumerable(Of GlazingTypeEnum))
    ' Forwards with panes = 0.
    Me.New(name, windowType, parametricWindowElevationStyle, group, supportedWindowMaterials,
           supportedGlazing, 0)
  End Sub

  ''' <summary> Constructor where the enumeration value is used to create a standard window.
  ''' </summary>
  Public Sub New(name As String,
                    windowType As WindowTypeEnum,
                    parametricWindowElevationStyle As ParametricWindowElevationStyleEnum,
                    group As WindowGroupEnum,
                    supportedWindowMaterials As IEnumerable(Of FrameMaterialEnum),
                    supportedGlazing As IEnumerable(Of GlazingTypeEnum),
                    panes As Integer)
    MyBase.New()
    CanHaveDummyFixedPanels = True

    ' The group table is read first because the default width and height depend on its column and
    ' row counts. WindowGroupEnum.Other is not in the table and throws NotImplementedException
    ' here.
    Dim data = GetDataFromWindowGroup(group)

    Me.Name = name
    Me.WindowType = windowType
    ' The setter also fills NumberOfOpenerPanesForSortingFiltering, and it throws for any style
    ' missing from the opener table.
    Me.ParametricWindowElevationStyle = parametricWindowElevationStyle
    ' Unlike the discrete-size overload, this one calls ToArray without a null check, so both
    ' collections must be non-null.
    Me.SupportedMaterials = supportedWindowMaterials.ToArray
    Me.SupportedGlazing = supportedGlazing.ToArray
    ' For example, DoubleSash has 2 columns and the Sash style name contains "sash", so the
    ' default width is _width8Bricks with a range of 400 to 4000.
    Me.Width = GetWidthParameter(data.ColumnCount, IsSashWindowParametricWindowElevationStyle(parametricWindowElevationStyle))
    Me.Group = group
    ' For example, ThreeVerticalPanes has 3 rows, which selects _height24Bricks with a range of
    ' 1200 to 9000. One or two rows select _height16Bricks instead.
    Me.Height = GetHeightParameter(data.RowCount)
    Me.Panes = panes
    FrameStyleNameForCosting = name
    ' Runs after Group, so WindowStyle is already known if the material change applies frame
    ' defaults through OnMaterialChanged.
    Material = DefaultMaterial()
  End Sub

  ''' <summary> Constructor where the height and width are defined as discrete parameters.
  ''' </summary>
  Public Sub New(name As String,
                    windowType As WindowTypeEnum,
                    parametricWindowElevationStyle As ParametricWindowElevationStyleEnum,
                    width As DoubleParameter,
                    height As DoubleParameter,
                    group As WindowGroupEnum,
                    supportedWindowMaterials As IEnumerable(Of FrameMaterialEnum),
                    supportedGlazing As IEnumerable(Of GlazingTypeEnum))
    ' Forwards with panes = 0.
    Me.New(name, windowType, parametricWindowElevationStyle, width, height, group,
           supportedWindowMaterials, supportedGlazing, 0)
  End Sub

  ''' <summary> Constructor where the height and width are defined as discrete parameters.
  ''' </summary>
  Public Sub New(name As String,
                    windowType As WindowTypeEnum,
                    parametricWindowElevationStyle As ParametricWindowElevationStyleEnum,
                    width As DoubleParameter,
                    height As DoubleParameter,
                    group As WindowGroupEnum,
                    supportedWindowMaterials As IEnumerable(Of FrameMaterialEnum),
                    supportedGlazing As IEnumerable(Of GlazingTypeEnum),
                    panes As Integer)
    MyBase.New()
    CanHaveDummyFixedPanels = True

    Me.Name = name
    Me.WindowType = windowType
    Me.ParametricWindowElevationStyle = parametricWindowElevationStyle
    ' The null-conditional operator lets a caller pass Nothing, which leaves the supported lists
    ' as Nothing instead of throwing. Copy relies on this when the source lists are empty.
    Me.SupportedMaterials = supportedWindowMaterials?.ToArray
    Me.SupportedGlazing = supportedGlazing?.ToArray
    ' Width and Height are used exactly as given. The Group setter below changes only the counts
    ' and the style, never these sizes.
    Me.Width = width
    Me.Group = group
    Me.Height = height
    Me.Panes = panes
    FrameStyleNameForCosting = name
    Material = DefaultMaterial()
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Optional parameters such as this one are Nothing when a design lacks the feature. Copy,
  ''' Validate, GetWindowData and the material defaults all check for Nothing before using them.
  ''' </summary>
  Public Property BarThickness As DoubleParameter
  Public Property BottomHeight As DoubleParameter
  Public Property CanHaveDummyFixedPanels As Boolean
  Public Property CentreWidth As DoubleParameter

  ''' <summary>
  ''' Created lazily with value 30 and bounds 0 and 50. The getter never returns Nothing: assigning
  ''' Nothing only makes the next read build a fresh default, so the IsNot Nothing checks elsewhere
  ''' always pass for this property.
  ''' </summary>
  Public Property CillThickness As DoubleParameter
    Get
      If _cillThickness Is Nothing Then _cillThickness = New DoubleParameter("Cill Thickness", "CillThickness", 30.0, 0.0, 50.0)
      Return _cillThickness
    End Get
    Set(ByVal value As DoubleParameter)
      _cillThickness = value
    End Set
  End Property

  ''' <summary>
  ''' Not serialized. When XmlSerializer assigns Group, that setter rebuilds this value from the
  ''' group table.
  ''' </summary>
  <XmlIgnore()>
  Public Property ColumnCount As Integer
    Get
      Return _columnCount
    End Get
    Private Set(ByVal value As Integer)
      _columnCount = value
    End Set
  End Property

  Public Property Group As WindowGroupEnum
    Get
      Return _group
    End Get
    Set(ByVal vGroup As WindowGroupEnum)
      _group = vGroup
      ' Assigning a group overwrites any WindowStyle set earlier. That is why Copy sets
      ' WindowStyle only after Group.
      WindowStyle = GetWindowStyleFromWindowGroup(vGroup)
      Dim data As WindowGroupData = GetDataFromWindowGroup(_group)
      RowCount = data.RowCount
      ColumnCount = data.ColumnCount
      NumberOfPanesForSortingFiltering = data.NumberOfPanesForSortingFiltering
    End Set
  End Property

  Public Property HasDummyFixedPanels As Boolean

  Public Property JambDepth As DoubleParameter
    Get
      ' Created lazily with a default of 70, bounded by 40 and 180. Every material default method
      ' overwrites both its Value and DefaultValue.
      If _jambDepth Is Nothing Then _jambDepth = New DoubleParameter("Jamb Depth", "JambDepth", 70.0, 40.0, 180.0)
      Return _jambDepth
    End Get
    Set(ByVal value As DoubleParameter)
      _jambDepth = value
    End Set
  End Property

  Public Property JambWidth As DoubleParameter
    Get
      ' Created lazily with a default of 50, bounded by 30 and 100. The material defaults copy its
      ' value into BarThickness as well.
      If _jambWidth Is Nothing Then _jambWidth = New DoubleParameter("Jamb Width", "JambWidth", 50.0, 30.0, 100.0)
      Return _jambWidth
    End Get
    Set(ByVal value As DoubleParameter)
      _jambWidth = value
    End Set
  End Property

  Public Property LeftWidth As DoubleParameter
  Public Property MiddleHeight As DoubleParameter

  Public Property ModuleWidthCalculationMode As ModuleWidthCalculationModeEnum
    Get
      Return _ModuleWidthCalculationMode
    End Get
    Set(ByVal value As ModuleWidthCalculationModeEnum)
      If SupportedModuleWidthCalculationModes IsNot Nothing Then
        SupportedModuleWidthCalculationModes.Contains(value)
      End If
      ' The value is stored whether or not it appears in SupportedModuleWidthCalculationModes.
      ' CalculateModuleWidth throws later if it is NotApplicable or unknown.
      _ModuleWidthCalculationMode = value
    End Set
  End Property

  Public Property MullionOffset As DoubleParameter
  Public Property MullionThickness As DoubleParameter

  Public Property NumberOfOpenerPanesForSortingFiltering As Integer
    Get
      Return _numberOfOpenerPanesForSortingFiltering
    End Get
    Set(ByVal value As Integer)
      _numberOfOpenerPanesForSortingFiltering = value
    End Set
  End Property

  Public Property NumberOfPanesForSortingFiltering As Integer
    Get
      Return _numberOfPanesForSortingFiltering
    End Get
    Set(ByVal value As Integer)
      _numberOfPanesForSortingFiltering = value
    End Set
  End Property

  Public Property OpenerFrameThickness As DoubleParameter
    Get
      ' Created lazily with a default of 100, bounded by 25 and 100, so the default sits at the
      ' maximum. The casement material defaults lower it, while the sash defaults leave it as it
      ' is.
      If _openerFrameThickness Is Nothing Then _openerFrameThickness = New DoubleParameter("Opener Frame Thickness",
        "OpenerFrameThickness", 100.0, 25.0, 100.0)
      Return _openerFrameThickness
    End Get
    Set(ByVal value As DoubleParameter)
      _openerFrameThickness = value
    End Set
  End Property

  Public Property OpenerHeight As DoubleParameter

  Public Property OpenerOverlap As DoubleParameter
    Get
      ' Created lazily with a default of 10, bounded by 0 and 25. Among the material defaults only
      ' casement PVCu sets it to a non-zero value, 20.
      If _openerOverlap Is Nothing Then _openerOverlap = New DoubleParameter("Opener Overlap", "OpenerOverlap", 10.0, 0.0, 25.0)
      Return _openerOverlap
    End Get
    Set(ByVal value As DoubleParameter)
      _openerOverlap = value
    End Set
  End Property

  Public Property OpenerWidth As DoubleParameter
  ''' <summary>
  ''' Defaults to 0 in the constructors. It becomes part of the symbol name and is passed through to
  ''' WindowData.
  ''' </summary>
  Public Property Panes As Integer

  ''' <summary> The window elevation style used for parametrics. </summary>
  Public Property ParametricWindowElevationStyle As ParametricWindowElevationStyleEnum
    Get
      Return _parametricWindowElevationStyle
    End Get
    Set(ByVal value As ParametricWindowElevationStyleEnum)
      ' Stored before the lookup. An unlisted style throws after the field has changed, leaving
      ' the old opener count in place.
      _parametricWindowElevationStyle = value
      NumberOfOpenerPanesForSortingFiltering = GetNumberOfOpenerPanesForSortingFilteringFromParametricWindowElevationStyle(value)
    End Set
  End Property

  Public Property RightWidth As DoubleParameter

  <XmlIgnore()>
  Public Property RowCount As Integer
    Get
      Return _rowCount
    End Get
    Private Set(value As Integer)
      _rowCount = value
    End Set
  End Property

  ''' <summary>
  ''' Used only by the coupled sash cases in CalculateModuleWidth. There it must be non-null, or
  ''' those cases throw NullReferenceException.
  ''' </summary>
  Public Property SashCoupledBarThickness As DoubleParameter

  Public Property SupportedModuleWidthCalculationModes As List(Of ModuleWidthCalculationModeEnum)
    Get
      Return _supportedModuleWidthCalculationModes
    End Get
    Set(ByVal value As List(Of ModuleWidthCalculationModeEnum))
      _supportedModuleWidthCalculationModes = value
    End Set
  End Property

  Public Property SupportedTransomHeightCalculationModes As List(Of TransomHeightCalculationModeEnum)
    Get
      Return _supportedTransomHeightCalculationModes
    End Get
    Set(ByVal value As List(Of TransomHeightCalculationModeEnum))
      _supportedTransomHeightCalculationModes = value
    End Set
  End Property

  Public Property TopHeight As DoubleParameter

  Public Property TransomHeightCalculationMode As TransomHeightCalculationModeEnum
    Get
      Return _transomHeightCalculationMode
    End Get
    Set(ByVal value As TransomHeightCalculationModeEnum)
      If SupportedTransomHeightCalculationModes IsNot Nothing Then
        SupportedTransomHeightCalculationModes.Contains(value)
      End If
      ' The value is stored even when it is not in SupportedTransomHeightCalculationModes.
      _transomHeightCalculationMode = value
    End Set
  End Property

  ''' <summary>
  ''' Drives which material defaults ApplyDefaultFrameParameters applies and the wording in
  ''' GetDescription. The Group setter normally fills it.
  ''' </summary>
  Public Property WindowStyle As WindowStyleEnum
    Get
      Return _windowStyle
    End Get
    Set(value As WindowStyleEnum)
      _windowStyle = value
    End Set
  End Property

  ''' <summary>
  ''' Only WindowTypeEnum.Standard receives material frame defaults in ApplyDefaultFrameParameters.
  ''' </summary>
  Public Property WindowType As WindowTypeEnum

#End Region

#Region " Public functions "

  ''' <summary>
  ''' Each factory returns a new object on every call, so callers never share a parameter. The
  ''' height factories default to 400 within 400 to 3000, and the width factories default to 610
  ''' within 200 to 2000.
  ''' </summary>
  Public Shared Function GetBottomHeightParameter() As BottomHeightParameter
    Return New BottomHeightParameter(TopOpenerDefaultHeight, WindowPanelMinHeight, WindowPanelMaxHeight)
  End Function

  Public Shared Function GetCentreTopHeightParameter() As CentreTopHeightParameter
    Return New CentreTopHeightParameter(TopOpenerDefaultHeight, WindowPanelMinHeight, WindowPanelMaxHeight)
  End Function

  Public Shared Function GetCentreWidthParameter() As CentreWidthParameter
    Return New CentreWidthParameter(SideOpenerDefaultWidth, WindowPanelMinWidth, WindowPanelMaxWidth)
  End Function

  Public Shared Function GetLeftWidthParameter() As LeftWidthParameter
    Return New LeftWidthParameter(SideOpenerDefaultWidth, WindowPanelMinWidth, WindowPanelMaxWidth)
  End Function

  Public Shared Function GetMiddleHeightParameter() As MiddleHeightParameter
    Return New MiddleHeightParameter(TopOpenerDefaultHeight, WindowPanelMinHeight, WindowPanelMaxHeight)
  End Function

  Public Shared Function GetOpenerHeightParameter() As OpenerHeightParameter
    Return New OpenerHeightParameter(TopOpenerDefaultHeight, WindowPanelMinHeight, WindowPanelMaxHeight)
  End Function

  ''' <summary>
  ''' An empty or Nothing label keeps the label that OpenerWidthParameter provides itself.
  ''' </summary>
  Public Shared Function GetOpenerWidthParameter(Optional label As String = Nothing) As OpenerWidthParameter
    Dim item = New OpenerWidthParameter(SideOpenerDefaultWidth, WindowPanelMinWidth, WindowPanelMaxWidth)
    If Not String.IsNullOrEmpty(label) Then item.Label = label
    Return item
  End Function

  Public Shared Function GetRightWidthParameter() As RightWidthParameter
    Return New RightWidthParameter(SideOpenerDefaultWidth, WindowPanelMinWidth, WindowPanelMaxWidth)
  End Function

  Public Shared Function GetSashBarThicknessParameter() As BarThicknessParameter
    ' Sash glazing bar: default 20, bounded by 1 and 50.
    Return New BarThicknessParameter(20.0, 1.0, 50.0)
  End Function

  Public Shared Function GetSashCoupleBarThicknessParameter() As BarThicknessParameter
    ' Bar between coupled sashes: default 100, bounded by 0 and 500. CalculateModuleWidth
    ' subtracts it once for two coupled sashes and twice for three.
    Return New BarThicknessParameter(100.0, 0.0, 500.0)
  End Function

  Public Shared Function GetSideTopHeightParameter() As SideTopHeightParameter
    Return New SideTopHeightParameter(TopOpenerDefaultHeight, WindowPanelMinHeight, WindowPanelMaxHeight)
  End Function

  Public Shared Function GetTopHeightParameter() As TopHeightParameter
    Return New TopHeightParameter(TopOpenerDefaultHeight, WindowPanelMinHeight, WindowPanelMaxHeight)
  End Function

  ''' <summary> Get the window definition object from a Base64 string. </summary>
  Public Shared Function GetWindowDefFromBase64(windowDefBase64 As String) As WindowDef
    ' Blank input yields Nothing rather than an exception. A malformed Base64 string still throws
    ' FormatException from Convert.FromBase64String.
    If String.IsNullOrWhiteSpace(windowDefBase64) Then Return Nothing

    Dim textEncoding As Encoding = Encoding.Unicode
    Dim windowDefBytes As Byte() = Convert.FromBase64String(windowDefBase64)
    ' Undoes the compression applied by GetWindowDefBase64. The XML reader then works out the
    ' UTF-16 text from the decompressed bytes.
    Dim inputStream As MemoryStream = StreamHelper.Decompress(windowDefBytes, windowDefBytes.Length)
    Dim deserializedWindowDef As WindowDef = Nothing
    Using inputStream
      Dim serializer As New XmlSerializer(GetType(WindowDef))
      ' Deserializing runs the public setters, including Group and ParametricWindowElevationStyle.
      ' Their derived counts are therefore rebuilt from the serialized enum values.
      deserializedWindowDef = CType(serializer.Deserialize(inputStream), WindowDef)
    End Using
    Return deserializedWindowDef
  End Function

  Public Shared Function WindowStyleEnumToWords(windowStyle As WindowStyleEnum) As String
    ' Only the two styles have wording. Any other value throws, which makes GetDescription fail
    ' for that window.
    Select Case windowStyle
      Case WindowStyleEnum.Sash
        Return "Sliding Sash Window"

      Case WindowStyleEnum.Standard
        Return "Casement Window"

      Case Else
        Throw New NotImplementedException($"No case for {NameOf(windowStyle)} {windowStyle}")
    End Select
  End Function

#End Region

#Region " Methods "

  ' Set defaults if specific frame materials have been selected.
  Public Sub ApplyDefaultFrameParameters()
    ' Only standard windows (every catalogue window) receive material defaults. A sash window in
    ' an aluminium-clad material matches no branch and keeps its current values.
    If WindowType = WindowTypeEnum.Standard Then
      ' WindowStyle comes from the group, so a sash group picks the sash branch whatever the
      ' elevation style is named. A material outside the listed ones changes nothing.
      If WindowStyle = WindowStyleEnum.Sash Then
        ' Sash window processing.
        If Material = FrameMaterialEnum.Aluminium Then
          ApplySashAluminiumFrameParameters()
        ElseIf Material = FrameMaterialEnum.PVCu Then
          ApplySashPVCuFrameParameters()
        ElseIf Material = FrameMaterialEnum.Softwood Then
          ApplySashSoftwoodFrameParameters()
        ElseIf Material = FrameMaterialEnum.Hardwood Then
          ApplySashHardwoodFrameParameters()
        End If
      ElseIf WindowStyle = WindowStyleEnum.Standard Then
        ' Standard window.
        If Material = FrameMaterialEnum.Aluminium Then
          ApplyCasementAluminiumFrameParameters()
        ElseIf Material = FrameMaterialEnum.PVCu Then
          ApplyCasementPVCuFrameParameters()
        ElseIf Material = FrameMaterialEnum.Softwood Then
          ApplyCasementSoftwoodFrameParameters()
        ElseIf Material = FrameMaterialEnum.Hardwood Then
          ApplyCasementHardwoodFrameParameters()
        ElseIf Material = FrameMaterialEnum.AluminiumCladPVCu Then
          ApplyCasementAluminiumCladPVCuFrameParameters()
        ElseIf Material = FrameMaterialEnum.AluminiumCladSoftwood Then
          ApplyCasementAluminiumCladSoftwoodFrameParameters()
        End If
      End If
    End If
  End Sub

  ''' <summary> Calculate any calculated parameters.  This function is called before the window
  ''' elevation is created to ensure any calculated values are up to date. </summary>
  Public Overrides Sub CalculateCalculatedParameters()
    ' Each present parameter gets its derived value written back into Value. In FromParameter mode
    ' the value is only clamped to its bounds and rounded, so running this again changes nothing.
    ' If a present parameter's mode is NotApplicable, this throws.
    If BottomHeight IsNot Nothing Then
      BottomHeight.Value = CalculateTransomHeight(BottomHeight)
    End If
    If CentreWidth IsNot Nothing Then
      CentreWidth.Value = CalculateModuleWidth(CentreWidth)
    End If
    If LeftWidth IsNot Nothing Then
      LeftWidth.Value = CalculateModuleWidth(LeftWidth)
    End If
    ' MullionOffset is derived like a transom height here, so in HalfHeight mode it becomes half
    ' the frame height. GetWindowData passes its raw Value instead.
    If MullionOffset IsNot Nothing Then
      MullionOffset.Value = CalculateTransomHeight(MullionOffset)
    End If
    If MiddleHeight IsNot Nothing Then
      MiddleHeight.Value = CalculateTransomHeight(MiddleHeight)
    End If
    If OpenerHeight IsNot Nothing Then
      OpenerHeight.Value = CalculateTransomHeight(OpenerHeight)
    End If
    If OpenerWidth IsNot Nothing Then
      OpenerWidth.Value = CalculateModuleWidth(OpenerWidth)
    End If
    If RightWidth IsNot Nothing Then
      RightWidth.Value = CalculateModuleWidth(RightWidth)
    End If
    If TopHeight IsNot Nothing Then
      TopHeight.Value = CalculateTransomHeight(TopHeight)
    End If
  End Sub

  Public Function Copy() As WindowDef
    ' Only copy relevant data.
    Dim newWindowDef = New WindowDef(Name, WindowType, ParametricWindowElevationStyle, Width.Copy, Height.Copy,
                                  Group, SupportedMaterials, SupportedGlazing)
    With newWindowDef
      .CanHaveDummyFixedPanels = CanHaveDummyFixedPanels
      .Color = Color
      .Description = Description
      .FrameStyleNameForCosting = FrameStyleNameForCosting
      .Group = Group
      .HasDummyFixedPanels = HasDummyFixedPanels
      .LibraryId = LibraryId
      ' These are references, so source and copy share the same supported lists, as noted on the
      ' fields.
      .SupportedTransomHeightCalculationModes = SupportedTransomHeightCalculationModes
      .TransomHeightCalculationMode = TransomHeightCalculationMode
      .SupportedModuleWidthCalculationModes = SupportedModuleWidthCalculationModes
      .ModuleWidthCalculationMode = ModuleWidthCalculationMode
      .Panes = Panes
      .Popularity = Popularity
      ' Assigned before the parameter copies below, so those copies overwrite any frame defaults
      ' applied by a material change.
      .Material = Material
      .WindowStyle = WindowStyle
      If BarThickness IsNot Nothing Then .BarThickness = BarThickness.Copy
      If BottomHeight IsNot Nothing Then .BottomHeight = BottomHeight.Copy
      If CentreWidth IsNot Nothing Then .CentreWidth = CentreWidth.Copy
      ' The lazy getters make this condition always true for cill, jamb and opener parameters, so
      ' the copy always gets its own instances of them.
      If CillThickness IsNot Nothing Then .CillThickness = CillThickness.Copy
      If JambDepth IsNot Nothing Then .JambDepth = JambDepth.Copy
      If JambWidth IsNot Nothing Then .JambWidth = JambWidth.Copy
      If LeftWidth IsNot Nothing Then .LeftWidth = LeftWidth.Copy
      If MiddleHeight IsNot Nothing Then .MiddleHeight = MiddleHeight.Copy
      If MullionOffset IsNot Nothing Then .MullionOffset = MullionOffset.Copy
      If MullionThickness IsNot Nothing Then .MullionThickness = MullionThickness.Copy
      If OpenerFrameThickness IsNot Nothing Then .OpenerFrameThickness = OpenerFrameThickness.Copy
      If OpenerHeight IsNot Nothing Then .OpenerHeight = OpenerHeight.Copy
      If OpenerOverlap IsNot Nothing Then .OpenerOverlap = OpenerOverlap.Copy
      If OpenerWidth IsNot Nothing Then .OpenerWidth = OpenerWidth.Copy
      If RightWidth IsNot Nothing Then .RightWidth = RightWidth.Copy
      If SashCoupledBarThickness IsNot Nothing Then .SashCoupledBarThickness = SashCoupledBarThickness.Copy
      If TopHeight IsNot Nothing Then .TopHeight = TopHeight.Copy
    End With
    Return newWindowDef
  End Function

  Public Overrides Function DefaultMaterial() As FrameMaterialEnum
    Return FrameMaterialEnum.PVCu
  End Function

  ''' <summary> Get the description for the window. </summary>
  Public Function GetDescription(uValue As Double,
                                 hexColor As String,
                                 hideGlazingDescription As Boolean) As String

    Dim materialDescription As String = FrameMaterialEnumToWords(Material)
    ' Throws NotImplementedException for a style other than Sash or Standard, so no description is
    ' produced.
    Dim styleDescription As String = WindowStyleEnumToWords(WindowStyle)
    Dim glazingDescription As String = FrameDef.GlazingTypeEnumToWords(Glazing, uValue)
    Dim colorDescription As String = HexColorToName(Material, hexColor)
    Dim windowDescription As String = Name
    ' The bar text carries its own leading and trailing spaces. The single-space fallback keeps
    ' the name and the size apart when a window has no bars.
    Dim bars As String = " "
    If (WindowStyle = WindowStyleEnum.Sash) Then
      ' Matches whole names exactly and is case-sensitive. Casement windows and any other names
      ' get no bar wording.
      Select Case Name
        Case "Style S2"
          bars = " Vertical Bar "
        Case "Style S3", "Style S4", "Style S5", "Style S6"
          bars = " Vertical Bars "
        Case "Style S7", "Style S8", "Style S9", "Style S10"
          bars = " Bars "
        Case Else
          bars = " "
      End Select
    End If

    If hideGlazingDescription Then
      Return $"{materialDescription} {styleDescription}, {colorDescription} {windowDescription}{bars}{Width.Value} x {Height.Value}mm"
    Else
      Return $"{materialDescription} {glazingDescription} {styleDescription}, {colorDescription} {windowDescription}{bars}{Width.Value} x {Height.Value}mm"
    End If
  End Function

  ''' <summary> Get the symbol name. </summary>
  ''' <returns> The symbol name. </returns>
  Public Overrides Function GetSymbolName() As String
    ' The name is built from the elevation style, the dummy-panel flag, the pane count, then each
    ' parameter in a fixed order. Reordering or adding an append changes every generated name.
    Dim symbolName = New StringBuilder
    symbolName.Append("UW_")
    symbolName.Append(ParametricWindowElevationStyle)
    symbolName.Append("_")
    ' A true flag becomes "1" and a false flag becomes "0".
    symbolName.Append(If(HasDummyFixedPanels, "1", "0"))
    symbolName.Append("_")
    symbolName.Append(Panes)
    ' Optional parameters are passed even when they are Nothing, so AppendDoubleParameter decides
    ' what such a slot contributes.
    AppendDoubleParameter(symbolName, Width)
    AppendDoubleParameter(symbolName, Height)
    AppendDoubleParameter(symbolName, OpenerHeight)
    AppendDoubleParameter(symbolName, OpenerWidth)
    AppendDoubleParameter(symbolName, MullionOffset)
    AppendDoubleParameter(symbolName, MullionThickness)
    AppendDoubleParameter(symbolName, TopHeight)
    AppendDoubleParameter(symbolName, MiddleHeight)
    AppendDoubleParameter(symbolName, BottomHeight)
    AppendDoubleParameter(symbolName, LeftWidth)
    AppendDoubleParameter(symbolName, RightWidth)
    AppendDoubleParameter(symbolName, CentreWidth)
    AppendDoubleParameter(symbolName, BarThickness)
    AppendDoubleParameter(symbolName, SashCoupledBarThickness)
    AppendDoubleParameter(symbolName, CillThickness)
    AppendDoubleParameter(symbolName, JambWidth)
    AppendDoubleParameter(symbolName, JambDepth)
    AppendDoubleParameter(symbolName, MullionThickness)
    AppendDoubleParameter(symbolName, OpenerOverlap)
    AppendDoubleParameter(symbolName, OpenerFrameThickness)
    Return symbolName.ToString()
  End Function

  Public Function GetWindowData(Optional tolerance As Double = 0) As WindowData
    ' Builds a snapshot for PanelFactory without changing any parameter.
    ' CalculateCalculatedParameters, by contrast, writes the derived values back.
    Dim newWindowData = New WindowData
    With newWindowData
      .Color = Color?.HexColor
      .HasDummyFixedPanels = HasDummyFixedPanels
      ' The tolerance is added only to the outer size. With Width 1200 and tolerance 10 this gives
      ' 1210, but module widths still come from the untoleranced 1200. Width and Height must be
      ' non-null.
      .Width = Width.Value + tolerance
      .Height = Height.Value + tolerance
      .JambDepth = JambDepth.Value
      .JambWidth = JambWidth.Value
      ' The sill layout is fixed: an outer sill with zero projection whose thickness comes from
      ' CillThickness, and no inner sill.
      .OuterSill = True
      .OuterSillProjection = 0
      .OuterSillThickness = CillThickness.Value
      .InnerSill = False
      .InnerSillExtension = 0
      .InnerSillThickness = 0
      .InnerSillProjection = 0
      ' Set to 0 first and replaced below only when a MullionOffset parameter exists. That value
      ' is used raw, not recalculated.
      .MullionOffset = 0
      .Panes = Panes
      .ParametricElevationStyle = ParametricWindowElevationStyle
      .WindowType = WindowType
      If OpenerOverlap IsNot Nothing Then .OpenerOverlap = OpenerOverlap.Value
      If OpenerFrameThickness IsNot Nothing Then .OpenerFrameThickness = OpenerFrameThickness.Value
      If BarThickness IsNot Nothing Then .BarThickness = BarThickness.Value
      ' Derived values come from the same clamping and rounding helpers that
      ' CalculateCalculatedParameters uses. A NotApplicable mode therefore throws here too, when
      ' the matching parameter is present.
      If BottomHeight IsNot Nothing Then .BottomHeight = CalculateTransomHeight(BottomHeight)
      If CentreWidth IsNot Nothing Then .CentreWidth = CalculateModuleWidth(CentreWidth)
      If LeftWidth IsNot Nothing Then .LeftWidth = CalculateModuleWidth(LeftWidth)
      If MiddleHeight IsNot Nothing Then .MiddleHeight = CalculateTransomHeight(MiddleHeight)
      If MullionOffset IsNot Nothing Then .MullionOffset = MullionOffset.Value
      If MullionThickness IsNot Nothing Then .MullionThickness = MullionThickness.Value
      If OpenerHeight IsNot Nothing Then .OpenerHeight = CalculateTransomHeight(OpenerHeight)
      If OpenerWidth IsNot Nothing Then .OpenerWidth = CalculateModuleWidth(OpenerWidth)
      If RightWidth IsNot Nothing Then .RightWidth = CalculateModuleWidth(RightWidth)
      If SashCoupledBarThickness IsNot Nothing Then .SashCoupledBarThickness = SashCoupledBarThickness.Value
      If TopHeight IsNot Nothing Then .TopHeight = CalculateTransomHeight(TopHeight)
    End With
    Return newWindowData
  End Function

  ''' <summary> Get Base64 string for the Window Definition. </summary>
  Public Function GetWindowDefBase64() As String
    ' Mirrors GetWindowDefFromBase64: the definition is written to XML text, encoded as UTF-16
    ' bytes, compressed, then Base64-encoded. Members marked XmlIgnore and private fields such as
    ' _windowInfo are left out.
    Dim textEncoding As Encoding = Encoding.Unicode
    Dim serializer = New XmlSerializer(GetType(WindowDef))
    Dim sw = New StringWriter(New StringBuilder)
    serializer.Serialize(sw, Me)
    sw.Close()
    Return Convert.ToBase64String(StreamHelper.Compress(textEncoding.GetBytes(sw.ToString())))
  End Function

  ''' <summary> Get the window info property. </summary>
  ''' <returns> The window info or nothing if cannot be created. </returns>
  Public Function GetWindowInfo() As WindowInfo
    ' Built lazily. If PanelFactory yields no panels, the cache stays Nothing, so every later call
    ' tries the build again.
    If _windowInfo Is Nothing Then
      UpdateWindowInfo()
    End If
    Return _windowInfo
  End Function

  ''' <summary> Update the window info object. </summary>
  Public Sub UpdateWindowInfo()
    ' Cleared first so that a failed build leaves Nothing rather than a WindowInfo from older
    ' values.
    _windowInfo = Nothing
    ' Uses a zero tolerance, so the panels match the exact frame size.
    Dim currentWindowData = GetWindowData()
    Dim panels = PanelFactory.GetWindowPanels(currentWindowData)
    ' Both a Nothing result and an empty panel list count as failure.
    If panels Is Nothing OrElse panels.Count = 0 Then Return

    _windowInfo = New WindowInfo(Me, currentWindowData, panels)
  End Sub

  Public Overrides Function Validate() As ParameterValidationResult
    ' Checks the stored Values only. Module widths and transom heights are checked in their
    ' derived form only after CalculateCalculatedParameters has written them back.
    Dim results = New List(Of ParameterValidationResult)()
    If BarThickness IsNot Nothing Then results.Add(BarThickness.Validate())
    If BottomHeight IsNot Nothing Then results.Add(BottomHeight.Validate())
    If CentreWidth IsNot Nothing Then results.Add(CentreWidth.Validate())
    If CillThickness IsNot Nothing Then results.Add(CillThickness.Validate())
    If Height IsNot Nothing Then results.Add(Height.Validate())
    If JambDepth IsNot Nothing Then results.Add(JambDepth.Validate())
    If JambWidth IsNot Nothing Then results.Add(JambWidth.Validate())
    If LeftWidth IsNot Nothing Then results.Add(LeftWidth.Validate())
    If MiddleHeight IsNot Nothing Then results.Add(MiddleHeight.Validate())
    If MullionOffset IsNot Nothing Then results.Add(MullionOffset.Validate())
    If MullionThickness IsNot Nothing Then results.Add(MullionThickness.Validate())
    If OpenerFrameThickness IsNot Nothing Then results.Add(OpenerFrameThickness.Validate())
    If OpenerHeight IsNot Nothing Then results.Add(OpenerHeight.Validate())
    If OpenerOverlap IsNot Nothing Then results.Add(OpenerOverlap.Validate())
    If OpenerWidth IsNot Nothing Then results.Add(OpenerWidth.Validate())
    If RightWidth IsNot Nothing Then results.Add(RightWidth.Validate())
    If SashCoupledBarThickness IsNot Nothing Then results.Add(SashCoupledBarThickness.Validate())
    If TopHeight IsNot Nothing Then results.Add(TopHeight.Validate())
    If Width IsNot Nothing Then results.Add(Width.Validate())

    ' Merges the messages of every failing parameter into one Invalid result, in the order they
    ' were added. With no failures the shared Valid result is returned.
    Dim invalidResults = From x As ParameterValidationResult In results Where Not x.IsValid
    If invalidResults.Any Then
      Return ParameterValidationResult.Invalid(invalidResults.SelectMany(Function(x) x.ErrorMessages))
    End If
    Return ParameterValidationResult.Valid
  End Function

#End Region

#Region " Friend methods "

  Friend Sub SetModuleWidthCalculationMode(mode As ModuleWidthCalculationModeEnum)
    ' Appends without checking for duplicates, then selects the mode so the setter sees it as
    ' supported. The list must be non-null, and an append made here also reaches any copy sharing
    ' the list.
    SupportedModuleWidthCalculationModes.Add(mode)
    ModuleWidthCalculationMode = mode
  End Sub

  Friend Sub SetTransomHeightCalculationMode(mode As TransomHeightCalculationModeEnum)
    ' Behaves like the module width version: the mode is appended to a possibly shared list and
    ' then selected.
    SupportedTransomHeightCalculationModes.Add(mode)
    TransomHeightCalculationMode = mode
  End Sub

#End Region

#Region " Protected methods "

  Protected Overrides Sub OnMaterialChanged()
    ' Re-applies the material frame defaults. Cill, jamb, opener and bar values the user set are
    ' overwritten whenever the material changes.
    ApplyDefaultFrameParameters()
  End Sub

#End Region

#Region " Private methods "

  Private Shared Function GetHeightParameter(panelsTall As Integer) As HeightParameter
    ' More than two rows selects _height24Bricks. The bounds scale with the row count, so 2 rows
    ' allow 800 to 6000.
    Dim defaultValue As Double = If(panelsTall > 2, _height24Bricks, _height16Bricks)
    Return New HeightParameter(defaultValue, panelsTall * WindowPanelMinHeight,
                               panelsTall * WindowPanelMaxHeight, "Frame Height")
  End Function

  Private Shared Function GetWidthParameter(panelsWide As Integer, isSash As Boolean) As WidthParameter
    Dim defaultValue As Double
    ' The sash flag matters only for 1 to 3 columns; 4 to 6 columns use one width each. Every
    ' group in the table has between 1 and 6 columns, but any other count throws.
    Select Case panelsWide
      Case 1
        defaultValue = If(isSash, _width4Bricks, _width2BricksAndHalf)
      Case 2
        defaultValue = If(isSash, _width8Bricks, _width5Bricks)
      Case 3
        defaultValue = If(isSash, _width12Bricks, _width8Bricks)
      Case 4
        defaultValue = _width10Bricks
      Case 5
        defaultValue = _width12Bricks
      Case 6
        defaultValue = _width14Bricks
      Case Else
        Throw New NotImplementedException($"No case for {panelsWide} panels wide")
    End Select
    Return New WidthParameter(defaultValue, panelsWide * WindowPanelMinWidth,
                              panelsWide * WindowPanelMaxWidth, "Frame Width")
  End Function

  Private Shared Function IsSashWindowParametricWindowElevationStyle(parametricWindowElevationStyle As ParametricWindowElevationStyleEnum) As Boolean
    ' Tests the enum name, case-insensitively. SashThreePaneCoupled gives True and
    ' CasementSixPanes gives False. This can disagree with WindowStyle, which comes from the group
    ' instead.
    Return parametricWindowElevationStyle.ToString.ToLowerInvariant.Contains("sash")
  End Function

  Private Sub ApplyCasementAluminiumCladPVCuFrameParameters()
    ' Each material method writes both Value and DefaultValue, so resetting a parameter to its
    ' default afterwards gives the material's size rather than the lazy default.
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 80.0
    JambDepth.DefaultValue = 80.0
    JambWidth.Value = 80.0
    JambWidth.DefaultValue = 80.0
    OpenerOverlap.Value = 0
    OpenerOverlap.DefaultValue = 0
    OpenerFrameThickness.Value = 40.0
    OpenerFrameThickness.DefaultValue = 40.0
    ' The bar takes the jamb width just set, 80 here, and only when the design has a bar.
    If BarThickness IsNot Nothing Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplyCasementAluminiumCladSoftwoodFrameParameters()
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 100.0
    JambDepth.DefaultValue = 100.0
    JambWidth.Value = 70.0
    JambWidth.DefaultValue = 70.0
    OpenerOverlap.Value = 0
    OpenerOverlap.DefaultValue = 0
    OpenerFrameThickness.Value = 35.0
    OpenerFrameThickness.DefaultValue = 35.0
    If BarThickness IsNot Nothing Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplyCasementAluminiumFrameParameters()
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 70.0
    JambDepth.DefaultValue = 70.0
    JambWidth.Value = 55.0
    JambWidth.DefaultValue = 55.0
    OpenerOverlap.Value = 0
    OpenerOverlap.DefaultValue = 0
    OpenerFrameThickness.Value = 35.0
    OpenerFrameThickness.DefaultValue = 35.0
    If BarThickness IsNot Nothing Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplyCasementHardwoodFrameParameters()
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 80.0
    JambDepth.DefaultValue = 80.0
    JambWidth.Value = 70.0
    JambWidth.DefaultValue = 70.0
    OpenerOverlap.Value = 0
    OpenerOverlap.DefaultValue = 0
    OpenerFrameThickness.Value = 70.0
    OpenerFrameThickness.DefaultValue = 70.0
    If BarThickness IsNot Nothing Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplyCasementPVCuFrameParameters()
    ' PVCu is the only casement material with a non-zero opener overlap (20). DefaultMaterial is
    ' PVCu, so newly constructed standard casements end up with these values if the material
    ' change applies them.
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 70.0
    JambDepth.DefaultValue = 70.0
    JambWidth.Value = 70.0
    JambWidth.DefaultValue = 70.0
    OpenerOverlap.Value = 20.0
    OpenerOverlap.DefaultValue = 20.0
    OpenerFrameThickness.Value = 70.0
    OpenerFrameThickness.DefaultValue = 70.0
    If BarThickness IsNot Nothing Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplyCasementSoftwoodFrameParameters()
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 80.0
    JambDepth.DefaultValue = 80.0
    JambWidth.Value = 70.0
    JambWidth.DefaultValue = 70.0
    OpenerOverlap.Value = 0
    OpenerOverlap.DefaultValue = 0
    OpenerFrameThickness.Value = 70.0
    OpenerFrameThickness.DefaultValue = 70.0
    If BarThickness IsNot Nothing Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplySashAluminiumFrameParameters()
    ' Sash materials set only cill and jamb sizes. Opener overlap and opener frame thickness keep
    ' whatever values they already have.
    CillThickness.Value = 30.0
    CillThickness.DefaultValue = 30.0
    JambDepth.Value = 130.0
    JambDepth.DefaultValue = 130.0
    JambWidth.Value = 50.0
    JambWidth.DefaultValue = 50.0
    ' A SingleSash group keeps its own bar thickness. Double and triple sashes take the jamb
    ' width, 50 here, as the bar width.
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplySashHardwoodFrameParameters()
    CillThickness.Value = 40.0
    CillThickness.DefaultValue = 40.0
    JambDepth.Value = 175.0
    JambDepth.DefaultValue = 175.0
    JambWidth.Value = 80.0
    JambWidth.DefaultValue = 80.0
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplySashPVCuFrameParameters()
    CillThickness.Value = 40.0
    CillThickness.DefaultValue = 40.0
    JambDepth.Value = 128.0
    JambDepth.DefaultValue = 128.0
    JambWidth.Value = 70.0
    JambWidth.DefaultValue = 70.0
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Sub ApplySashSoftwoodFrameParameters()
    CillThickness.Value = 40.0
    CillThickness.DefaultValue = 40.0
    JambDepth.Value = 175.0
    JambDepth.DefaultValue = 175.0
    JambWidth.Value = 80.0
    JambWidth.DefaultValue = 80.0
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.Value = JambWidth.Value
    If BarThickness IsNot Nothing AndAlso Group <> WindowGroupEnum.SingleSash Then BarThickness.DefaultValue = JambWidth.DefaultValue
  End Sub

  Private Function CalculateModuleWidth(parameter As DoubleParameter) As Double
    ' Nothing yields 0.0, so callers reading an absent parameter get zero.
    If parameter Is Nothing Then Return 0.0

    Dim calculatedValue As Double
    Select Case ModuleWidthCalculationMode
      Case ModuleWidthCalculationModeEnum.SixthWidth
        calculatedValue = Width.Value / 6.0
      Case ModuleWidthCalculationModeEnum.FifthWidth
        calculatedValue = Width.Value / 5.0
      Case ModuleWidthCalculationModeEnum.QuarterWidth
        calculatedValue = Width.Value / 4.0
      Case ModuleWidthCalculationModeEnum.ThirdWidth
        ' For three coupled sashes, two coupling bars come off first. Width 1800 with a 100 bar
        ' gives (1800 - 200) / 3 = 533.33.
        If ParametricWindowElevationStyle = ParametricWindowElevationStyleEnum.SashThreePaneCoupled Then
          calculatedValue = (Width.Value - SashCoupledBarThickness.Value * 2.0) / 3.0
        Else
          calculatedValue = Width.Value / 3.0
        End If
      Case ModuleWidthCalculationModeEnum.HalfWidth
        ' For two coupled sashes, one bar comes off. Width 1205 with a 100 bar gives (1205 - 100)
        ' / 2 = 552.5.
        If ParametricWindowElevationStyle = ParametricWindowElevationStyleEnum.SashTwoPaneCoupled Then
          calculatedValue = (Width.Value - SashCoupledBarThickness.Value) / 2.0
        Else
          calculatedValue = Width.Value / 2.0
        End If
      Case ModuleWidthCalculationModeEnum.FromParameter
        calculatedValue = parameter.Value
      Case ModuleWidthCalculationModeEnum.NotApplicable
        ' NotApplicable marks designs that should never reach this method, so reaching it throws.
        Throw New Exception($"Do not call {NameOf(CalculateTransomHeight)} when {NameOf(CalculateModuleWidth)} = {ModuleWidthCalculationMode}")
      Case Else
        Throw New NotImplementedException($"No case for {NameOf(ModuleWidthCalculationMode)} {ModuleWidthCalculationMode}")
    End Select
    ' The result is clamped to the parameter's own bounds before rounding. A SixthWidth of a 1000
    ' frame, 166.67, is raised to a minimum of 200.
    If calculatedValue < parameter.MinValue Then calculatedValue = parameter.MinValue
    If calculatedValue > parameter.MaxValue Then calculatedValue = parameter.MaxValue
    ' CInt rounds halves to the even whole number, so 552.5 becomes 552 and 553.5 becomes 554. The
    ' Double result is therefore always a whole number.
    Return CInt(calculatedValue)
  End Function

  Private Function CalculateTransomHeight(parameter As DoubleParameter) As Double
    If parameter Is Nothing Then Return 0.0

    Dim calculatedValue As Double
    Select Case TransomHeightCalculationMode
      Case TransomHeightCalculationModeEnum.ThirdHeight
        ' Height 1500 in ThirdHeight mode gives 500. Height 900 gives 300, which a factory-made
        ' parameter raises to its minimum of 400.
        calculatedValue = Height.Value / 3.0
      Case TransomHeightCalculationModeEnum.HalfHeight
        calculatedValue = Height.Value / 2.0
      Case TransomHeightCalculationModeEnum.FromParameter
        calculatedValue = parameter.Value
      Case TransomHeightCalculationModeEnum.NotApplicable
        Throw New Exception($"Do not call {NameOf(CalculateTransomHeight)} when {NameOf(TransomHeightCalculationMode)} = {TransomHeightCalculationMode}")
      Case Else
        Throw New NotImplementedException($"No case for {NameOf(TransomHeightCalculationMode)} {TransomHeightCalculationMode}")
    End Select
    If calculatedValue < parameter.MinValue Then calculatedValue = parameter.MinValue
    If calculatedValue > parameter.MaxValue Then calculatedValue = parameter.MaxValue
    ' Rounded like module widths, so HalfHeight of 1201, which is 600.5, becomes 600.
    Return CInt(calculatedValue)
  End Function

  Private Function GetDataFromWindowGroup(windowGroup As WindowGroupEnum) As WindowGroupData
    ' Create takes rows, columns and panes, in that order. For example, TwoVerticalPanes is 2 rows
    ' by 1 column, and FivePanesWithDoubleSidePanes is 2 rows by 3 columns with 5 panes.
    Select Case windowGroup
      Case WindowGroupEnum.SinglePane
        Return WindowGroupData.Create(1, 1, 1)
      Case WindowGroupEnum.TwoHorizontalPanes
        Return WindowGroupData.Create(1, 2, 2)
      Case WindowGroupEnum.TwoVerticalPanes
        Return WindowGroupData.Create(2, 1, 2)
      Case WindowGroupEnum.ThreeHorizontalPanes
        Return WindowGroupData.Create(1, 3, 3)
      Case WindowGroupEnum.ThreeVerticalPanes
        Return WindowGroupData.Create(3, 1, 3)
      Case WindowGroupEnum.ThreePanesWithTwoTopPanes
        Return WindowGroupData.Create(2, 2, 3)
      Case WindowGroupEnum.TwoByTwoPanes
        Return WindowGroupData.Create(2, 2, 4)
      Case WindowGroupEnum.ThreeByThreePanes
        Return WindowGroupData.Create(3, 3, 9)
      Case WindowGroupEnum.ThreePanesWithTwoLeftPanes
        Return WindowGroupData.Create(2, 2, 3)
      Case WindowGroupEnum.ThreePanesWithTwoRightPanes
        Return WindowGroupData.Create(2, 2, 3)
      Case WindowGroupEnum.ThreePanesWithTwoBottomPanes
        Return WindowGroupData.Create(2, 2, 3)
      Case WindowGroupEnum.FivePanesWithDoubleSidePanes
        Return WindowGroupData.Create(2, 3, 5)
      Case WindowGroupEnum.ThreeHorizontalByTwoVerticalPanes
        Return WindowGroupData.Create(2, 3, 6)
      Case WindowGroupEnum.TwoHorizontalByThreeVerticalPanes
        Return WindowGroupData.Create(3, 2, 6)
      Case WindowGroupEnum.FourPanesWithSingleSidePanes
        Return WindowGroupData.Create(2, 3, 4)
      Case WindowGroupEnum.FourPanesWithThreeTopPanes
        Return WindowGroupData.Create(2, 3, 4)
      Case WindowGroupEnum.FourPanesWithSingleLeftPaneAndTwoTopPanes
        Return WindowGroupData.Create(2, 3, 4)
      Case WindowGroupEnum.FourPanesWithSingleRightPaneAndTwoTopPanes
        Return WindowGroupData.Create(2, 3, 4)
      Case WindowGroupEnum.FourHorizontalPanes
        Return WindowGroupData.Create(1, 4, 4)
      Case WindowGroupEnum.FourVerticalPanes
        Return WindowGroupData.Create(4, 1, 4)
      Case WindowGroupEnum.FourHorizontalByTwoVerticalPanes
        Return WindowGroupData.Create(2, 4, 8)
      Case WindowGroupEnum.FivePanesWithSingleSidePanesAndTwoCentreTopPanes
        Return WindowGroupData.Create(2, 4, 5)
      Case WindowGroupEnum.SixPanesWithSingleSidePanesAndThreeCentreTopPanes
        Return WindowGroupData.Create(2, 5, 6)
      Case WindowGroupEnum.SixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes
        Return WindowGroupData.Create(2, 4, 6)
      Case WindowGroupEnum.SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes
        Return WindowGroupData.Create(2, 4, 6)
      Case WindowGroupEnum.FourHorizontalByThreeVerticalPanes
        Return WindowGroupData.Create(3, 4, 12)
      Case WindowGroupEnum.FiveHorizontalByTwoVerticalPanes
        Return WindowGroupData.Create(2, 5, 10)
      Case WindowGroupEnum.FiveHorizontalPanes
        Return WindowGroupData.Create(1, 5, 5)
      Case WindowGroupEnum.SixHorizontalPanes
        Return WindowGroupData.Create(1, 6, 6)
      Case WindowGroupEnum.SingleSash
        ' There are actually two panes per sash but we always want the 
        ' number of sashes in the case of sash windows. 
        Return WindowGroupData.Create(1, 1, 2)
      Case WindowGroupEnum.DoubleSash
        ' There are actually two panes per sash but we always want the 
        ' number of sashes in the case of sash windows. 
        Return WindowGroupData.Create(1, 2, 4)
      Case WindowGroupEnum.TripleSash
        ' There are actually two panes per sash but we always want the 
        ' number of sashes in the case of sash windows. 
        Return WindowGroupData.Create(1, 3, 6)
      Case WindowGroupEnum.DoubleSingleDoubleSingleDoublePanes
        Return WindowGroupData.Create(2, 5, 8)
      Case WindowGroupEnum.EightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes
        Return WindowGroupData.Create(2, 5, 8)
    End Select
    ' Reached only by groups missing from the table, such as Other.
    Throw New NotImplementedException($"No case for {NameOf(WindowGroupEnum)} {windowGroup}")
  End Function

  ''' <summary> Get the number of openers from the parametric window elevation style. </summary>
  Private Function GetNumberOfOpenerPanesForSortingFilteringFromParametricWindowElevationStyle(parametricWindowElevationStyle As ParametricWindowElevationStyleEnum) As Integer
    ' Values are openable panes for sorting and filtering; 0 means a fully fixed design. A style
    ' missing from this table throws, so every new elevation style needs an entry here.
    Select Case parametricWindowElevationStyle
      Case ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungOneFixedLower
        Return 2
      Case ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungTwoFixedLower
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementBottomLeftOpenerLeftHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementBottomOpener
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementBottomOpenerLeft
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementBottomOpenerRight
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementBottomOpenersLeftAndRightHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementBottomOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementDoubleTopAndSideOpeners
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementEightPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersTopCornerOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopLeftOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopRightOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementEightPanesLeftOpenersTopHungCentreRightOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementEightPanesTopCornerOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementEightPanesTopLeftOpenerTopHungCentreTopRightOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementEightPanesTopOpeners
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementEightPanesTopRightOpenerTopHungCentreTopLeftOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener
        Return 5
      Case ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithTopOpenersToSideAndCentre
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePane
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneUpperSideOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesCentreOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementHorizontalTopOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementLeftOpen
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementLeftOpener
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTop
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenerWithHorizontralBarTopOpenerRight
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenHorizontalBar
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementLeftSideOpenerWithTwoHorizontalUpperOpeners
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementNinePanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementNinePanesTopCentreTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementQuadBottomOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementQuadLeftTopHungOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementQuadOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementQuadRightTopHungOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementQuadTopOpenersTopHungBottomOpeners
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightAndLeftOpenersWithHorizontalBars
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightOpen
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementRightOpener
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementRightOpenerTop
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightOpenerWithHorizontralBarTopOpenerLeft
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementRightOpenHorizontalBar
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementRightSideOpenerWithTwoHorizontalUpperOpeners
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersTwoVerticalCentrePanels
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersWithHorizontalBarsAndTwoVerticalCentrePanels
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersWithQuadCentrePanesTopOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersWithThreeHorizontalDoublePanesWithTopOpeners
        Return 5
      Case ParametricWindowElevationStyleEnum.CasementSidePanesWithQuadCentrePanesTopOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSixPanelVertical
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementSixPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementSixPanesBottomSideOpenersAndTopSideOpenersTopHung
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementSixPanesCentreOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSixPanesCornerOpenersWithTwoVerticalCentrePanes
        Return 4
      Case ParametricWindowElevationStyleEnum.CasementSixPanesFiveTopHungOpeners
        Return 5
      Case ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpenersCentreTopOpener
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners
        Return 5
      Case ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpenersWithTwoVerticalCentrePanes
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpernersTopHungBottomCentreRightHung
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementSixPanesTopHungOpeners
        Return 6
      Case ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpenersCentreTopOpener
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTenPanesCentreLeftAndRightTopOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTenPanesLeftAndCentreTopOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTenPanesLeftRightAndCentreTopOpeners
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTenPanesRightAndCentreTopOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTenPanesThreeCentreTopOpeners
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerLeftHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerRightHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesOpenersTopHung
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpeners
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesCentrePaneTopHungOneLowerPane
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesSideOpenersOneLowerPane
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesTopHungOneLowerPane
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftLeftRightHung
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftRightRightHung
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenersTopAndLeftHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpeners
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpenersTopHung
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersTopHung
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersWithHorizontalBars
        Return 3
      Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerFixedLower
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerLeftHungOneFixedLower
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHungOneFixedLower
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopOpen
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopOpener
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopOpenerBottomOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopOpenerLeft
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopOpenerLeftOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopOpenerRight
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopOpenerRightOpener
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerFixedLower
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerRightHungOneFixedLower
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHungOneFixedLower
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementTopVerticalMullions
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementTripleTopAndSideOpeners
        Return 5
      Case ParametricWindowElevationStyleEnum.CasementTwelvePanesTwoTopCentreOpenersTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsLeftFixedAndRightOpener
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsRightFixedAndLeftOpener
        Return 1
      ' Plain sash styles count two openers each. The coupled styles below count two per sash,
      ' giving 4 for two sashes and 6 for three.
      Case ParametricWindowElevationStyleEnum.Sash
        Return 2
      Case ParametricWindowElevationStyleEnum.SashAsymmetric
        Return 2
      Case ParametricWindowElevationStyleEnum.SashCentreBar
        Return 2
      Case ParametricWindowElevationStyleEnum.SashFullGeorgian
        Return 2
      Case ParametricWindowElevationStyleEnum.SashGeorgianVariant
        Return 2
      Case ParametricWindowElevationStyleEnum.SashHalfCentreBar
        Return 2
      Case ParametricWindowElevationStyleEnum.SashHalfGeorgian
        Return 2
      Case ParametricWindowElevationStyleEnum.SashMarginal3Light
        Return 2
      Case ParametricWindowElevationStyleEnum.SashMarginalBorder
        Return 2
      Case ParametricWindowElevationStyleEnum.SashOneThirdRDSplit
        Return 2
      Case ParametricWindowElevationStyleEnum.SashThreeLight
        Return 2
      Case ParametricWindowElevationStyleEnum.SashThreePaneCoupled
        Return 6
      Case ParametricWindowElevationStyleEnum.SashTwoFifthsTHSSplit
        Return 2
      Case ParametricWindowElevationStyleEnum.SashTwoPaneCoupled
        Return 4
      Case ParametricWindowElevationStyleEnum.Standard
        Return 0
      Case ParametricWindowElevationStyleEnum.ThreePanesWithOneLeftSidePane
        Return 0
      Case ParametricWindowElevationStyleEnum.ThreePanesWithOneRightSidePane
        Return 0
      Case ParametricWindowElevationStyleEnum.TwoByTwo
        Return 0
      Case ParametricWindowElevationStyleEnum.Vertical3Panel
        Return 0
      Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerLeftHung
        Return 1
      Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerRightHung
        Return 1
      Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.Vertical3PanelTopAndMiddleOpenerTopHung
        Return 2
      Case ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHung
        Return 1
      Case ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHungWithVerticalBar
        Return 1
      Case ParametricWindowElevationStyleEnum.CasementThreePanesWithTwoBottomPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementTwoHorizontalByThreeVerticalPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFourPanesWithThreeTopPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleLeftPaneAndTwoTopPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleRightPaneAndTwoTopPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleSidePanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFivePanesWithSingleSidePanesAndTwoCentreTopPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndThreeCentreTopPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementSixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndTwoByTwoCentrePanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalByThreeVerticalPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementFiveHorizontalByTwoVerticalPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementEightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes
        Return 0
      Case ParametricWindowElevationStyleEnum.CasementDoubleSingleDoubleSingleDoublePanes
        Return 0
      Case ParametricWindowElevationStyleEnum.SashOneThirdSplitNoBars
        Return 2
    End Select
    Throw New NotImplementedException(
      $"No case for {NameOf(ParametricWindowElevationStyleEnum)} {parametricWindowElevationStyle}")
  End Function

  Private Function GetWindowStyleFromWindowGroup(windowGroup As WindowGroupEnum) As WindowStyleEnum
    Select Case windowGroup
      ' Only these three groups are sash windows. Every other group, including Other, is Standard.
      Case WindowGroupEnum.SingleSash, WindowGroupEnum.DoubleSash, WindowGroupEnum.TripleSash
        Return WindowStyleEnum.Sash
      Case Else
        Return WindowStyleEnum.Standard
    End Select
  End Function

#End Region

#Region " Nested classes "

  ''' <summary>
  ''' Holds one row of the group table for GetDataFromWindowGroup. The Group setter and the full
  ''' constructor read it.
  ''' </summary>
  Private Class WindowGroupData

#Region " Properties "

    Public Property ColumnCount As Integer
    Public Property NumberOfPanesForSortingFiltering As Integer
    Public Property RowCount As Integer

#End Region

#Region " Constructors "

    Sub New()
      MyBase.New()
    End Sub

#End Region

#Region " Shared methods "

    ''' <summary>
    ''' The parameters are in rows, columns, panes order, so swapping the first two would turn
    ''' vertical layouts into horizontal ones.
    ''' </summary>
    Public Shared Function Create(rowCount As Integer, columnCount As Integer,
                                  numberOfPanesForSortingFiltering As Integer) As WindowGroupData
      Return New WindowGroupData With {
        .RowCount = rowCount,
        .ColumnCount = columnCount,
        .NumberOfPanesForSortingFiltering = numberOfPanesForSortingFiltering
      }
    End Function

#End Region

  End Class

#End Region

#Region " Enumerations "

  Public Enum WindowGroupEnum
    ''' <summary>
    ''' Other is the first member and therefore the default value of _group. It has no table entry,
    ''' so assigning it to Group throws.
    ''' </summary>
    Other
    SinglePane
    TwoHorizontalPanes
    TwoVerticalPanes
    ThreeHorizontalPanes
    ThreeVerticalPanes
    ThreePanesWithTwoTopPanes
    TwoByTwoPanes
    ThreeByThreePanes
    ThreePanesWithTwoLeftPanes
    ThreePanesWithTwoRightPanes
    ThreePanesWithTwoBottomPanes
    FivePanesWithDoubleSidePanes
    ThreeHorizontalByTwoVerticalPanes
    TwoHorizontalByThreeVerticalPanes
    FourPanesWithSingleSidePanes
    FourPanesWithThreeTopPanes
    FourPanesWithSingleLeftPaneAndTwoTopPanes
    FourPanesWithSingleRightPaneAndTwoTopPanes
    FourHorizontalPanes
    FourVerticalPanes
    FourHorizontalByTwoVerticalPanes
    FivePanesWithSingleSidePanesAndTwoCentreTopPanes
    SixPanesWithSingleSidePanesAndThreeCentreTopPanes
    SixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes
    SixPanesWithSingleSidePanesAndTwoByTwoCentrePanes
    FourHorizontalByThreeVerticalPanes
    FiveHorizontalByTwoVerticalPanes
    FiveHorizontalPanes
    SixHorizontalPanes
    SingleSash
    DoubleSash
    TripleSash
    DoubleSingleDoubleSingleDoublePanes
    EightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes
  End Enum

  ''' <summary>
  ''' Standard is the first member, so a window whose group was never assigned counts as a casement.
  ''' </summary>
  Public Enum WindowStyleEnum
    Standard
    Sash
  End Enum

#End Region

End Class
End Namespace
