Namespace CAD.RoomResolver.Model
    ''' <summary>
    ''' Enumerates the valid sides of a geometry reference
    ''' </summary>
    Public Enum ValidSidesEnum
        ''' <summary>
        ''' Internal is 0 and therefore the default value, not None.
        ''' </summary>
        [Internal]
        [External]
        Both
        None
    End Enum
End Namespace
