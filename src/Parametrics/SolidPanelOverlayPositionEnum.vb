Namespace Parametrics
''' <summary>
''' Bottom is the only member and is 0, so an unassigned field always reads as Bottom.
''' </summary>
Public Enum SolidPanelOverlayPositionEnum
    Bottom = 0
End Enum
End Namespace
