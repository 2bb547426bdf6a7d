' A DoubleParameter with the fixed label "Centre Top Height" and the key "MiddleHeight"; the
' caller supplies the default and bounds.
Namespace Parametrics
    Public Class CentreTopHeightParameter
        Inherits DoubleParameter
        Public Sub New(ByVal defaultValue As System.Double, ByVal minValue As System.Double, ByVal maxValue As Double)
            MyBase.New("Centre Top Height", "MiddleHeight", defaultValue, minValue, maxValue)
        End Sub

    End Class
End Namespace
