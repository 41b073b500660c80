''' <summary>
''' The match model's enumerations. Enums is a module, so a file that imports FTLibrary names them
''' directly, for example InjuryStatus.No.
''' </summary>
Public Module Enums

    ''' <summary>
    ''' No is 0, Temporary 1, Permanent 2 and Retired 3, the values several reports test by number.
    ''' </summary>
    Public Enum InjuryStatus
        No
        Temporary
        Permanent
        Retired
    End Enum

    ''' <summary>
    ''' The kind of one timeline segment. Midfield and Attack segments are field time and the Bench
    ''' segments are bench time.
    ''' </summary>
    Public Enum PlayerTimelineType
        StartedOnBench
        StartedOnMidfield
        StartedOnAttack
        SubstitutedBackToBench
        SubstitutedBackToMidfield
        SubstitutedBackToAttack
        SentOffFromBench
        SentOffFromField
        InjuredFromBench
    End Enum

    Public Enum PlayerNameType
        In_Code_Name = 2
    End Enum

End Module
