Imports GARTERO.Shared.Parametrics

Partial Public Class WindowPanelTests

    ''' <summary>
    ''' Openers hinged left, right, top, bottom and tilt-and-turn for each style of
    ''' WindowDefFactory.4.vb.
    ''' </summary>
    Private Shared ReadOnly HingeSidesOfFactory4 As New Dictionary(Of ParametricWindowElevationStyleEnum, Integer()) From {
    }

End Class
