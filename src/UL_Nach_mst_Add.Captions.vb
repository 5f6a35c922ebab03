' Sets the caption text of each label on the mandate entry page. Every label goes through the same
' call to FnAsgnCaptn, which receives the XML document, an English default caption, a short key,
' and the resource text that objTdll.FNReadResource returns for the key in the current language
' strlang. The labels can be filled in any order because none depends on another. Any exception
' goes back to the caller unchanged.
Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Assign Captions
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As Xml.XmlDocument)
        Try
            ' MenuId prefixes every resource key. For example, a menu id "X" gives keys such
            ' as "X_BrID" and "X_AcctID".
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each line keeps one rule: the second argument must equal the suffix of the resource
            ' key, here "PGCaption" and MenuId & "_PGCaption". A mismatch would pair the label
            ' with text for a different key.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "NACH MANDATE", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MenuId & "_BrID", strlang, "CAPTION"))
            LTXTNACAcct.Text = FnAsgnCaptn(xmlDoc, "Consumer Reference Number", "AcctID", objTdll.FNReadResource(MenuId & "_AcctID", strlang, "CAPTION"))
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Name of the Customer", "CusName", objTdll.FNReadResource(MenuId & "_CusName", strlang, "CAPTION"))
            LTXTMandate.Text = FnAsgnCaptn(xmlDoc, "Mandate Date", "Mandatedate", objTdll.FNReadResource(MenuId & "_Mandatedate", strlang, "CAPTION"))
            ' Label names do not match their captions. LTXTAddress1 shows the sponsor bank code
            ' ("Sponcode"), and LTXTAddress2 and LTXTAddress3 show the utility code and name, so
            ' look up labels by key rather than by control name.
            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Sponser Bank Code", "Sponcode", objTdll.FNReadResource(MenuId & "_Sponcode", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Utility Code", "Utilicode", objTdll.FNReadResource(MenuId & "_Utilicode", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Name of Utility/Biller/Bank/Company", "Nameofutility", objTdll.FNReadResource(MenuId & "_Nameofutility", strlang, "CAPTION"))
            LTXTAction.Text = FnAsgnCaptn(xmlDoc, "Action", "Action", objTdll.FNReadResource(MenuId & "_Action", strlang, "CAPTION"))
            LTXTActype.Text = FnAsgnCaptn(xmlDoc, "Ac Type", "Actype", objTdll.FNReadResource(MenuId & "_Actype", strlang, "CAPTION"))
            LTXTdebitamt.Text = FnAsgnCaptn(xmlDoc, "Minimum Debit Amt", "Debitamt", objTdll.FNReadResource(MenuId & "_Debitamt", strlang, "CAPTION"))
            LTXTMaxamt.Text = FnAsgnCaptn(xmlDoc, "Maximum amt", "Maxamt", objTdll.FNReadResource(MenuId & "_Maxamt", strlang, "CAPTION"))
            LTXTLegaacct.Text = FnAsgnCaptn(xmlDoc, "Legal Account Number", "Legalacct", objTdll.FNReadResource(MenuId & "_Legalacct", strlang, "CAPTION"))
            ' The key "Micr" also covers the IFSC caption on this label.
            LTXTIfsc.Text = FnAsgnCaptn(xmlDoc, "IFSC Code/Micr Code", "Micr", objTdll.FNReadResource(MenuId & "_Micr", strlang, "CAPTION"))
            LTXTBname.Text = FnAsgnCaptn(xmlDoc, "Name of the destination bank with branch", "Nbank", objTdll.FNReadResource(MenuId & "_Nbank", strlang, "CAPTION"))
            LTXTFre.Text = FnAsgnCaptn(xmlDoc, "Frequencey", "Frequency", objTdll.FNReadResource(MenuId & "_Frequency", strlang, "CAPTION"))
            LTXTStday.Text = FnAsgnCaptn(xmlDoc, "Start Date", "Stday", objTdll.FNReadResource(MenuId & "_Stday", strlang, "CAPTION"))
            LTXTEday.Text = FnAsgnCaptn(xmlDoc, "End Date", "Endday", objTdll.FNReadResource(MenuId & "_Endday", strlang, "CAPTION"))
            LTXTCustadd.Text = FnAsgnCaptn(xmlDoc, "Customer Additional Information", "Cusinfo", objTdll.FNReadResource(MenuId & "_Cusinfo", strlang, "CAPTION"))
            LTXTelephone.Text = FnAsgnCaptn(xmlDoc, "Telephone No", "Telephone", objTdll.FNReadResource(MenuId & "_Telephone", strlang, "CAPTION"))
            LTXTMobileno.Text = FnAsgnCaptn(xmlDoc, "Mobile Number", "Mobileno", objTdll.FNReadResource(MenuId & "_Mobileno", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Emailid", objTdll.FNReadResource(MenuId & "_Emailid", strlang, "CAPTION"))
            LTXTImage.Text = FnAsgnCaptn(xmlDoc, "Image Name", "Imagename", objTdll.FNReadResource(MenuId & "_Imagename", strlang, "CAPTION"))

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace. The labels
            ' set before the failure keep their new text.
            Throw
        End Try
    End Sub

End Class
