Namespace Parametrics.CAD


    ''' <summary>
    ''' A class to hold the entity information
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Entity
        Inherits EntityBase
        Property Var1 As String
        Property Var2 As String
        Property Var3 As String
        Property Var4 As String
        Property Var5 As String

        ''' <summary>
        ''' Var1 and Var2 are text converted to Integer on adding, so each must hold a whole number
        ''' or the call fails. Only arcs add Var3 as a third point.
        ''' </summary>
        Public Overrides Function GetPoints() As List(Of Integer)
            Dim p As New List(Of Integer)
            p.Add(Var1)
            p.Add(Var2)
            If Me.EntityType = EntityTypeEnum.Arc Then
                p.Add(Me.Var3)
            End If
            Return p
        End Function
    End Class

    Public Class Entity3DFace 'NOTE: For box - create a 3DFACE entity and input the 4 points (in the cad file it will be a line below, unlike a 2d face)
        Inherits Entity

        '----- bit coded visibility state of edges
        ' 70 =  8 - Invisible Edge 1
        '    =  4 - Invisible Edge 2
        '    =  2 - Invisible Edge 3
        '    =  1 - Invisible Edge 4
        ' 62 = Colour
        ' 8 = Layer

        Public Overrides Function GetPoints() As List(Of Integer)
            ' A 3D face always gives four points in Var1 to Var4 order, whatever EntityType says.
            Return New List(Of Integer) From {Var1, Var2, Var3, Var4}
        End Function

    End Class

End Namespace
