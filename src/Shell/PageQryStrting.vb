''' <summary>Positions in a page's HdnPageQryStrVal ("MID|SCR|MPT|ACR"), as FnRetPageHdnVal counts them.</summary>
Public Enum PageQryStrting
    ScreenID = 1
    ScreenName = 2
End Enum
