#Region "Imports"
Imports System
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HTMLControls
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports System.Web.Security
Imports TTConstants
Imports TTDBCommon
Imports TTDropDownList
Imports TTExceptionHandler       '' Reference the Exception Handling assembly 
Imports TTWebDropDownList.TTWebDropDownList
Imports TTWebserverControl.TTWebserverControl
Imports TTWebserverControl.TTDateBox
Imports System.Web.HttpServerUtility
Imports System.Web.HttpException
Imports System.Web.HttpApplication
Imports System.Web.ConfigurationSettings
Imports System.Web.HttpContext
Imports System.Web.Mail
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports AppBlocks
Imports TTWebServerControl.TTWebServerControl
Imports System.Runtime.CompilerServices
Imports System.Web.Services.WebMethodAttribute
Imports System.Web.ScriptServices
Imports System.Web.Script.Services.ScriptService
Imports System.Web.Services.WebService

Imports TTComboWithText


#End Region

Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "
    'Definitions for the DropDowns from Designer to be used from Code here


#End Region

End Class
