' Converts between brick counts and wall heights or lengths using coordinating sizes. A
' coordinating size is an actual brick size plus one mortar joint. Heights are computed
' arithmetically from CoordinatingHeight, while lengths are looked up in a shared table that the
' shared constructor builds once. Every method applies the same BrickSizingCondition adjustment:
' BrickPlus2Joints adds one joint, BricksPlus1Joint keeps the coordinating size, and
' BrickWithNoJoint subtracts one joint. Any other condition throws NotImplementedException.
Namespace Parametrics
Public Class BrickSizing

    Public Const BrickHeight As Double = 65
    Public Const BrickLength As Double = 215
    Public Const BrickWidth As Double = 102.5

    ''' <summary>
    ''' Each coordinating size is the brick size plus MortarJointSize, e.g. 65 + 10 = 75, 215 + 10 =
    ''' 225 and 102.5 + 10 = 112.5.
    ''' </summary>
    Public Const CoordinatingHeight As Double = 75
    Public Const CoordinatingLength As Double = 225
    Public Const CoordinatingWidth As Double = 112.5
    Public Const MortarJointSize As Double = 10


    ''' <summary>
    ''' Multiplies the whole bricks by 75 and then adjusts for the condition. For example, 3 bricks
    ''' give 225, or 235 with two joints, or 215 with no joint.
    ''' </summary>
    Public Shared Function GetHeight(condition As BrickSizingCondition, wholeBricks As UInteger) As Double
        Dim brickHeight1 As Double = CoordinatingHeight * wholeBricks
        Select Case condition
            Case BrickSizingCondition.BrickPlus2Joints
                brickHeight1 += MortarJointSize * 1
            ' Visual Basic cases do not fall through, so this empty case leaves the coordinating
            ' value unchanged. The same holds in every method below.
            Case BrickSizingCondition.BricksPlus1Joint
            Case BrickSizingCondition.BrickWithNoJoint
                brickHeight1 -= MortarJointSize * 1
            Case Else
                Throw New NotImplementedException(String.Format("No case for {0}", condition))
        End Select
        Return brickHeight1
    End Function

    ''' <summary>
    ''' Reverses GetHeight by removing the condition adjustment, dividing by 75 and rounding down,
    ''' and returns the whole count as a Double. For example, BrickPlus2Joints with 250 gives 240 /
    ''' 75 = 3.2, so 3, while 235 gives exactly 3.
    ''' </summary>
    Public Shared Function GetLargestBrickCountForHeight(condition As BrickSizingCondition, height As Double) As Double
        Dim brickHeight4 As Double = height
        Select Case condition
            Case BrickSizingCondition.BrickPlus2Joints
                brickHeight4 -= MortarJointSize * 1
            Case BrickSizingCondition.BricksPlus1Joint
            Case BrickSizingCondition.BrickWithNoJoint
                brickHeight4 += MortarJointSize * 1
            Case Else
                Throw New NotImplementedException(String.Format("No case for {0}", condition))
        End Select
        Dim brickCount As Double = brickHeight4 / CoordinatingHeight
        ' An exact quotient is returned as it is. Otherwise ceiling minus one equals the floor.
        Return If(Math.Ceiling(brickCount) - brickCount = 0, brickCount, Math.Ceiling(brickCount) - 1)
    End Function

    ''' <summary>
    ''' Sorts rows by length in descending order and takes the first whose condition-adjusted length
    ''' does not exceed length, which gives the longest run that fits. For example, 600 under
    ''' BricksPlus1Joint gives 2½ bricks (562.5) with half bricks allowed, or 2 bricks (450) without
    ''' them.
    ''' </summary>
    Public Shared Function GetLargestBrickCountForLength(condition As BrickSizingCondition, length As Double, Optional includeHalfBrick As Boolean = False) As BrickLengthCount
        Dim foundRow As BrickLengthRow
        Select Case condition
            Case BrickSizingCondition.BrickPlus2Joints
                If (includeHalfBrick) Then
                    foundRow = _brickTable.OrderByDescending(Function(x) x.CoordinatingLength).FirstOrDefault(Function(x) x.CoordinatingPlusLength <= length)
                Else
                    foundRow = _brickTable.OrderByDescending(Function(x) x.CoordinatingLength).FirstOrDefault(Function(x) x.CoordinatingPlusLength <= length And x.BrickLengthCount.HalfBrick = 0)
                End If
                Exit Select
            Case BrickSizingCondition.BricksPlus1Joint
                If (includeHalfBrick) Then
                    foundRow = _brickTable.OrderByDescending(Function(x) x.CoordinatingLength).FirstOrDefault(Function(x) x.CoordinatingLength <= length)
                Else
                    foundRow = _brickTable.OrderByDescending(Function(x) x.CoordinatingLength).FirstOrDefault(Function(x) x.CoordinatingLength <= length And x.BrickLengthCount.HalfBrick = 0)
                End If
                Exit Select
            Case BrickSizingCondition.BrickWithNoJoint
                If (includeHalfBrick) Then
                    foundRow = _brickTable.OrderByDescending(Function(x) x.CoordinatingLength).FirstOrDefault(Function(x) x.CoordinatingMinusLength <= length)
                Else
                    foundRow = _brickTable.OrderByDescending(Function(x) x.CoordinatingLength).FirstOrDefault(Function(x) x.CoordinatingMinusLength <= length And x.BrickLengthCount.HalfBrick = 0)
                End If
                Exit Select
            Case Else
                Throw New NotImplementedException($"No case for {condition}")
        End Select
        ' No row fits when length is below the shortest eligible row, for instance under 112.5
        ' with halves or under 225 without them for BricksPlus1Joint. That case ends in
        ' ArgumentOutOfRangeException.
        If foundRow IsNot Nothing Then
            Return foundRow.BrickLengthCount
        End If
        Throw New ArgumentOutOfRangeException(NameOf(length))
    End Function

    ''' <summary>Give this method the number of whole bricks (i.e. 1, 2, 3), and it will return the coordinating length.</summary>
    ''' <param name="wholeBricks">The number of whole bricks.</param>
    ''' <param name="halfBrick">Whether the length contains a half brick.</param>
    ''' <returns>The length of the bricks in a single line.</returns>
    Public Shared Function GetLength(condition As BrickSizingCondition, wholeBricks As UInteger, Optional halfBrick As Boolean = False) As Double
        ' SingleOrDefault finds the one row matching the exact whole and half pair. A count above
        ' 100, or zero whole bricks without a half, has no row and throws
        ' ArgumentOutOfRangeException. For example, 2 bricks with a half give 562.5, or 552.5 with
        ' no joint.
        Dim varBrickRow As BrickLengthRow = _brickTable.SingleOrDefault(Function(x) x.BrickLengthCount.WholeBrick = wholeBricks And x.BrickLengthCount.HalfBrick = If(halfBrick, 1, 0))
        If varBrickRow IsNot Nothing Then
            Select Case condition
                Case BrickSizingCondition.BrickPlus2Joints
                    Return varBrickRow.CoordinatingPlusLength
                Case BrickSizingCondition.BricksPlus1Joint
                    Return varBrickRow.CoordinatingLength
                Case BrickSizingCondition.BrickWithNoJoint
                    Return varBrickRow.CoordinatingMinusLength

                Case Else
                    Throw New NotImplementedException($"No case for {condition}")
            End Select
        End If
        Throw New ArgumentOutOfRangeException(NameOf(wholeBricks))
    End Function

    ''' <summary>
    ''' Mirrors GetLargestBrickCountForHeight but rounds up instead. For example, BrickPlus2Joints
    ''' with 250 gives 3.2, so 4 bricks, while an exact quotient is returned unchanged.
    ''' </summary>
    Public Shared Function GetSmallestBrickCountForHeight(condition As BrickSizingCondition, height As Double) As Double
        Dim brickHeight4 As Double = height
        Select Case condition

            Case BrickSizingCondition.BrickPlus2Joints
                brickHeight4 -= MortarJointSize * 1
            Case BrickSizingCondition.BricksPlus1Joint
            Case BrickSizingCondition.BrickWithNoJoint
                brickHeight4 += MortarJointSize * 1
            Case Else
                Throw New NotImplementedException($"No case for {condition}")
        End Select
        Dim brickCount As Double = brickHeight4 / CoordinatingHeight
        Return If(Math.Floor(brickCount) - brickCount = 0, brickCount, Math.Floor(brickCount) + 1)
    End Function

    ''' <summary>
    ''' Relies on the table being in ascending length order, as the shared constructor builds it, so
    ''' FirstOrDefault returns the shortest row whose adjusted length reaches length. For example,
    ''' 300 under BricksPlus1Joint gives 1½ bricks (337.5), or 2 bricks (450) when halves are
    ''' excluded.
    ''' </summary>
    Public Shared Function GetSmallestBrickCountForLength(condition As BrickSizingCondition, length As Double, Optional includeHalfBrick As Boolean = False) As BrickLengthCount
        Dim foundRow As BrickLengthRow
        Select Case condition
            Case BrickSizingCondition.BrickPlus2Joints
                If (includeHalfBrick) Then
                    foundRow = _brickTable.FirstOrDefault(Function(x) x.CoordinatingPlusLength >= length)
                Else
                    foundRow = _brickTable.FirstOrDefault(Function(x) x.CoordinatingPlusLength >= length And x.BrickLengthCount.HalfBrick = 0)
                End If
                Exit Select
            Case BrickSizingCondition.BricksPlus1Joint
                If (includeHalfBrick) Then
                    foundRow = _brickTable.FirstOrDefault(Function(x) x.CoordinatingLength >= length)
                Else
                    foundRow = _brickTable.FirstOrDefault(Function(x) x.CoordinatingLength >= length And x.BrickLengthCount.HalfBrick = 0)
                End If
                Exit Select
            Case BrickSizingCondition.BrickWithNoJoint
                If (includeHalfBrick) Then
                    foundRow = _brickTable.FirstOrDefault(Function(x) x.CoordinatingMinusLength >= length)
                Else
                    foundRow = _brickTable.FirstOrDefault(Function(x) x.CoordinatingMinusLength >= length And x.BrickLengthCount.HalfBrick = 0)
                End If
                Exit Select
            Case Else
                Throw New NotImplementedException($"No case for {condition}")
        End Select
        ' A length beyond the longest eligible row finds no match and throws. Before adjustment
        ' that row is 100½ bricks at 22612.5, or 100 bricks at 22500 without halves.
        If foundRow IsNot Nothing Then
            Return foundRow.BrickLengthCount
        End If
        Throw New ArgumentOutOfRangeException(NameOf(length))
    End Function

    ''' <summary>
    ''' Builds one table row, where a half brick adds CoordinatingWidth to the run. For example, (2,
    ''' 1) gives 450 + 112.5 = 562.5, stored alongside 552.5 for no joint and 572.5 for two joints.
    ''' </summary>
    Private Shared Sub AddBrickRow(wholeBrick As Integer, halfBrick As Byte)

        Dim rowLength As Double = wholeBrick * CoordinatingLength
        If halfBrick = 1 Then
            rowLength += CoordinatingWidth
        End If
        Dim bricks = New BrickLengthRow() With {
            .BrickLengthCount = New BrickLengthCount(wholeBrick, halfBrick),
            .CoordinatingLength = rowLength,
            .CoordinatingMinusLength = rowLength - MortarJointSize,
            .CoordinatingPlusLength = rowLength + MortarJointSize
        }

        _brickTable.Add(bricks)

    End Sub

    ''' <summary>
    ''' Holds one brick count with its three precomputed lengths, one for each BrickSizingCondition,
    ''' so lookups only compare values.
    ''' </summary>
    Private Class BrickLengthRow
        Public Property BrickLengthCount As BrickLengthCount
        Public Property CoordinatingLength As Double
        Public Property CoordinatingMinusLength As Double
        Public Property CoordinatingPlusLength As Double
    End Class

    ''' <summary>
    ''' Filled only by the shared constructor. The Smallest lookups depend on its insertion order
    ''' being ascending by length.
    ''' </summary>
    Private Shared ReadOnly _brickTable As List(Of BrickLengthRow) = New List(Of BrickLengthRow)()

    ''' <summary>
    ''' Adds 201 rows, from a lone half brick (112.5) up to 100½ bricks. Rows alternate between
    ''' whole and half counts, so each length rises by 112.5. No (0, 0) row of zero length is added.
    ''' </summary>
    Shared Sub New()
        For i = 0 To 100
            If (i = 0) Then
                AddBrickRow(i, 1)
            Else
                AddBrickRow(i, 0)
                AddBrickRow(i, 1)
            End If
        Next
    End Sub

End Class
End Namespace
