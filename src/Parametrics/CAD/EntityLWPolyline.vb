Imports System.Collections.ObjectModel


Namespace Parametrics.CAD
    ''' <summary>
    ''' 2D Polyline created as a list of vertices
    ''' </summary>
    Public Class EntityLWPolyline
        Inherits EntityBase

        Property Vertices As New ObservableCollection(Of Vertex)

        Public Overrides Function GetPoints() As List(Of Integer)
            ' Points follow vertex order. An empty collection gives an empty list.
            Return (From x In Vertices Select CInt(x.Point)).Cast(Of Integer).ToList
        End Function


    End Class

End Namespace
