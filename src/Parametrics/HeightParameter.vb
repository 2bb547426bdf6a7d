' Height parameter named "Height", with a label that defaults to "Frame Height" unless the caller
' passes one.
Namespace Parametrics
Public Class HeightParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double, Optional label As String = "Frame Height")
        MyBase.New(label, "Height", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
