''' <summary>Position of each part in a page's HdnPageQryStrVal ("MID|SCR|MPT|ACR"), counted from 1 as FnRetPageHdnVal takes it.</summary>
Public Enum TTPgQryStrPos
    ModuleID = 1
    ScreenId = 2
    MenuPositon = 3
    AccessRight = 4
End Enum
