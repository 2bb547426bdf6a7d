Namespace Parametrics
''' <summary>
''' Colours ("#rrggbb" or "#aarrggbb" strings) and stroke sizes for the elevation renderers.
''' The defaults follow the literals the renderers fall back on and FrameThumbnailStyle's colours.
''' </summary>
Public Class FrameAppearance
    Public Property FrameStrokeColor As String = "#000000"
    Public Property FrameThickness As Integer = 3
    Public Property FrameFillColor As String = "#FFFFFF"
    Public Property GlazingFillColor As String = "#E3F2FD"
    Public Property GlazingFillColor2 As String = "#D9F2FD"
    Public Property OpenerStrokeColor As String = "#000000"
    Public Property OpenerStrokeThickness As Integer = 3
    Public Property OpenerDashArray As String = "16,24"
    Public Property HandleFillColor As String = "#2d2d2d"
    Public Property BarStrokeThickness As Integer = 3
    Public Property GlazingSealThickness As Integer = 3
    Public Property GlazingSealStrokeColor As String = "#000000"
    Public Property BifoldDoorStrokeColor As String = "#000000"

    ''' <summary>
    ''' A new instance each call, so a caller's changes do not reach other drawings.
    ''' </summary>
    Public Shared ReadOnly Property DefaultFrameAppearance As FrameAppearance
        Get
            Return New FrameAppearance()
        End Get
    End Property
End Class
End Namespace
