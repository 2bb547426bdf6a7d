' Specializes DoubleParameter with the fixed names "Top Height" and "TopHeight", forwarding the
' caller's default and bounds.
Namespace Parametrics
Public Class TopHeightParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Top Height", "TopHeight", defaultValue, minValue, maxValue)
    End Sub

End Class
End Namespace
