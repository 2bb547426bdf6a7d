Namespace Parametrics

    ''' <summary>
	''' A common parameter that is used in handling the top height of the side lights
	''' </summary>
	Public Class SideTopHeightParameter
		Inherits DoubleParameter

		''' <summary>
		''' Fixes the name and key for this parameter, so only the default and limits vary.
		''' </summary>
		Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
			MyBase.New("Side Top Height", "TopHeight", defaultValue, minValue, maxValue)
		End Sub
	End Class
End Namespace
