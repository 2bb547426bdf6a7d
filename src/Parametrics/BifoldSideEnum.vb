Namespace Parametrics
    ''' <summary>
    ''' Members take implicit Integer values, Left 0 and Right 1.
    ''' </summary>
    Public Enum BifoldSideEnum
        ''' <summary>
        ''' Left is the default for an unassigned variable.
        ''' </summary>
        Left
        Right
    End Enum
End Namespace
