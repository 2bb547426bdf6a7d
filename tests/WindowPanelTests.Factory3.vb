Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.3.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfFactory3 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
    }

End Class
