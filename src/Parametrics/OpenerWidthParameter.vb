' Opener width parameter labelled "Opener Width" and named "OpenerWidth", with caller-given
' default and limits.
Namespace Parametrics
Public Class OpenerWidthParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Opener Width", "OpenerWidth", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
