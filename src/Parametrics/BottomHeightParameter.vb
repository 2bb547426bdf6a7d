' Defines a double parameter named "Bottom Height" with key "BottomHeight", passing default and
' range to the base class.
Namespace Parametrics
Public Class BottomHeightParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Bottom Height", "BottomHeight", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
