' Specializes DoubleParameter under the fixed name "Width", with a label that callers may override
' and that defaults to "Frame Width".
Namespace Parametrics
Public Class WidthParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double, Optional label As String = "Frame Width")
        MyBase.New(label, "Width", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
