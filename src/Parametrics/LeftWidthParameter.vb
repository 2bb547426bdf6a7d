' Left width parameter labelled "Left Width" and named "LeftWidth", with bounds from the caller.
Namespace Parametrics
Public Class LeftWidthParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Left Width", "LeftWidth", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
