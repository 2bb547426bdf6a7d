' Builds a DoubleParameter with a fixed label and RightWidth key, taking default and range from
' the caller.
Namespace Parametrics
  Public Class RightWidthParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
      MyBase.New("Right Width", ParameterKeys.RightWidth, defaultValue, minValue, maxValue)
    End Sub
  End Class
End Namespace
