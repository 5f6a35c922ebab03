Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

End Class
