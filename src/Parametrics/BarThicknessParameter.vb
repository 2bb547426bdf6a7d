' Defines a double parameter named "Bar Thickness" with key "BarThickness", passing default and
' range to the base class.
Namespace Parametrics
Public Class BarThicknessParameter
    Inherits DoubleParameter
    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Bar Thickness", "BarThickness", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
