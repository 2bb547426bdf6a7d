' Length parameter named "Length", with a label that defaults to "Frame Length" unless the caller
' passes one.
Namespace Parametrics
Public Class LengthParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double, Optional label As String = "Frame Length")
        MyBase.New(label, "Length", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
