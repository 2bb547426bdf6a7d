Namespace Parametrics

	''' <summary>
	''' Parameter common to all side and door constructions for handling a single sidelight width
	''' </summary>
	Public Class SidelightWidthParameter
		Inherits DoubleParameter

		''' <summary>
		''' Fixes the name and key for every sidelight width, so only the default and limits vary.
		''' </summary>
		Public Sub New(defaultValue As Double, minValue As Double, maxValue As Double)
			MyBase.New("Sidelight Width", "SidelightWidth", defaultValue, minValue, maxValue)
		End Sub
	End Class
End Namespace
