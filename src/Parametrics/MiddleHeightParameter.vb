' Middle height parameter labelled "Middle Height" and named "MiddleHeight", with caller-given
' bounds.
Namespace Parametrics
Public Class MiddleHeightParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Middle Height", "MiddleHeight", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
