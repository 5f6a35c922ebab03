''' <summary>
''' Positions of the parts of a page's HdnPageQryStrVal ("MID|SCR|MPT|ACR"), as FnRetPageHdnVal counts them.
''' </summary>
Public Enum BaseTaskInfoOrder
    TaskModuleCode = 1
    TaskScreenCode = 2
    TaskPath = 3
    TaskAction = 4
End Enum
