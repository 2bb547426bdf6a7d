' Describes one panel of a parametric window: its type, position and size, mullion counts, bar
' thickness, sash ratio and optional hinge, bifold, sliding and overlay settings. Every
' constructor chains into the seven-argument one, which is the only place SashRatio gets its 0.5
' default. Two computed properties classify the panel from its type and optional settings, and
' Clone makes an independent copy.
Namespace Parametrics
    Public Class WindowPanel

#Region " Constructors "
        Public Sub New()
            ' The parameterless form builds a Fixed panel with position 0.5, 0.5, size 1.0 by 1.0
            ' and no mullions.
            Me.New(PanelTypeEnum.Fixed, 0.5, 0.5, 1.0, 1.0)
        End Sub
        Public Sub New(panelType As PanelTypeEnum, xPos As Double, yPos As Double, xSize As Double, ySize As Double)
            Me.New(panelType, xPos, yPos, xSize, ySize, 0, 0)
        End Sub
        ''' <summary>
        ''' Chains with zero mullions, then sets BarThickness; the other constructors leave it at 0.
        ''' </summary>
        Public Sub New(panelType As PanelTypeEnum, xPos As Double, yPos As Double, xSize As Double, ySize As Double, barThickness As Double)
            Me.New(panelType, xPos, yPos, xSize, ySize, 0, 0)
            Me.BarThickness = barThickness
        End Sub
        Public Sub New(panelType As PanelTypeEnum, xPos As Double, yPos As Double, xSize As Double, ySize As Double, xMullion As Integer, yMullion As Integer)
            _SashRatio = 0.5
            _PanelType = panelType
            _XPos = xPos
            _YPos = yPos
            _XSize = xSize
            _YSize = ySize
            _XMullion = xMullion
            _YMullion = yMullion
        End Sub
#End Region

#Region " Properties "
        Public Property BarThickness As Double
        Public Property BifoldSide As BifoldSideEnum?
        ''' <summary>
        ''' Opener and Sash panels count as door openers unless SlidingDoorDirection is set to None;
        ''' an unset direction still gives True. A Fixed panel counts only when BifoldSide is Left
        ''' or Right, and every other panel type gives False.
        ''' </summary>
        Public ReadOnly Property IsDoorOpener As Boolean
            Get
                If PanelType = PanelTypeEnum.Opener OrElse PanelType = PanelTypeEnum.Sash Then
                    If SlidingDoorDirection.HasValue AndAlso SlidingDoorDirection.Value = SlidingDoorDirectionEnum.None Then
                        Return False
                    Else
                        Return True
                    End If
                ElseIf PanelType = PanelTypeEnum.Fixed Then
                    If BifoldSide.HasValue AndAlso
                        (BifoldSide.Value = BifoldSideEnum.Left OrElse BifoldSide.Value = BifoldSideEnum.Right) Then
                        Return True
                    End If
                End If

                Return False
            End Get
        End Property
        ''' <summary>
        ''' True only for Opener, Fixed, Sash and DummySash panels; bars, solid, overlay and
        ''' bifold-opener types give False.
        ''' </summary>
        Public ReadOnly Property IsGlazed As Boolean
            Get
                If PanelType = PanelTypeEnum.Opener OrElse
                   PanelType = PanelTypeEnum.Fixed OrElse
                   PanelType = PanelTypeEnum.Sash OrElse
                   PanelType = PanelTypeEnum.DummySash Then
                    Return True
                End If
                Return False
            End Get
        End Property
        Public Property OpenerHingeOrientation As OpenerHingeOrientationEnum?
        Public Property PanelType As PanelTypeEnum
        Public Property SashRatio As Double
        Public Property SlidingDoorDirection As SlidingDoorDirectionEnum?
        Public Property SolidPanelOverlayPosition As SolidPanelOverlayPositionEnum?
        Public Property XMullion As Integer
        Public Property XPos As Double
        Public Property XSize As Double
        Public Property YMullion As Integer
        Public Property YPos As Double
        Public Property YSize As Double
#End Region

#Region " Methods "
        ''' <summary>
        ''' MemberwiseClone copies each property's value; all are value types or nullable value
        ''' types, so the copy shares no state with the original.
        ''' </summary>
        Public Function Clone() As WindowPanel
            Return CType(Me.MemberwiseClone(), WindowPanel)
        End Function
#End Region

    End Class

End Namespace
