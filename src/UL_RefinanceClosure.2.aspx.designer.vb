Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page

End Class
