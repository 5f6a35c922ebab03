Option Strict On
Option Explicit On


Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

End Class
