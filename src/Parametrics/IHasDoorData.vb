' Lets a type expose a door definition, a list of door data entries and an SVG string.
Namespace Parametrics
    Public Interface IHasDoorData
        ReadOnly Property HasDoorDef As Boolean
        Function GetDoorData() As List(Of DoorData)
        Function GetDoorDef() As DoorDef
        Function GetDoorSvg() As String
    End Interface
End Namespace
