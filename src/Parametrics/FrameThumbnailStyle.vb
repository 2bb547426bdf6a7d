' Holds the colours and stroke widths used to draw a frame thumbnail. A constructor sets general
' defaults, and a factory overrides them per frame material. Colours are hex strings, and the
' frame fill for the handled materials comes from the shared Colors defaults.
Imports GARTERO.Shared.Color

Namespace Parametrics
Public Class FrameThumbnailStyle
    Public Sub New()
        StrokeThickness = 4
        BackgroundColor = "#FFFFFF"

        FrameFillColor = "#B0BEC5"

        GlazingFillColor = "#E3F2FD"
        BarFillColor = "#2d2d2d"
        Stroke = "#000000"
        BarStrokeThickness = 3
    End Sub

    Public Property StrokeThickness As Integer
    Public Property BarStrokeThickness As Integer
    Public Property BackgroundColor As String
    Public Property FrameFillColor As String
    Public Property GlazingFillColor As String
    Public Property BarFillColor As String
    Public Property Stroke As String

    ''' <summary>
    ''' Only the aluminium-based materials, PVCu, softwood and hardwood are handled. Any other
    ''' material, such as Composite or None, keeps the constructor's values, including its different
    ''' glazing and frame fills.
    ''' </summary>
    Public Shared Function GetDefaultStyle(mat As FrameMaterialEnum) As FrameThumbnailStyle
        Dim result = New FrameThumbnailStyle()

        With result
            If mat = FrameMaterialEnum.Aluminium OrElse
                mat = FrameMaterialEnum.AluminiumCladPVCu OrElse
                mat = FrameMaterialEnum.AluminiumCladSoftwood Then
                .StrokeThickness = 4
                .BarStrokeThickness = 3
                .BackgroundColor = "#FFFFFF"

                ' All three aluminium variants share the default aluminium frame colour.
                .FrameFillColor = Colors.GetDefaultAluminiumFrameColor().HexColor

                .GlazingFillColor = "#D9F2FD"
                .BarFillColor = "#2d2d2d"
                .Stroke = "#000000"

            ElseIf mat = FrameMaterialEnum.PVCu Then
                .StrokeThickness = 4
                .BarStrokeThickness = 3
                .BackgroundColor = "#FFFFFF"

                .FrameFillColor = Colors.GetDefaultPvcuFrameColor().HexColor
                .GlazingFillColor = "#D9F2FD"
                .BarFillColor = "#2d2d2d"
                .Stroke = "#000000"

            ElseIf mat = FrameMaterialEnum.Softwood Then
                .StrokeThickness = 4
                .BarStrokeThickness = 3
                .BackgroundColor = "#FFFFFF"

                .FrameFillColor = Colors.GetDefaultSoftwoodFrameColor().HexColor
                .GlazingFillColor = "#D9F2FD"
                ' Softwood is the only branch with a light bar fill instead of the dark one.
                .BarFillColor = "#F3F3F3"
                .Stroke = "#000000"

            ElseIf mat = FrameMaterialEnum.Hardwood Then
                .StrokeThickness = 4
                .BarStrokeThickness = 3
                .BackgroundColor = "#FFFFFF"

                .FrameFillColor = Colors.GetDefaultHardwoodFrameColor().HexColor
                .GlazingFillColor = "#D9F2FD"
                .BarFillColor = "#2d2d2d"
                .Stroke = "#000000"
            End If
        End With

        Return result
    End Function
End Class
End Namespace
