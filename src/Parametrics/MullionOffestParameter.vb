Namespace Parametrics
Public Class MullionOffestParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        ' The label passed is "Mullion Offset", matching the "MullionOffset" name.
        MyBase.New("Mullion Offset", "MullionOffset", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
