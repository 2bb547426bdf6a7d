' Lists the ways one line can relate to another: no relation, extending past either end, lying
' inside or outside, overlaying an endpoint, crossing, matching in either direction, or touching
' inside.
Namespace Drawing
    Public Enum LineRelationshipEnum
        None
        ExtendsStartPoint
        ExtendsEndPoint
        ExtendsStartPointNotParallel
        ExtendsEndPointNotParallel
        ExtendsFromInsideNotParallel
        Inside
        InsideFromStartPoint
        InsideFromEndPoint
        Outside
        OutsideFromStartPoint
        OutsideFromEndPoint
        OverlayStartPoint
        OverlayEndPoint
        Intersects
        Match
        MatchReversed
        StartPointHitsInside
        EndPointHitsInside
    End Enum
End Namespace
