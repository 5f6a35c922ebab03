' Sets the text of the page title and each field label on this page class. ProcAsgnValToCaptn
' reads a menu identifier from the hidden query-string field. For each label, it then calls
' FnAsgnCaptn with the given XML document, an English default, a short key, and resource text that
' objTdll looks up for the language in strlang under "CAPTION". The method creates none of xmlDoc,
' objTdll, strlang or HdnPageQryStrVal, so all four must be ready before it runs.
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
        ' A failure on any line skips every later assignment, and labels set before it keep their
        ' new text.
        Try

            ' MenuId is whatever FnRetPageHdnVal returns for index 1 of the hidden field's value,
            ' so the captions change with the value that field carries.
            Dim MenuId As String
            ' MenuId prefixes every resource key below, so the same field gets separate captions
            ' per menu entry. For MenuId "F01", the title key is "F01_PGCaption".
            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Each line passes the XML document, an English default, a short key, and the resource
            ' text for MenuId + "_" + that same key. The second argument and the resource suffix
            ' are kept identical on every line, so rename both together.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Advocate Account Creation", "PGCaption", objTdll.FNReadResource(MenuId + "_PGCaption", strlang, "CAPTION"))
            ' The same call shape repeats down to the last label, so a new field needs one more
            ' line in this pattern and matching "CAPTION" resources per menu.
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Advacate Name", "AgentName", objTdll.FNReadResource(MenuId + "_AgentName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MenuId + "_BrID", strlang, "CAPTION"))
            LTXTAgentID.Text = FnAsgnCaptn(xmlDoc, "Advacate ID", "AgentID", objTdll.FNReadResource(MenuId + "_AgentID", strlang, "CAPTION"))
            LTTDJoinDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Agreement Date", "JoinDate", objTdll.FNReadResource(MenuId + "_JoinDate", strlang, "CAPTION"))
            LCBOAgentStatus.Text = FnAsgnCaptn(xmlDoc, "Valuer Status", "AgentStatus", objTdll.FNReadResource(MenuId + "_AgentStatus", strlang, "CAPTION"))
            ' For TDSLimit and TDSRate the English default is the key text itself, with no spaces.
            LTXTTDSLimit.Text = FnAsgnCaptn(xmlDoc, "TDSLimit", "TDSLimit", objTdll.FNReadResource(MenuId + "_TDSLimit", strlang, "CAPTION"))
            LTXTTDSRate.Text = FnAsgnCaptn(xmlDoc, "TDSRate", "TDSRate", objTdll.FNReadResource(MenuId + "_TDSRate", strlang, "CAPTION"))
            LTTDExpiryDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Expiry Date", "ExpiryDate", objTdll.FNReadResource(MenuId + "_ExpiryDate", strlang, "CAPTION"))

            ' A check box's Text gets its caption the same way as the text-box labels.
            LCHKPrimary.Text = FnAsgnCaptn(xmlDoc, "Is Primary Branch", "Primary", objTdll.FNReadResource(MenuId + "_Primary", strlang, "CAPTION"))
            LTXTDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth/Date of InCorporation", "DOB", objTdll.FNReadResource(MenuId + "_DOB", strlang, "CAPTION"))
            LTXTPANNO.Text = FnAsgnCaptn(xmlDoc, "PAN Number", "PAN", objTdll.FNReadResource(MenuId + "_PAN", strlang, "CAPTION"))
            ' The key here is "LBRID", not the control's name, so a resource search by control
            ' name will miss it.
            LTXTLimitBRID.Text = FnAsgnCaptn(xmlDoc, "Linked Branches", "LBRID", objTdll.FNReadResource(MenuId + "_LBRID", strlang, "CAPTION"))

            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(MenuId + "_Addr1", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(MenuId + "_Addr2", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(MenuId + "_Addr3", strlang, "CAPTION"))
            ' FY1 to FY3 take fixed year-range defaults, newest first. Their keys MenuId_FY1
            ' through MenuId_FY3 follow the same scheme as the other labels.
            LTXTFY1.Text = FnAsgnCaptn(xmlDoc, "2012-2013", "FY1", objTdll.FNReadResource(MenuId + "_FY1", strlang, "CAPTION"))
            LTXTFY2.Text = FnAsgnCaptn(xmlDoc, "2011-2012", "FY2", objTdll.FNReadResource(MenuId + "_FY2", strlang, "CAPTION"))
            LTXTFY3.Text = FnAsgnCaptn(xmlDoc, "2010-2011", "FY3", objTdll.FNReadResource(MenuId + "_FY3", strlang, "CAPTION"))
            ' The key carries an "L" prefix ("LFName") unlike its neighbours, and the resource
            ' suffix keeps that prefix.
            LTXTFatherName.Text = FnAsgnCaptn(xmlDoc, "Father Name/Husband Name", "LFName", objTdll.FNReadResource(MenuId + "_LFName", strlang, "CAPTION"))
            LTXTCity.Text = FnAsgnCaptn(xmlDoc, "City", "City", objTdll.FNReadResource(MenuId + "_City", strlang, "CAPTION"))
            LTXTState.Text = FnAsgnCaptn(xmlDoc, "State", "State", objTdll.FNReadResource(MenuId + "_State", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(MenuId + "_Pincode", strlang, "CAPTION"))
            LTXTResidential.Text = FnAsgnCaptn(xmlDoc, "Residential Proof", "Residential", objTdll.FNReadResource(MenuId + "_Residential", strlang, "CAPTION"))
            LTXTMobile.Text = FnAsgnCaptn(xmlDoc, "Mobile No", "Mobile", objTdll.FNReadResource(MenuId + "_Mobile", strlang, "CAPTION"))
            LTXTFax.Text = FnAsgnCaptn(xmlDoc, "Fax No", "Fax", objTdll.FNReadResource(MenuId + "_Fax", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email", objTdll.FNReadResource(MenuId + "_Email", strlang, "CAPTION"))
            LTXTBank.Text = FnAsgnCaptn(xmlDoc, "Bank", "Bank", objTdll.FNReadResource(MenuId + "_Bank", strlang, "CAPTION"))
            LTXTBranch.Text = FnAsgnCaptn(xmlDoc, "Branch", "Branch", objTdll.FNReadResource(MenuId + "_Branch", strlang, "CAPTION"))
            LTXTAcctno.Text = FnAsgnCaptn(xmlDoc, "Account Number", "Account", objTdll.FNReadResource(MenuId + "_Account", strlang, "CAPTION"))
            ' "ProofID" is separate from the "Residential" key, so the proof label and the proof
            ' number label are looked up independently.
            LTXTProof.Text = FnAsgnCaptn(xmlDoc, "Residential Proof No", "ProofID", objTdll.FNReadResource(MenuId + "_ProofID", strlang, "CAPTION"))

        Catch
            ' A bare Throw passes the same exception on with its original stack trace, so the
            ' caller sees where the lookup failed.
            Throw
        End Try
    End Sub


End Class
