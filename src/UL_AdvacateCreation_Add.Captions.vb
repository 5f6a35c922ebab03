Imports System.Web.UI
Imports System.Web
Imports System.Web.Script.Serialization
Imports DT = System.Data
Imports System.Web.Services
Imports WELNONOFRW.FRW

Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page


    ''2))''''''''Assign the Page caption and Labels
    'Page caption and Labels will be map with Xmlread
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        ' A failure in any lookup stops the assignments at that point. Labels set before it show
        ' the new text, and later ones keep their markup text.
        Try

            Dim FuncID As String
            ' FuncID prefixes every resource key below, so the same field gets separate captions
            ' per function. For FuncID "F01", the title key is "F01_PGCaption".
            FuncID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Each line passes the XML document, an English default, a short key, and the resource
            ' text for FuncID + "_" + that same key. The second argument and the resource suffix
            ' are kept identical on every line, so rename both together.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Advocate Account Creation", "PGCaption", objTdll.FNReadResource(FuncID + "_PGCaption", strlang, "CAPTION"))
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Advacate Name", "AgentName", objTdll.FNReadResource(FuncID + "_AgentName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(FuncID + "_BrID", strlang, "CAPTION"))
            LTXTAgentID.Text = FnAsgnCaptn(xmlDoc, "Advacate ID", "AgentID", objTdll.FNReadResource(FuncID + "_AgentID", strlang, "CAPTION"))
            LTTDJoinDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Agreement Date", "JoinDate", objTdll.FNReadResource(FuncID + "_JoinDate", strlang, "CAPTION"))
            LCBOAgentStatus.Text = FnAsgnCaptn(xmlDoc, "Valuer Status", "AgentStatus", objTdll.FNReadResource(FuncID + "_AgentStatus", strlang, "CAPTION"))
            LTXTTDSLimit.Text = FnAsgnCaptn(xmlDoc, "TDSLimit", "TDSLimit", objTdll.FNReadResource(FuncID + "_TDSLimit", strlang, "CAPTION"))
            LTXTTDSRate.Text = FnAsgnCaptn(xmlDoc, "TDSRate", "TDSRate", objTdll.FNReadResource(FuncID + "_TDSRate", strlang, "CAPTION"))
            LTTDExpiryDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Expiry Date", "ExpiryDate", objTdll.FNReadResource(FuncID + "_ExpiryDate", strlang, "CAPTION"))

            LCHKPrimary.Text = FnAsgnCaptn(xmlDoc, "Is Primary Branch", "Primary", objTdll.FNReadResource(FuncID + "_Primary", strlang, "CAPTION"))
            LTXTDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth/Date of InCorporation", "DOB", objTdll.FNReadResource(FuncID + "_DOB", strlang, "CAPTION"))
            LTXTPANNO.Text = FnAsgnCaptn(xmlDoc, "PAN Number", "PAN", objTdll.FNReadResource(FuncID + "_PAN", strlang, "CAPTION"))
            LTXTLimitBRID.Text = FnAsgnCaptn(xmlDoc, "Linked Branches", "LBRID", objTdll.FNReadResource(FuncID + "_LBRID", strlang, "CAPTION"))

            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(FuncID + "_Addr1", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(FuncID + "_Addr2", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(FuncID + "_Addr3", strlang, "CAPTION"))
            ' The default texts list fixed years, newest first, FY1 to FY3. Changing the period
            ' means editing all three defaults.
            LTXTFY1.Text = FnAsgnCaptn(xmlDoc, "2012-2013", "FY1", objTdll.FNReadResource(FuncID + "_FY1", strlang, "CAPTION"))
            LTXTFY2.Text = FnAsgnCaptn(xmlDoc, "2011-2012", "FY2", objTdll.FNReadResource(FuncID + "_FY2", strlang, "CAPTION"))
            LTXTFY3.Text = FnAsgnCaptn(xmlDoc, "2010-2011", "FY3", objTdll.FNReadResource(FuncID + "_FY3", strlang, "CAPTION"))
            LTXTFatherName.Text = FnAsgnCaptn(xmlDoc, "Father Name/Husband Name", "LFName", objTdll.FNReadResource(FuncID + "_LFName", strlang, "CAPTION"))
            LTXTCity.Text = FnAsgnCaptn(xmlDoc, "City", "City", objTdll.FNReadResource(FuncID + "_City", strlang, "CAPTION"))
            LTXTState.Text = FnAsgnCaptn(xmlDoc, "State", "State", objTdll.FNReadResource(FuncID + "_State", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(FuncID + "_Pincode", strlang, "CAPTION"))
            LTXTResidential.Text = FnAsgnCaptn(xmlDoc, "Residential Proof", "Residential", objTdll.FNReadResource(FuncID + "_Residential", strlang, "CAPTION"))
            LTXTMobile.Text = FnAsgnCaptn(xmlDoc, "Mobile No", "Mobile", objTdll.FNReadResource(FuncID + "_Mobile", strlang, "CAPTION"))
            LTXTFax.Text = FnAsgnCaptn(xmlDoc, "Fax No", "Fax", objTdll.FNReadResource(FuncID + "_Fax", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email", objTdll.FNReadResource(FuncID + "_Email", strlang, "CAPTION"))
            LTXTBank.Text = FnAsgnCaptn(xmlDoc, "Bank", "Bank", objTdll.FNReadResource(FuncID + "_Bank", strlang, "CAPTION"))
            LTXTBranch.Text = FnAsgnCaptn(xmlDoc, "Branch", "Branch", objTdll.FNReadResource(FuncID + "_Branch", strlang, "CAPTION"))
            LTXTAcctno.Text = FnAsgnCaptn(xmlDoc, "Account Number", "Account", objTdll.FNReadResource(FuncID + "_Account", strlang, "CAPTION"))
            LTXTProof.Text = FnAsgnCaptn(xmlDoc, "Residential Proof No", "ProofID", objTdll.FNReadResource(FuncID + "_ProofID", strlang, "CAPTION"))

        Catch
            ' Rethrows with the original stack, leaving the error to the caller.
            Throw
        End Try
    End Sub


End Class
