' Holds the custom door definitions, starting with an empty list rather than a null one.
Namespace Parametrics
    Public Class CustomDoors
        Public Sub New()
            Me.Doors = New List(Of CustomDoorDef)
        End Sub
        Public Property Doors As List(Of CustomDoorDef)

    End Class
End Namespace
