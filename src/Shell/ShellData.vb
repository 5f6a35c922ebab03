''' <summary>
''' The menu table as the menu, Get It and the navigation classes read it.
''' </summary>
Public NotInheritable Class ShellData

    ''' <summary>
    ''' The address of a screen row of MNU_MST as the pages expect it: Link?ACR=&amp;MID=&amp;SCR=&amp;MPT=.
    ''' </summary>
    Public Shared Function FnScreenUrl(ByVal DrMnu As DataRow) As String
        Return DrMnu("Link") & "?ACR=" & DrMnu("AccessRights") & "&MID=" & DrMnu("MId") & "&SCR=" & DrMnu("ScrId") & "&MPT=" & DrMnu("MenuPath")
    End Function

    ''' <summary>
    ''' The columns of MNU_MST the navigation reads, as strings (a null becomes "").
    ''' </summary>
    Public Const MenuColumns As String = "MId, IFNULL(ParentMId, '') AS ParentMId, IFNULL(ScrId, '') AS ScrId, " &
        "IFNULL(Caption, '') AS Caption, IFNULL(Link, '') AS Link, IFNULL(MnuType, '') AS MnuType, " &
        "IFNULL(MenuPath, '') AS MenuPath, IFNULL(AccessRights, '') AS AccessRights"

End Class
