' Rectangular array entity that refers to other entities by id, kept in a pipe-delimited string.
' It has no points of its own, so GetPoints returns an empty list.
Namespace Parametrics.CAD
    ''' <summary>
    ''' Rectangular array of entities, referenced by their ids.
    ''' </summary>
    Public Class EntityRectArray
        Inherits EntityBase

        Property Entities As String '= id|id|id|
        Property SpacingX As String
        Property SpacingY As String
        Property SpacingZ As String
        Property NumX As String
        Property NumZ As String
        Property NumY As String
        Public Overrides Function GetPoints() As List(Of Integer)
            Return New List(Of Integer)
        End Function

        Public Function GetEntityIDs() As List(Of Integer)
            ' Empty parts are dropped, so "4|9|" yields 4 and 9, while a non-numeric part makes
            ' CInt throw.
            Return (From xx As String In Entities.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries).ToList Select CInt(xx)).ToList
        End Function

    End Class

End Namespace
