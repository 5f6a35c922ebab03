' Sets the visible text of the bill updation page's captions, one control at a time. Each control
' receives the result of FnAsgnCaptn, which is passed the caller's XmlDocument, a default English
' text, a short key and a localized resource string. That resource string is read through
' objTdll.FNReadResource, keyed by the page's menu id plus a suffix and looked up in the language
' held in strlang. The menu id is derived once per call from the hidden field HdnPageQryStrVal, so
' that field and the objTdll and strlang members must be set before this method runs.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDateWeb
Imports TTtext
Imports TTDataAccess
Imports System.Xml

Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Receives the XmlDocument ByRef but never reassigns it, so the caller's variable is left
    ''' pointing at the same document. Every caption the page shows for pay heads, header fields and
    ''' section titles is written here, so a new caption control needs its own assignment added to
    ''' this sequence.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)

        ' The handler only rethrows, using Throw without an argument so the original stack trace
        ' is kept. If one resource read or caption lookup fails, the captions already assigned
        ' keep their new text, and every control after the failure keeps whatever text it had
        ' before.
        Try

            ' Position 1 of the hidden field's value supplies the menu id that prefixes every
            ' resource key below. For example, a menu id of X makes the first lookup read the key
            ' X_PGCaption and the Basic lookup read X_Basic. A different menu id therefore selects
            ' a whole different set of resource captions.
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' In each call, the third argument is the same text as the suffix appended to
            ' strMenuId for the resource read. When adding or renaming a caption, keep the two
            ' identical, because every caption in this method follows that pairing.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Bill Updation", "PGCaption", _
                objTdll.FNReadResource(strMenuId & "_PGCaption", _
                strlang, "CAPTION"))
            ' The pay-head captions start here. Each assignment uses only the shared inputs and
            ' writes only its own control, so no call depends on the one before it. The order
            ' matters only for where an exception stops the sequence.
            LTTCTotEar.Text = FnAsgnCaptn(xmlDoc, "Total Earnings", "TotEar", _
                objTdll.FNReadResource(strMenuId & "_TotEar", _
                strlang, "CAPTION"))
            LTTCBasic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Basic", _
                objTdll.FNReadResource(strMenuId & "_Basic", _
                strlang, "CAPTION"))
            LTTCSpPay.Text = FnAsgnCaptn(xmlDoc, "Special pay", "SpPay", _
                objTdll.FNReadResource(strMenuId & "_SpPay", _
                strlang, "CAPTION"))
            LTTCHRA.Text = FnAsgnCaptn(xmlDoc, "HRA", "HRA", _
                objTdll.FNReadResource(strMenuId & "_HRA", _
                strlang, "CAPTION"))
            LTTCDA.Text = FnAsgnCaptn(xmlDoc, "DA", "DA", _
                objTdll.FNReadResource(strMenuId & "_DA", _
                strlang, "CAPTION"))
            LTTCSplAllow.Text = FnAsgnCaptn(xmlDoc, "Special Allowance", "SplAllow", _
                objTdll.FNReadResource(strMenuId & "_SplAllow", _
                strlang, "CAPTION"))
            ' These four use the LTXT control prefix instead of LTTC. They follow the same suffix
            ' and key pairing as the rest.
            LTXTGLother1.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-I", "GLother1", _
                objTdll.FNReadResource(strMenuId & "_GLother1", _
                strlang, "CAPTION"))
            LTXTGLother2.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-II", "GLother2", _
                objTdll.FNReadResource(strMenuId & "_GLother2", _
                strlang, "CAPTION"))
            LTXTGLother3.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-III", "GLother3", _
                objTdll.FNReadResource(strMenuId & "_GLother3", _
                strlang, "CAPTION"))
            LTXTGLother4.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-IV", "GLother4", _
                objTdll.FNReadResource(strMenuId & "_GLother4", _
                strlang, "CAPTION"))
            LTTCProfTAX.Text = FnAsgnCaptn(xmlDoc, "Professional Tax", "ProfTAX", _
                objTdll.FNReadResource(strMenuId & "_ProfTAX", _
                strlang, "CAPTION"))
            LTTCAdhocInt.Text = FnAsgnCaptn(xmlDoc, "Interim Adhoc", "AdhocInt", _
                objTdll.FNReadResource(strMenuId & "_AdhocInt", _
                strlang, "CAPTION"))
            LTTCNewsAllow.Text = FnAsgnCaptn(xmlDoc, "NewsPaper Allowance", "NewsAllow", _
                objTdll.FNReadResource(strMenuId & "_NewsAllow", _
                strlang, "CAPTION"))
            LTTCRHFL.Text = FnAsgnCaptn(xmlDoc, "RHFL Loan", "RHFL", _
                objTdll.FNReadResource(strMenuId & "_RHFL", _
                strlang, "CAPTION"))
            ' The numbered recoveries are assigned before the unnumbered Other Recovery. Since the
            ' calls are independent, this order has no effect on the text each control ends up
            ' with.
            LTTCOtherRec2.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-II", "OtherRec2", _
                objTdll.FNReadResource(strMenuId & "_OtherRec2", _
                strlang, "CAPTION"))
            LTTCOtherRec3.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-III", "OtherRec3", _
                objTdll.FNReadResource(strMenuId & "_OtherRec3", _
                strlang, "CAPTION"))
            LTTCOtherRec4.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-IV", "OtherRec4", _
                objTdll.FNReadResource(strMenuId & "_OtherRec4", _
                strlang, "CAPTION"))
            LTTCOtherRec.Text = FnAsgnCaptn(xmlDoc, "Other Recovery", "OtherRec", _
                objTdll.FNReadResource(strMenuId & "_OtherRec", _
                strlang, "CAPTION"))
            LTTCHillAllow.Text = FnAsgnCaptn(xmlDoc, "Hill Allowance", "HillAllow", _
                objTdll.FNReadResource(strMenuId & "_HillAllow", _
                strlang, "CAPTION"))
            LTTCCompLoan.Text = FnAsgnCaptn(xmlDoc, "Computer Loan", "CompLoan", _
                objTdll.FNReadResource(strMenuId & "_CompLoan", _
                strlang, "CAPTION"))
            LTTCSSLInt2.Text = FnAsgnCaptn(xmlDoc, "SSL Interest-II", "SSLInt2", _
                objTdll.FNReadResource(strMenuId & "_SSLInt2", _
                strlang, "CAPTION"))
            LTTCSSLPrin2.Text = FnAsgnCaptn(xmlDoc, "SSL Principal-II", "SSLPrin2", _
                objTdll.FNReadResource(strMenuId & "_SSLPrin2", _
                strlang, "CAPTION"))
            LTTCGradPay.Text = FnAsgnCaptn(xmlDoc, "GradePay", "GradPay", _
                objTdll.FNReadResource(strMenuId & "_GradPay", _
                strlang, "CAPTION"))
            ' HBA4 is set here, apart from HBA1 to HBA3 further down. Each of the four uses its
            ' own key and suffix, so they do not share a caption.
            LTTCHBA4.Text = FnAsgnCaptn(xmlDoc, "HBA4", "HBA4", _
                objTdll.FNReadResource(strMenuId & "_HBA4", _
                strlang, "CAPTION"))
            ' The default text and the key do not need matching wording: only the key and the
            ' resource suffix are paired. Here HBA Accured is read with HBAInt, and the same holds
            ' for the conveyance captions that follow under VechAdv and ScrInt.
            LTTCHBAInt.Text = FnAsgnCaptn(xmlDoc, "HBA Accured", "HBAInt", _
                objTdll.FNReadResource(strMenuId & "_HBAInt", _
                strlang, "CAPTION"))
            LTTCVechAdv.Text = FnAsgnCaptn(xmlDoc, "ConveyanceAdvance", "VechAdv", _
                objTdll.FNReadResource(strMenuId & "_VechAdv", _
                strlang, "CAPTION"))
            LTTCScrInt.Text = FnAsgnCaptn(xmlDoc, "ConveyanceInterest", "ScrInt", _
                objTdll.FNReadResource(strMenuId & "_ScrInt", _
                strlang, "CAPTION"))
            LTTCQuarters.Text = FnAsgnCaptn(xmlDoc, "QuartersDeduction", "Quarters", _
                objTdll.FNReadResource(strMenuId & "_Quarters", _
                strlang, "CAPTION"))
            LTTCIncTax.Text = FnAsgnCaptn(xmlDoc, "Income Tax", "IncTax", _
                objTdll.FNReadResource(strMenuId & "_IncTax", _
                strlang, "CAPTION"))
            LTTCVolPF.Text = FnAsgnCaptn(xmlDoc, "Vol.Provident Fund", "VolPF", _
                objTdll.FNReadResource(strMenuId & "_VolPF", _
                strlang, "CAPTION"))
            LTTCSSLPrin.Text = FnAsgnCaptn(xmlDoc, "SSL.Principal", "SSLPrin", _
                objTdll.FNReadResource(strMenuId & "_SSLPrin", _
                strlang, "CAPTION"))
            LTTCSSLInt.Text = FnAsgnCaptn(xmlDoc, "SSL.Interest", "SSLInt", _
                objTdll.FNReadResource(strMenuId & "_SSLInt", _
                strlang, "CAPTION"))
            LTTCHBA1.Text = FnAsgnCaptn(xmlDoc, "HBA1", "HBA1", _
                objTdll.FNReadResource(strMenuId & "_HBA1", _
                strlang, "CAPTION"))
            LTTCHBA2.Text = FnAsgnCaptn(xmlDoc, "HBA2", "HBA2", _
                objTdll.FNReadResource(strMenuId & "_HBA2", _
                strlang, "CAPTION"))
            LTTCHBA3.Text = FnAsgnCaptn(xmlDoc, "HBA3", "HBA3", _
                objTdll.FNReadResource(strMenuId & "_HBA3", _
                strlang, "CAPTION"))
            ' Net Pay and the two totals at 27 and 165 are captions only. Nothing in this method
            ' computes or reads the amounts they label.
            LTTCNetPay.Text = FnAsgnCaptn(xmlDoc, "Net Pay", "NetPay", _
                objTdll.FNReadResource(strMenuId & "_NetPay", _
                strlang, "CAPTION"))
            LTTCFestAdv.Text = FnAsgnCaptn(xmlDoc, "Festival Advance", "FestAdv", _
                objTdll.FNReadResource(strMenuId & "_FestAdv", _
                strlang, "CAPTION"))
            LTTCLIC.Text = FnAsgnCaptn(xmlDoc, "L I C", "LIC", _
                objTdll.FNReadResource(strMenuId & "_LIC", _
                strlang, "CAPTION"))
            ' The default text contains two spaces between its words, while the key GrpIns and the
            ' resource suffix stay paired as usual.
            LTTCGrpIns.Text = FnAsgnCaptn(xmlDoc, "Group  Insurance", "GrpIns", _
                objTdll.FNReadResource(strMenuId & "_GrpIns", _
                strlang, "CAPTION"))
            LTTCRecDep.Text = FnAsgnCaptn(xmlDoc, "Recurring Deposit", "RecDep", _
                objTdll.FNReadResource(strMenuId & "_RecDep", _
                strlang, "CAPTION"))
            LTTCPf.Text = FnAsgnCaptn(xmlDoc, "Provident Fund", "Pf", _
                objTdll.FNReadResource(strMenuId & "_Pf", _
                strlang, "CAPTION"))
            LTTCCCA.Text = FnAsgnCaptn(xmlDoc, "CCA", "CCA", _
                objTdll.FNReadResource(strMenuId & "_CCA", _
                strlang, "CAPTION"))
            LTTCConveyAllow.Text = FnAsgnCaptn(xmlDoc, "Conveyance Allowance", "ConveyAllow", _
                objTdll.FNReadResource(strMenuId & "_ConveyAllow", _
                strlang, "CAPTION"))
            LTTCCashAllow.Text = FnAsgnCaptn(xmlDoc, "Cashier Allowance", "CashAllow", _
                objTdll.FNReadResource(strMenuId & "_CashAllow", _
                strlang, "CAPTION"))
            LTTCWashAllow.Text = FnAsgnCaptn(xmlDoc, "Washing Allowance", "WashAllow", _
                objTdll.FNReadResource(strMenuId & "_WashAllow", _
                strlang, "CAPTION"))
            LTTCDeputAllow.Text = FnAsgnCaptn(xmlDoc, "DeputationAllownace", "DeputAllow", _
                objTdll.FNReadResource(strMenuId & "_DeputAllow", _
                strlang, "CAPTION"))
            LTTCTotDedu.Text = FnAsgnCaptn(xmlDoc, "Total Deductions", "TotDedu", _
                objTdll.FNReadResource(strMenuId & "_TotDedu", _
                strlang, "CAPTION"))
            ' From here the captions label the record's header fields: branch, employee, year,
            ' month and designation. They follow the same lookup pattern as the pay heads above.
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", _
                objTdll.FNReadResource(strMenuId & "_BranchID", _
                strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", _
                objTdll.FNReadResource(strMenuId & "_EmpNo", _
                strlang, "CAPTION"))
            LTXTYear.Text = FnAsgnCaptn(xmlDoc, "Year", "Year", _
                objTdll.FNReadResource(strMenuId & "_Year", _
                strlang, "CAPTION"))
            ' The month caption goes to a control with the LCBO prefix rather than LTXT or LTTC.
            ' Only its Text property is set, the same as for every other control here.
            LCBOMonth.Text = FnAsgnCaptn(xmlDoc, "Month", "Month", _
                objTdll.FNReadResource(strMenuId & "_Month", _
                strlang, "CAPTION"))
            LTXTDesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "Desig", _
                objTdll.FNReadResource(strMenuId & "_Desig", _
                strlang, "CAPTION"))
            ' The last two assignments set the section headings for the earnings and deductions
            ' groups. They use the plain keys Earnings and Deductions, with matching resource
            ' suffixes.
            LTXTGN_Earnings.Text = FnAsgnCaptn(xmlDoc, "Earnings", "Earnings", _
                objTdll.FNReadResource(strMenuId & "_Earnings", _
                strlang, "CAPTION"))
            LTXTGN_Deductions.Text = FnAsgnCaptn(xmlDoc, "Deductions", "Deductions", _
                objTdll.FNReadResource(strMenuId & "_Deductions", _
                strlang, "CAPTION"))

        Catch ex As Exception
            ' Rethrowing lets the caller see the original exception type and message. Nothing on
            ' the page is rolled back, so any captions set before the failure stay changed.
            Throw
        End Try

    End Sub

End Class
