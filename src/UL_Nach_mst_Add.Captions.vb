Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Assign Captions
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As Xml.XmlDocument)
        Try
            ' PageName prefixes every resource key. For example, a page name "X" gives keys such
            ' as "X_BrID" and "X_AcctID".
            Dim PageName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' In each call the second argument and the resource key suffix are the same token, so
            ' keep them matched when adding or renaming a caption. The resource is read before
            ' FnAsgnCaptn is called, on every call, whatever xmlDoc holds.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "NACH MANDATE", "PGCaption", objTdll.FNReadResource(PageName & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(PageName & "_BrID", strlang, "CAPTION"))
            LTXTNACAcct.Text = FnAsgnCaptn(xmlDoc, "Consumer Reference Number", "AcctID", objTdll.FNReadResource(PageName & "_AcctID", strlang, "CAPTION"))
            ' LTXTAgentName carries the customer name caption, so go by the token, not the label
            ' name.
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Name of the Customer", "CusName", objTdll.FNReadResource(PageName & "_CusName", strlang, "CAPTION"))
            LTXTMandate.Text = FnAsgnCaptn(xmlDoc, "Mandate Date", "Mandatedate", objTdll.FNReadResource(PageName & "_Mandatedate", strlang, "CAPTION"))
            ' LTXTAddress1 to LTXTAddress3 carry the sponsor bank code, utility code and utility
            ' name captions, not address lines.
            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Sponser Bank Code", "Sponcode", objTdll.FNReadResource(PageName & "_Sponcode", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Utility Code", "Utilicode", objTdll.FNReadResource(PageName & "_Utilicode", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Name of Utility/Biller/Bank/Company", "Nameofutility", objTdll.FNReadResource(PageName & "_Nameofutility", strlang, "CAPTION"))
            LTXTAction.Text = FnAsgnCaptn(xmlDoc, "Action", "Action", objTdll.FNReadResource(PageName & "_Action", strlang, "CAPTION"))
            LTXTActype.Text = FnAsgnCaptn(xmlDoc, "Ac Type", "Actype", objTdll.FNReadResource(PageName & "_Actype", strlang, "CAPTION"))
            LTXTdebitamt.Text = FnAsgnCaptn(xmlDoc, "Minimum Debit Amt", "Debitamt", objTdll.FNReadResource(PageName & "_Debitamt", strlang, "CAPTION"))
            LTXTMaxamt.Text = FnAsgnCaptn(xmlDoc, "Maximum amt", "Maxamt", objTdll.FNReadResource(PageName & "_Maxamt", strlang, "CAPTION"))
            LTXTLegaacct.Text = FnAsgnCaptn(xmlDoc, "Legal Account Number", "Legalacct", objTdll.FNReadResource(PageName & "_Legalacct", strlang, "CAPTION"))
            ' The single token "Micr" serves the combined IFSC/MICR caption.
            LTXTIfsc.Text = FnAsgnCaptn(xmlDoc, "IFSC Code/Micr Code", "Micr", objTdll.FNReadResource(PageName & "_Micr", strlang, "CAPTION"))
            LTXTBname.Text = FnAsgnCaptn(xmlDoc, "Name of the destination bank with branch", "Nbank", objTdll.FNReadResource(PageName & "_Nbank", strlang, "CAPTION"))
            ' The key suffix comes from the token "Frequency", not from the English text beside
            ' it.
            LTXTFre.Text = FnAsgnCaptn(xmlDoc, "Frequencey", "Frequency", objTdll.FNReadResource(PageName & "_Frequency", strlang, "CAPTION"))
            LTXTStday.Text = FnAsgnCaptn(xmlDoc, "Start Date", "Stday", objTdll.FNReadResource(PageName & "_Stday", strlang, "CAPTION"))
            LTXTEday.Text = FnAsgnCaptn(xmlDoc, "End Date", "Endday", objTdll.FNReadResource(PageName & "_Endday", strlang, "CAPTION"))
            LTXTCustadd.Text = FnAsgnCaptn(xmlDoc, "Customer Additional Information", "Cusinfo", objTdll.FNReadResource(PageName & "_Cusinfo", strlang, "CAPTION"))
            LTXTelephone.Text = FnAsgnCaptn(xmlDoc, "Telephone No", "Telephone", objTdll.FNReadResource(PageName & "_Telephone", strlang, "CAPTION"))
            LTXTMobileno.Text = FnAsgnCaptn(xmlDoc, "Mobile Number", "Mobileno", objTdll.FNReadResource(PageName & "_Mobileno", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Emailid", objTdll.FNReadResource(PageName & "_Emailid", strlang, "CAPTION"))
            LTXTImage.Text = FnAsgnCaptn(xmlDoc, "Image Name", "Imagename", objTdll.FNReadResource(PageName & "_Imagename", strlang, "CAPTION"))

        Catch
            ' Rethrows the same exception with its stack trace intact, so a failed resource read
            ' or caption lookup reaches the caller unchanged.
            Throw
        End Try
    End Sub

End Class
