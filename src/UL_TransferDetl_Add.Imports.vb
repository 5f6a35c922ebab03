Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.HttpContext
Imports System.Xml.Serialization
Imports System.Web.HttpServerUtility
Imports System.Web.SessionState
Imports System.Web.HttpApplication
Imports System.Web.HttpApplicationState
Imports System.Web.HttpRequest
Imports Microsoft.VisualBasic

Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

End Class
