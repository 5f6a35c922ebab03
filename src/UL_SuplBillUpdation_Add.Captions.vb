' Sets the text of the page's earnings, deductions and header caption controls in a single pass.
' ProcAsgnValToCaptn reads a menu identifier from the hidden query-string field. For each control
' it then calls FnAsgnCaptn with the given XML document, an English default text, a short key, and
' the text that objTdll.FNReadResource returns for that identifier joined to the same key, in the
' language held in strlang. HdnPageQryStrVal, objTdll and strlang must be set before this method
' runs, because every assignment reads them.
Imports System.Xml
Imports System.Web
Imports System.Web.UI

Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

#Region " Variable Declaration "
#End Region

    ''' <summary>
    ''' Each caption line has the same shape. The second argument to FnAsgnCaptn is the same short
    ''' key that follows the underscore in the resource name, and this holds for every line here.
    ''' When adding a caption, keep the two in step so that the XML lookup and the resource lookup
    ''' refer to the same field.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        ' Computed once and reused as the prefix of every resource key below, so the hidden field
        ' is parsed only one time per call.
        Dim strMenuId As String
        Try
            ' Takes the value at position 1 of the hidden field's contents. All the resource keys
            ' below depend on it, so a wrong value here affects every caption at once.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' The resource key is built by concatenation. For example, if strMenuId were "105",
            ' this line would read "105_TotEar" with section "CAPTION" in the current strlang. The
            ' resource read is an argument, so it runs before FnAsgnCaptn is entered.
            LTTCTotEar.Text = FnAsgnCaptn(xmlDoc, "Total Earnings", "TotEar", objTdll.FNReadResource(strMenuId & "_TotEar", strlang, "CAPTION"))
            LTTCBasic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Basic", objTdll.FNReadResource(strMenuId & "_Basic", strlang, "CAPTION"))
            LTTCSpPay.Text = FnAsgnCaptn(xmlDoc, "Special pay", "SpPay", objTdll.FNReadResource(strMenuId & "_SpPay", strlang, "CAPTION"))
            LTTCHRA.Text = FnAsgnCaptn(xmlDoc, "HRA", "HRA", objTdll.FNReadResource(strMenuId & "_HRA", strlang, "CAPTION"))
            LTTCDA.Text = FnAsgnCaptn(xmlDoc, "DA", "DA", objTdll.FNReadResource(strMenuId & "_DA", strlang, "CAPTION"))
            LTTCSplAllow.Text = FnAsgnCaptn(xmlDoc, "Special Allowance", "SplAllow", objTdll.FNReadResource(strMenuId & "_SplAllow", strlang, "CAPTION"))
            ' The four GL Head Other controls use the same key pattern with a trailing digit. The
            ' key and suffix pairs run from "GLother1" to "GLother4", and each matches the roman
            ' numeral in its default text.
            LTXTGLother1.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-I", "GLother1", objTdll.FNReadResource(strMenuId & "_GLother1", strlang, "CAPTION"))
            LTXTGLother2.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-II", "GLother2", objTdll.FNReadResource(strMenuId & "_GLother2", strlang, "CAPTION"))
            LTXTGLother3.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-III", "GLother3", objTdll.FNReadResource(strMenuId & "_GLother3", strlang, "CAPTION"))
            LTXTGLother4.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-IV", "GLother4", objTdll.FNReadResource(strMenuId & "_GLother4", strlang, "CAPTION"))
            LTTCProfTAX.Text = FnAsgnCaptn(xmlDoc, "Professional Tax", "ProfTAX", objTdll.FNReadResource(strMenuId & "_ProfTAX", strlang, "CAPTION"))

            ' Recovery and loan captions follow. "OtherRec" has no digit and is a separate key
            ' from "OtherRec2" through "OtherRec4", so each of the four reads its own resource
            ' entry.
            LTTCAdhocInt.Text = FnAsgnCaptn(xmlDoc, "Interim Adhoc", "AdhocInt", objTdll.FNReadResource(strMenuId & "_AdhocInt", strlang, "CAPTION"))
            LTTCNewsAllow.Text = FnAsgnCaptn(xmlDoc, "NewsPaper Allowance", "NewsAllow", objTdll.FNReadResource(strMenuId & "_NewsAllow", strlang, "CAPTION"))
            LTTCRHFL.Text = FnAsgnCaptn(xmlDoc, "RHFL Loan", "RHFL", objTdll.FNReadResource(strMenuId & "_RHFL", strlang, "CAPTION"))
            LTTCOtherRec2.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-II", "OtherRec2", objTdll.FNReadResource(strMenuId & "_OtherRec2", strlang, "CAPTION"))
            LTTCOtherRec3.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-III", "OtherRec3", objTdll.FNReadResource(strMenuId & "_OtherRec3", strlang, "CAPTION"))
            LTTCOtherRec4.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-IV", "OtherRec4", objTdll.FNReadResource(strMenuId & "_OtherRec4", strlang, "CAPTION"))
            LTTCOtherRec.Text = FnAsgnCaptn(xmlDoc, "Other Recovery", "OtherRec", objTdll.FNReadResource(strMenuId & "_OtherRec", strlang, "CAPTION"))
            LTTCHillAllow.Text = FnAsgnCaptn(xmlDoc, "Hill Allowance", "HillAllow", objTdll.FNReadResource(strMenuId & "_HillAllow", strlang, "CAPTION"))
            LTTCCompLoan.Text = FnAsgnCaptn(xmlDoc, "Computer Loan", "CompLoan", objTdll.FNReadResource(strMenuId & "_CompLoan", strlang, "CAPTION"))
            LTTCSSLInt2.Text = FnAsgnCaptn(xmlDoc, "SSL Interest-II", "SSLInt2", objTdll.FNReadResource(strMenuId & "_SSLInt2", strlang, "CAPTION"))
            LTTCSSLPrin2.Text = FnAsgnCaptn(xmlDoc, "SSL Principal-II", "SSLPrin2", objTdll.FNReadResource(strMenuId & "_SSLPrin2", strlang, "CAPTION"))

            ' The default texts in this group are written without spaces, for example "GradePay"
            ' and "QuartersDeduction". Only the keys matter for lookup, so the default text can
            ' differ in wording from the key, as in "HBA Accured" with key "HBAInt".
            LTTCGradPay.Text = FnAsgnCaptn(xmlDoc, "GradePay", "GradPay", objTdll.FNReadResource(strMenuId & "_GradPay", strlang, "CAPTION"))
            LTTCHBA4.Text = FnAsgnCaptn(xmlDoc, "HBA4", "HBA4", objTdll.FNReadResource(strMenuId & "_HBA4", strlang, "CAPTION"))
            LTTCHBAInt.Text = FnAsgnCaptn(xmlDoc, "HBA Accured", "HBAInt", objTdll.FNReadResource(strMenuId & "_HBAInt", strlang, "CAPTION"))
            LTTCVechAdv.Text = FnAsgnCaptn(xmlDoc, "ConveyanceAdvance", "VechAdv", objTdll.FNReadResource(strMenuId & "_VechAdv", strlang, "CAPTION"))
            LTTCScrInt.Text = FnAsgnCaptn(xmlDoc, "ConveyanceInterest", "ScrInt", objTdll.FNReadResource(strMenuId & "_ScrInt", strlang, "CAPTION"))
            LTTCQuarters.Text = FnAsgnCaptn(xmlDoc, "QuartersDeduction", "Quarters", objTdll.FNReadResource(strMenuId & "_Quarters", strlang, "CAPTION"))


            ' Deduction and fund captions. The key is case-sensitive as written in the string, for
            ' example "VolPF", "Pf" and "ProfTAX". The resource name is built from these exact
            ' strings.
            LTTCIncTax.Text = FnAsgnCaptn(xmlDoc, "Income Tax", "IncTax", objTdll.FNReadResource(strMenuId & "_IncTax", strlang, "CAPTION"))
            LTTCVolPF.Text = FnAsgnCaptn(xmlDoc, "Vol.Provident Fund", "VolPF", objTdll.FNReadResource(strMenuId & "_VolPF", strlang, "CAPTION"))
            LTTCSSLPrin.Text = FnAsgnCaptn(xmlDoc, "SSL.Principal", "SSLPrin", objTdll.FNReadResource(strMenuId & "_SSLPrin", strlang, "CAPTION"))
            LTTCSSLInt.Text = FnAsgnCaptn(xmlDoc, "SSL.Interest", "SSLInt", objTdll.FNReadResource(strMenuId & "_SSLInt", strlang, "CAPTION"))
            LTTCHBA1.Text = FnAsgnCaptn(xmlDoc, "HBA1", "HBA1", objTdll.FNReadResource(strMenuId & "_HBA1", strlang, "CAPTION"))
            LTTCHBA2.Text = FnAsgnCaptn(xmlDoc, "HBA2", "HBA2", objTdll.FNReadResource(strMenuId & "_HBA2", strlang, "CAPTION"))
            LTTCHBA3.Text = FnAsgnCaptn(xmlDoc, "HBA3", "HBA3", objTdll.FNReadResource(strMenuId & "_HBA3", strlang, "CAPTION"))
            LTTCNetPay.Text = FnAsgnCaptn(xmlDoc, "Net Pay", "NetPay", objTdll.FNReadResource(strMenuId & "_NetPay", strlang, "CAPTION"))
            LTTCFestAdv.Text = FnAsgnCaptn(xmlDoc, "Festival Advance", "FestAdv", objTdll.FNReadResource(strMenuId & "_FestAdv", strlang, "CAPTION"))
            LTTCLIC.Text = FnAsgnCaptn(xmlDoc, "L I C", "LIC", objTdll.FNReadResource(strMenuId & "_LIC", strlang, "CAPTION"))
            LTTCGrpIns.Text = FnAsgnCaptn(xmlDoc, "Group  Insurance", "GrpIns", objTdll.FNReadResource(strMenuId & "_GrpIns", strlang, "CAPTION"))
            LTTCRecDep.Text = FnAsgnCaptn(xmlDoc, "Recurring Deposit", "RecDep", objTdll.FNReadResource(strMenuId & "_RecDep", strlang, "CAPTION"))
            LTTCPf.Text = FnAsgnCaptn(xmlDoc, "Provident Fund", "Pf", objTdll.FNReadResource(strMenuId & "_Pf", strlang, "CAPTION"))
            LTTCCCA.Text = FnAsgnCaptn(xmlDoc, "CCA", "CCA", objTdll.FNReadResource(strMenuId & "_CCA", strlang, "CAPTION"))
            LTTCConveyAllow.Text = FnAsgnCaptn(xmlDoc, "Conveyance Allowance", "ConveyAllow", objTdll.FNReadResource(strMenuId & "_ConveyAllow", strlang, "CAPTION"))
            LTTCCashAllow.Text = FnAsgnCaptn(xmlDoc, "Cashier Allowance", "CashAllow", objTdll.FNReadResource(strMenuId & "_CashAllow", strlang, "CAPTION"))
            LTTCWashAllow.Text = FnAsgnCaptn(xmlDoc, "Washing Allowance", "WashAllow", objTdll.FNReadResource(strMenuId & "_WashAllow", strlang, "CAPTION"))
            LTTCDeputAllow.Text = FnAsgnCaptn(xmlDoc, "DeputationAllownace", "DeputAllow", objTdll.FNReadResource(strMenuId & "_DeputAllow", strlang, "CAPTION"))
            ' The Total Deductions caption closes the deductions group. Along with Total Earnings
            ' and Net Pay, its key follows the same menu-prefix rule as the individual heads.
            LTTCTotDedu.Text = FnAsgnCaptn(xmlDoc, "Total Deductions", "TotDedu", objTdll.FNReadResource(strMenuId & "_TotDedu", strlang, "CAPTION"))

            ' Header captions for the record identity fields and the two group titles. These use
            ' the same per-menu resource prefix, so a different menu identifier can give them
            ' different text.
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(strMenuId & "_BranchID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strMenuId & "_EmpNo", strlang, "CAPTION"))
            LTXTYear.Text = FnAsgnCaptn(xmlDoc, "Year", "Year", objTdll.FNReadResource(strMenuId & "_Year", strlang, "CAPTION"))
            LCBOMonth.Text = FnAsgnCaptn(xmlDoc, "Month", "Month", objTdll.FNReadResource(strMenuId & "_Month", strlang, "CAPTION"))
            LTXTDesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "Desig", objTdll.FNReadResource(strMenuId & "_Desig", strlang, "CAPTION"))
            LTXTGN_Earnings.Text = FnAsgnCaptn(xmlDoc, "Earnings", "Earnings", objTdll.FNReadResource(strMenuId & "_Earnings", strlang, "CAPTION"))
            LTXTGN_Deductions.Text = FnAsgnCaptn(xmlDoc, "Deductions", "Deductions", objTdll.FNReadResource(strMenuId & "_Deductions", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
