''' <summary>
''' The address dialog the customer master, the directors, the master entry for investment and the employee
''' master open through showModalDialog: the address lines, city, state and PIN code of one address, from
''' and back to the caller's hidden field as data-set XML (client script of the page).
''' </summary>
Public Class UL_Address
    Inherits System.Web.UI.Page

    Protected WithEvents LTXTAddr1 As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAddr2 As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAddr3 As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTState As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPincode As System.Web.UI.WebControls.Label

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
            LTXTAddr1.Text = FnCaption(objTdll, "Addr1", "Address 1")
            LTXTAddr2.Text = FnCaption(objTdll, "Addr2", "Address 2")
            LTXTAddr3.Text = FnCaption(objTdll, "Addr3", "Address 3")
            LTXTCity.Text = FnCaption(objTdll, "City", "City")
            LTXTState.Text = FnCaption(objTdll, "State", "State")
            LTXTPincode.Text = FnCaption(objTdll, "Pincode", "PIN code")
            RegisterStartupScript("AddrLoad", "<script language='javascript'>FnAddrLoad();</script>")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, "", ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>The caption of the resource file (UL_Address_Field), else the default.</summary>
    Private Function FnCaption(ByVal objTdll As WELNONOFRW.FRW.TTDeveloper.StrManip, ByVal StrField As String, ByVal StrDefault As String) As String
        Dim StrText As String = objTdll.FNReadResource("UL_Address_" & StrField, CStr(Session("evBrDefLangId")), "CAPTION")
        If StrText = "" Then Return StrDefault
        Return StrText
    End Function

End Class
