Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.6 and WindowDefFactory.7.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfFactory6And7 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
    }

End Class
