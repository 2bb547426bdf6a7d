' Abstract base for CAD entities. It holds the attributes every entity shares: id, type, line
' weight, scale, line type, colour and layer. Each subclass supplies its point ids through
' GetPoints, and GetPointList turns them into text.
Namespace Parametrics.CAD

    ''' <summary>
    ''' The base entity class
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class EntityBase

        Property ID As Integer
        Property Description As String
        Property EntityType As EntityTypeEnum
        Property LWeight As Integer

        Property LTScale As Integer
        Property LType As String
        Property Colour As Integer ' CODE62 = colour
        Property Layer As String

        ''' <summary>
        ''' Puts a comma only between items, so points 3, 7, 9 give "3,7,9" and an empty list gives
        ''' an empty string.
        ''' </summary>
        Public Function GetPointList() As String
            Dim p As List(Of Integer) = Me.GetPoints
            Dim s As String = ""
            For Each x As Integer In p
                If s.Length > 0 Then
                    s &= ","
                End If
                s &= x.ToString
            Next
            Return s
        End Function

        Public Function GetLineType() As LineTypeEnum
            Dim Result As LineTypeEnum
            ' The match ignores case and surrounding spaces, and any other line type text falls
            ' back to Continuous.
            If LType.Trim.ToLower = "DASHEDX2".ToLower Then Result = LineTypeEnum.DashedX2 Else Result = LineTypeEnum.Continuous
            Return Result
        End Function

        ''' <summary>
        ''' Get the cad points
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function GetPoints() As List(Of Integer)

        Public Overrides Function ToString() As String
            Return $"{ID}: {EntityType}"
        End Function

    End Class
End Namespace
