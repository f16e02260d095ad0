''' <summary>
''' Browser major versions, where the last value 11 stands for eleven and every later version.
''' </summary>
Friend Enum BrowserVersionEnum
    Seven = 7
    Eight = 8
    Nine = 9
    Ten = 10
    EqualOrGreaterThanEleven = 11
End Enum
