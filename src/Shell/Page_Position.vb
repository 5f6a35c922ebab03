''' <summary>Positions in a page's HdnPageQryStrVal ("MID|SCR|MPT|ACR"), as FnRetPageHdnVal counts them.</summary>
Public Enum Page_Position
    MODULE_ID = 1
    SCREEN_NAME = 2
    MPT_NAME = 3
    ACTION = 4
End Enum
