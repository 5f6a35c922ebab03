Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

#Region " Sub-Rotine for Generating Report "

    ''' <summary>
    ''' Opens the report in a new window from a startup script.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strStartupscript As String
            StrReportPath = StrReportPath.Replace("\", "\\")
            strStartupscript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strStartupscript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Assign values to the Captions by digging in to Database"

    ''' <summary>
    ''' Sets the text of every field label on the page, starting from the captions in xmlDoc.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String = Nothing
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Share Opening", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId & "_CHKForIDH", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(strMenuId & "_Image", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Busns. Operation", "OprID", objTdll.FNReadResource(strMenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Busns. Date", "BusnDt", objTdll.FNReadResource(strMenuId & "_BusnDt", strlang, "CAPTION"))
            LLBLShareAmount.Text = FnAsgnCaptn(xmlDoc, "ShareAmount", "ShareAmount", objTdll.FNReadResource(strMenuId & "_ShareAmount", strlang, "CAPTION"))
            LTXTCertNo.Text = FnAsgnCaptn(xmlDoc, "Certificate No.", "CertNo", objTdll.FNReadResource(strMenuId & "_CertNo", strlang, "CAPTION"))
            LTXTDistFrom.Text = FnAsgnCaptn(xmlDoc, "Distinct From", "DistFrom", objTdll.FNReadResource(strMenuId & "_DistFrom", strlang, "CAPTION"))
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "Distinct To", "DistTo", objTdll.FNReadResource(strMenuId & "_DistTo", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTTNNoOfShr.Text = FnAsgnCaptn(xmlDoc, "No. Of Shares", "NoOfShr", objTdll.FNReadResource(strMenuId & "_NoOfShr", strlang, "CAPTION"))
            LLBLShrAmt.Text = FnAsgnCaptn(xmlDoc, "Per Share Amount", "ShrAmt", objTdll.FNReadResource(strMenuId & "_ShrAmt", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transaction ID", "InsGrpID", objTdll.FNReadResource(strMenuId & "_InsGrpID", strlang, "CAPTION"))
            LTXTSusTxnId.Text = FnAsgnCaptn(xmlDoc, "ShareSuspenseTxnID", "ShrSusTxnID", objTdll.FNReadResource(strMenuId & "_ShrSusTxnID", strlang, "CAPTION"))
            LTXTSusTxnAmt.Text = FnAsgnCaptn(xmlDoc, "ShrSusTxnAmt", "SusTxnAmt", objTdll.FNReadResource(strMenuId & "_SusTxnAmt", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
