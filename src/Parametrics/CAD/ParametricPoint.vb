' Defines point types for parametric CAD geometry. ParametricPoint is a mutable point with
' coordinates, an ID, a point type and eight string slots; its properties don't notify on their
' own, so callers raise the change event after editing. PointR is a value point that supports
' subtraction and projection onto a coordinate plane. Vertex holds a point and its widths as
' strings.
Imports System.ComponentModel

Namespace Parametrics.CAD

    Public Class ParametricPoint
        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Property ID As Integer
        Public Property PointType As PointTypeEnum
        Public Property Var1 As String
        Public Property Var2 As String
        Public Property Var3 As String
        Public Property Var4 As String
        Public Property Var5 As String
        Public Property Var6 As String
        Public Property Var7 As String
        Public Property Var8 As String
        Public Property IsForGlazingOnly As Boolean

        ''' <summary>
        ''' Sends an empty property name, which by the INotifyPropertyChanged convention tells
        ''' listeners that every property may have changed; call it after setting properties.
        ''' </summary>
        Public Sub RaisePropertyChanged()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Empty))
        End Sub
        Public Overrides Function ToString() As String
            Dim strBack As String
            ' For example, ID 7 at 1.5, 2, 0 gives "[7] <type>:  1.5, 2, 0", with two spaces after
            ' the colon.
            strBack = String.Format("[{0}] {1}:  {2}, {3}, {4}", ID, PointType, X, Y, Z)
            Return strBack
        End Function
    End Class

    Public Structure PointR
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}, {2}", X, Y, Z)
        End Function
        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
            Me.Z = 0
        End Sub
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
        Public Sub New(ByVal pt As PointR)
            Me.X = pt.X
            Me.Y = pt.Y
            Me.Z = pt.Z
        End Sub
        ''' <summary>
        ''' Subtracts each component, so (5, 4, 3) minus (1, 1, 1) gives (4, 3, 2).
        ''' </summary>
        Public Overloads Shared Operator -(val1 As PointR, val2 As PointR) As PointR
            Dim ptBack As New PointR(val1)
            ptBack.X = ptBack.X - val2.X
            ptBack.Y = ptBack.Y - val2.Y
            ptBack.Z = ptBack.Z - val2.Z
            Return ptBack
        End Operator

        ''' <summary>
        ''' Drops one axis and returns a 2D point with Z set to 0, so XZ on (1, 2, 3) gives (1, 3,
        ''' 0); any other mode returns a copy of this point.
        ''' </summary>
        Public Function ToPoint(ByVal [mode] As ProjectionMode3DEnum) As PointR
            Select Case [mode]
                Case ProjectionMode3DEnum.XY
                    Return New PointR(X, Y)
                Case ProjectionMode3DEnum.XZ
                    Return New PointR(X, Z)
                Case ProjectionMode3DEnum.YZ
                    Return New PointR(Y, Z)
                Case Else
                    Return Me
            End Select
        End Function

    End Structure

    Public Class Vertex
        Public Property Point() As String
        Public Property StartWidth() As String
        Public Property EndWidth() As String
    End Class
End Namespace
