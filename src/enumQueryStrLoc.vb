''' <summary>Where a page finds its menu id, screen id, menu path and access rights (the task it may do)
''' in HdnPageQryStrVal ("MID|SCR|MPT|ACR", 1-based).</summary>
Public Enum enumQueryStrLoc
    MenuId = 1
    UiID = 2
    menupath = 3
    TaskName = 4
End Enum
