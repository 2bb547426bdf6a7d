' Specializes DoubleParameter with the fixed names "Toplight Height" and "ToplightHeight",
' forwarding the caller's default and bounds.
Namespace Parametrics
Public Class ToplightHeightParameter
    Inherits DoubleParameter

    Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
        MyBase.New("Toplight Height", "ToplightHeight", defaultValue, minValue, maxValue)
    End Sub
End Class
End Namespace
