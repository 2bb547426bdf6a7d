Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.2.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfFactory2 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
    }

End Class
