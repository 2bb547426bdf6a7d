' String constants that name parameters and are passed as keys when parameter objects are built,
' as in RightWidthParameter and RoofLanternDef. The text of each key is what gets stored, so
' renaming a constant is harmless but changing its text changes the key.
Namespace Parametrics
  Public Class ParameterKeys
    Public Const Width As String = "Width"
    Public Const Length As String = "Length"
    Public Const JambDepth As String = "JambDepth"
    Public Const JambWidth As String = "JambWidth"
    Public Const MullionOffset As String = "MullionOffset"
    Public Const BarThickness As String = "BarThickness"

    Public Const Height As String = "Height"

    ''' <summary>
    ''' The stored text contains a space, unlike most keys here, so "FrameThickness" without the
    ''' space will not match it.
    ''' </summary>
    Public Const FrameThickness As String = "Frame Thickness"
    Public Const CentreWidth As String = "CentreWidth"

    Public Const TopHeight As String = "TopHeight"
    Public Const MiddleHeight As String = "MiddleHeight"
    Public Const BottomHeight As String = "BottomHeight"

    Public Const OpenerWidth As String = "OpenerWidth"
    Public Const OpenerHeight As String = "OpenerHeight"
    Public Const SidelightWidth As String = "SidelightWidth"
    Public Const ToplightHeight As String = "ToplightHeight"
    Public Const OpenerFrameThickness As String = "OpenerFrameThickness"
    Public Const OpenerOverlap As String = "OpenerOverlap"

    Public Const CillThickness As String = "CillThickness"
    ''' <summary>
    ''' Like FrameThickness, the stored text has a space between the words.
    ''' </summary>
    Public Const RidgeThickness As String = "Ridge Thickness"
    Public Const LeftWidth As String = "LeftWidth"
    Public Const RightWidth As String = "RightWidth"
  End Class
End Namespace
