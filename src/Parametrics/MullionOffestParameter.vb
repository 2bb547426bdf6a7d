Namespace Parametrics
Public Class MullionOffestParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        ' The label passed is "Top Height", not the "MullionOffset" name.
        MyBase.New("Top Height", "MullionOffset", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
