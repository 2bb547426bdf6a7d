' Holds an immutable brick count made of whole bricks plus an optional half brick, and formats it
' for display. For example, (1, 0) gives "1 brick" and (2, 1) gives "2½ bricks".
Namespace Parametrics
Public Class BrickLengthCount
    Public Sub New(wholeBrick As Integer, halfBrick As Byte)
        Me._WholeBrick = wholeBrick
        Me._HalfBrick = halfBrick
    End Sub

    Private _HalfBrick As Byte

    Public ReadOnly Property HalfBrick() As Byte
        Get
            Return _HalfBrick
        End Get
    End Property

    Private _WholeBrick As Integer

    Public ReadOnly Property WholeBrick() As Integer
        Get
            Return _WholeBrick
        End Get
    End Property

    Public Overrides Function ToString() As String
        If (WholeBrick = 1 And HalfBrick = 0) Then
            Return "1 brick"
        Else
            ' Only a HalfBrick value of exactly 1 adds the ½ sign. Any other value prints the
            ' whole count alone.
            Return String.Format("{0}{1} bricks", WholeBrick, If(HalfBrick = 1, "½", ""))
        End If
    End Function

End Class
End Namespace
