' Holds the custom window definitions; the constructor starts them as an empty list rather than a
' null one.
Imports System.Xml.Serialization

Namespace Parametrics

    Public Class CustomWindows
        Public Sub New()
            Me.Windows = New List(Of CustomWindowDef)
        End Sub
        Public Property Windows As List(Of CustomWindowDef)

    End Class
End Namespace
