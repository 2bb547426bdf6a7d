' Holds the custom roof lantern definitions; the constructor starts them as an empty list rather
' than a null one.
Namespace Parametrics
    Public Class CustomRoofLanterns
        Public Sub New()
            Me.RoofLanterns = New List(Of CustomRoofLanternDef)
        End Sub
        Public Property RoofLanterns As List(Of CustomRoofLanternDef)

    End Class
End Namespace
