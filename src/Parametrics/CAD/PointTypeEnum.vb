Namespace Parametrics.CAD
Public Enum PointTypeEnum
    ''' <summary>
    ''' Members up to Type16 take implicit values 0 to 16 in declaration order, so each TypeN name
    ''' equals its value. For example, Type5 is 5 and Type16 is 16. Inserting or reordering a member
    ''' before Type21 shifts those values. Values 17 to 20 have no member.
    ''' </summary>
    Point = 0
    Translation
    PolarTranslation
    CombinationXofPoint1AndYofPoint2
    Midpoint
    Type5 '1 other polylines
    Intersection
    Type7 '4 other polylines
    Type8 '1 other polyline
    Type9 '3 other polylines
    Type10 'POLYLINE WITH HEIGHT OF 21.000000
    Type11 '-HEIGHT / 2
    PositiveTranslationHalf
    NegativeTranslationHalf
    Type14
    Type15
    Type16

    'THESE ARE SO AREAS CAN BE DEFINED ABOVE DOORS
    Type21 = 21
    Type22 = 22
    Type23 = 23
    Type61 = 61 'midpoint - for window
    Type62 = 62 'nearestpoint - for window
End Enum
End Namespace
