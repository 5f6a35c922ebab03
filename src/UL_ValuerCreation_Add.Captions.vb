' Sets the caption text of every label on the valuer account creation page. A menu id read from
' the page's hidden query-string field prefixes a resource key for each label. Each label's text
' comes from FnAsgnCaptn, which gets four things: the caption XML document, a literal English
' caption, the label key, and the resource lookup for that key in the language held in strlang.
' The menu id has to be fetched before any lookup, because every resource key is built from it.
#Region " Imports "

Imports System.Xml
Imports System.Web.UI

Imports WELNONOFRW.FRW.TTDeveloper


#End Region

Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page


    
    ''' <summary>
    ''' The XML document is taken ByRef but only passed on; it is never reassigned here, so the
    ''' caller's reference stays as it was.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        
        Try

            Dim strMenuId As String
            ' The hidden field's value is passed with index 1. The result becomes the prefix of
            ' all thirty-one resource keys below.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Every line follows one pattern: the label key (the second string) is joined to the
            ' menu id with an underscore to form the resource key. For example, a menu id of M7
            ' gives M7_PGCaption here. When adding a label, keep both occurrences of the key
            ' identical.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Valuer Account Creation", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Valuer Name", "AgentName", objTdll.FNReadResource(strMenuId & "_AgentName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTAgentID.Text = FnAsgnCaptn(xmlDoc, "Valuer ID", "AgentID", objTdll.FNReadResource(strMenuId & "_AgentID", strlang, "CAPTION"))
            ' Date controls get their caption on the _TEXT label, and the key is JoinDate even
            ' though the literal reads Agreement Date.
            LTTDJoinDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Agreement Date", "JoinDate", objTdll.FNReadResource(strMenuId & "_JoinDate", strlang, "CAPTION"))
            LCBOAgentStatus.Text = FnAsgnCaptn(xmlDoc, "Valuer Status", "AgentStatus", objTdll.FNReadResource(strMenuId & "_AgentStatus", strlang, "CAPTION"))
            LTXTTDSLimit.Text = FnAsgnCaptn(xmlDoc, "TDSLimit", "TDSLimit", objTdll.FNReadResource(strMenuId & "_TDSLimit", strlang, "CAPTION"))
            LTXTTDSRate.Text = FnAsgnCaptn(xmlDoc, "TDSRate", "TDSRate", objTdll.FNReadResource(strMenuId & "_TDSRate", strlang, "CAPTION"))
            LTTDExpiryDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Expiry Date", "ExpiryDate", objTdll.FNReadResource(strMenuId & "_ExpiryDate", strlang, "CAPTION"))
            LCHKPrimary.Text = FnAsgnCaptn(xmlDoc, "Is Primary Branch", "Primary", objTdll.FNReadResource(strMenuId & "_Primary", strlang, "CAPTION"))
            LTXTDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth/Date of InCorporation", "DOB", objTdll.FNReadResource(strMenuId & "_DOB", strlang, "CAPTION"))
            LTXTPANNO.Text = FnAsgnCaptn(xmlDoc, "PAN Number", "PAN", objTdll.FNReadResource(strMenuId & "_PAN", strlang, "CAPTION"))
            ' The key LBRID matches neither the control name nor the literal, so search for LBRID
            ' when tracing this caption's resources.
            LTXTLimitBRID.Text = FnAsgnCaptn(xmlDoc, "Linked Branches", "LBRID", objTdll.FNReadResource(strMenuId & "_LBRID", strlang, "CAPTION"))
            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(strMenuId & "_Addr1", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(strMenuId & "_Addr2", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(strMenuId & "_Addr3", strlang, "CAPTION"))
            ' The three financial-year labels pass fixed year ranges as literal text. Their keys
            ' FY1 to FY3 do not change with the years shown.
            LTXTFY1.Text = FnAsgnCaptn(xmlDoc, "2012-2013", "FY1", objTdll.FNReadResource(strMenuId & "_FY1", strlang, "CAPTION"))
            LTXTFY2.Text = FnAsgnCaptn(xmlDoc, "2011-2012", "FY2", objTdll.FNReadResource(strMenuId & "_FY2", strlang, "CAPTION"))
            LTXTFY3.Text = FnAsgnCaptn(xmlDoc, "2010-2011", "FY3", objTdll.FNReadResource(strMenuId & "_FY3", strlang, "CAPTION"))
            LTXTFatherName.Text = FnAsgnCaptn(xmlDoc, "Father Name/Husband Name", "LFName", objTdll.FNReadResource(strMenuId & "_LFName", strlang, "CAPTION"))
            LTXTCity.Text = FnAsgnCaptn(xmlDoc, "City", "City", objTdll.FNReadResource(strMenuId & "_City", strlang, "CAPTION"))
            LTXTState.Text = FnAsgnCaptn(xmlDoc, "State", "State", objTdll.FNReadResource(strMenuId & "_State", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(strMenuId & "_Pincode", strlang, "CAPTION"))
            LTXTResidential.Text = FnAsgnCaptn(xmlDoc, "Residential Proof", "Residential", objTdll.FNReadResource(strMenuId & "_Residential", strlang, "CAPTION"))
            LTXTMobile.Text = FnAsgnCaptn(xmlDoc, "Mobile No", "Mobile", objTdll.FNReadResource(strMenuId & "_Mobile", strlang, "CAPTION"))
            LTXTFax.Text = FnAsgnCaptn(xmlDoc, "Fax No", "Fax", objTdll.FNReadResource(strMenuId & "_Fax", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email", objTdll.FNReadResource(strMenuId & "_Email", strlang, "CAPTION"))
            LTXTBank.Text = FnAsgnCaptn(xmlDoc, "Bank", "Bank", objTdll.FNReadResource(strMenuId & "_Bank", strlang, "CAPTION"))
            LTXTBranch.Text = FnAsgnCaptn(xmlDoc, "Branch", "Branch", objTdll.FNReadResource(strMenuId & "_Branch", strlang, "CAPTION"))
            LTXTAcctno.Text = FnAsgnCaptn(xmlDoc, "Account Number", "Account", objTdll.FNReadResource(strMenuId & "_Account", strlang, "CAPTION"))
            ' ProofID is separate from the Residential key used for the proof-type label above, so
            ' each label has its own resource entry.
            LTXTProof.Text = FnAsgnCaptn(xmlDoc, "Residential Proof No", "ProofID", objTdll.FNReadResource(strMenuId & "_ProofID", strlang, "CAPTION"))

        Catch ex As Exception
            ' A bare Throw re-raises the same exception with its original stack trace. A failure
            ' in any lookup reaches the caller and leaves every later label in this list
            ' unassigned.
            Throw
        End Try
    End Sub
    
End Class
