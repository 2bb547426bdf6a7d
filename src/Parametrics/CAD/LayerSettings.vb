Namespace Parametrics.CAD

    ''' <summary>
    ''' Settings that are associated with the Layer table entry in a cad file
    ''' </summary>
    ''' <remarks></remarks>
    Public Class LayerSettings
        ''' <summary>
        ''' These are layer-table values. Each entity also carries its own Colour, Layer and LType.
        ''' </summary>
        Property Colour As Integer
        Property Layer As String
        Property LineType As String
    End Class

End Namespace
