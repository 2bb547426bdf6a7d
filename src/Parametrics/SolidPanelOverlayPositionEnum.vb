Namespace Parametrics
''' <summary>
''' Bottom is 0, so an unassigned field always reads as Bottom.
''' </summary>
Public Enum SolidPanelOverlayPositionEnum
    Bottom = 0
    Top = 1
End Enum
End Namespace
