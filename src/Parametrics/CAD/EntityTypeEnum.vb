Namespace Parametrics.CAD
''' <summary>
''' Values are not contiguous (0, 1, 5, 8, 9, 10, 11, 12). Any number between them converts to an unnamed
''' value.
''' </summary>
Public Enum EntityTypeEnum
    Line = 0
    Arc = 1
    LWPolyline = 5
    RectArray = 8 'PARAMETRIC PROPERTY
    LineArray = 9 'PARAMETRIC PROPERTY
    Face3D = 10 'PARAMETRIC PROPERTY
    RectPattern1 = 11 'PARAMETRIC PROPERTY
    RectPattern2 = 12 'PARAMETRIC PROPERTY
End Enum
End Namespace
