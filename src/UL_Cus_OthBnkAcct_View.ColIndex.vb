Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

    ''' <summary>Positions of the key fields in the CALLED key list (page, "E", toolbar action, branch, customer).</summary>
    Private Enum ColIndex
        BrId = 3
        CusId = 4
    End Enum

End Class
