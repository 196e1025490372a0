''' <summary>
''' Lists five zoom choices, each pinned to an explicit integer from 0 to 4.
''' </summary>
Friend Enum ZoomMode
    ActualSize = 0
    FullPage = 1
    PageWidth = 2
    TwoPages = 3
    Custom = 4
End Enum
