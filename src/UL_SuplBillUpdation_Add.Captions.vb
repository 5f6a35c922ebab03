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
    ''' Fills every earnings, deductions and employee-detail caption from the XML document and the
    ''' language resources. The assignments do not depend on one another, so their order only
    ''' decides which labels are already set if one lookup throws. This method never reassigns
    ''' xmlDoc itself.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strCntCode As String
        Try
            ' The country code is read once, from whatever the hidden field holds when this runs,
            ' and every resource key below is prefixed with it. If the field carries "C1", the
            ' first lookup asks for "C1_TotEar". Changing the hidden field's layout, or the
            ' position passed here, changes every caption on the page.
            strCntCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each call pairs an English default text with a short key, and the resource key is
            ' the country code, an underscore and that same short key. When adding a label, keep
            ' the third argument and the key suffix identical, as every line here does.
            LTTCTotEar.Text = FnAsgnCaptn(xmlDoc, "Total Earnings", "TotEar", objTdll.FNReadResource(strCntCode & "_TotEar", strlang, "CAPTION"))
            LTTCBasic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Basic", objTdll.FNReadResource(strCntCode & "_Basic", strlang, "CAPTION"))
            LTTCSpPay.Text = FnAsgnCaptn(xmlDoc, "Special pay", "SpPay", objTdll.FNReadResource(strCntCode & "_SpPay", strlang, "CAPTION"))
            LTTCHRA.Text = FnAsgnCaptn(xmlDoc, "HRA", "HRA", objTdll.FNReadResource(strCntCode & "_HRA", strlang, "CAPTION"))
            LTTCDA.Text = FnAsgnCaptn(xmlDoc, "DA", "DA", objTdll.FNReadResource(strCntCode & "_DA", strlang, "CAPTION"))
            LTTCSplAllow.Text = FnAsgnCaptn(xmlDoc, "Special Allowance", "SplAllow", objTdll.FNReadResource(strCntCode & "_SplAllow", strlang, "CAPTION"))
            ' Each of the four GL head labels gets its own numbered key, from GLother1 to
            ' GLother4. A fifth label would need a new key of the same form in the resources.
            LTXTGLother1.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-I", "GLother1", objTdll.FNReadResource(strCntCode & "_GLother1", strlang, "CAPTION"))
            LTXTGLother2.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-II", "GLother2", objTdll.FNReadResource(strCntCode & "_GLother2", strlang, "CAPTION"))
            LTXTGLother3.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-III", "GLother3", objTdll.FNReadResource(strCntCode & "_GLother3", strlang, "CAPTION"))
            LTXTGLother4.Text = FnAsgnCaptn(xmlDoc, "GL Head Other-IV", "GLother4", objTdll.FNReadResource(strCntCode & "_GLother4", strlang, "CAPTION"))
            LTTCProfTAX.Text = FnAsgnCaptn(xmlDoc, "Professional Tax", "ProfTAX", objTdll.FNReadResource(strCntCode & "_ProfTAX", strlang, "CAPTION"))

            LTTCAdhocInt.Text = FnAsgnCaptn(xmlDoc, "Interim Adhoc", "AdhocInt", objTdll.FNReadResource(strCntCode & "_AdhocInt", strlang, "CAPTION"))
            LTTCNewsAllow.Text = FnAsgnCaptn(xmlDoc, "NewsPaper Allowance", "NewsAllow", objTdll.FNReadResource(strCntCode & "_NewsAllow", strlang, "CAPTION"))
            LTTCRHFL.Text = FnAsgnCaptn(xmlDoc, "RHFL Loan", "RHFL", objTdll.FNReadResource(strCntCode & "_RHFL", strlang, "CAPTION"))
            ' The numbered recovery keys run from OtherRec2 to OtherRec4. The first recovery label
            ' uses the plain OtherRec key set on the next lines.
            LTTCOtherRec2.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-II", "OtherRec2", objTdll.FNReadResource(strCntCode & "_OtherRec2", strlang, "CAPTION"))
            LTTCOtherRec3.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-III", "OtherRec3", objTdll.FNReadResource(strCntCode & "_OtherRec3", strlang, "CAPTION"))
            LTTCOtherRec4.Text = FnAsgnCaptn(xmlDoc, "Other Recovery-IV", "OtherRec4", objTdll.FNReadResource(strCntCode & "_OtherRec4", strlang, "CAPTION"))
            LTTCOtherRec.Text = FnAsgnCaptn(xmlDoc, "Other Recovery", "OtherRec", objTdll.FNReadResource(strCntCode & "_OtherRec", strlang, "CAPTION"))
            LTTCHillAllow.Text = FnAsgnCaptn(xmlDoc, "Hill Allowance", "HillAllow", objTdll.FNReadResource(strCntCode & "_HillAllow", strlang, "CAPTION"))
            LTTCCompLoan.Text = FnAsgnCaptn(xmlDoc, "Computer Loan", "CompLoan", objTdll.FNReadResource(strCntCode & "_CompLoan", strlang, "CAPTION"))
            ' The second SSL pair has its own keys, SSLInt2 and SSLPrin2, separate from SSLPrin
            ' and SSLInt further down.
            LTTCSSLInt2.Text = FnAsgnCaptn(xmlDoc, "SSL Interest-II", "SSLInt2", objTdll.FNReadResource(strCntCode & "_SSLInt2", strlang, "CAPTION"))
            LTTCSSLPrin2.Text = FnAsgnCaptn(xmlDoc, "SSL Principal-II", "SSLPrin2", objTdll.FNReadResource(strCntCode & "_SSLPrin2", strlang, "CAPTION"))

            LTTCGradPay.Text = FnAsgnCaptn(xmlDoc, "GradePay", "GradPay", objTdll.FNReadResource(strCntCode & "_GradPay", strlang, "CAPTION"))
            LTTCHBA4.Text = FnAsgnCaptn(xmlDoc, "HBA4", "HBA4", objTdll.FNReadResource(strCntCode & "_HBA4", strlang, "CAPTION"))
            LTTCHBAInt.Text = FnAsgnCaptn(xmlDoc, "HBA Accured", "HBAInt", objTdll.FNReadResource(strCntCode & "_HBAInt", strlang, "CAPTION"))
            LTTCVechAdv.Text = FnAsgnCaptn(xmlDoc, "ConveyanceAdvance", "VechAdv", objTdll.FNReadResource(strCntCode & "_VechAdv", strlang, "CAPTION"))
            LTTCScrInt.Text = FnAsgnCaptn(xmlDoc, "ConveyanceInterest", "ScrInt", objTdll.FNReadResource(strCntCode & "_ScrInt", strlang, "CAPTION"))
            LTTCQuarters.Text = FnAsgnCaptn(xmlDoc, "QuartersDeduction", "Quarters", objTdll.FNReadResource(strCntCode & "_Quarters", strlang, "CAPTION"))


            LTTCIncTax.Text = FnAsgnCaptn(xmlDoc, "Income Tax", "IncTax", objTdll.FNReadResource(strCntCode & "_IncTax", strlang, "CAPTION"))
            LTTCVolPF.Text = FnAsgnCaptn(xmlDoc, "Vol.Provident Fund", "VolPF", objTdll.FNReadResource(strCntCode & "_VolPF", strlang, "CAPTION"))
            LTTCSSLPrin.Text = FnAsgnCaptn(xmlDoc, "SSL.Principal", "SSLPrin", objTdll.FNReadResource(strCntCode & "_SSLPrin", strlang, "CAPTION"))
            LTTCSSLInt.Text = FnAsgnCaptn(xmlDoc, "SSL.Interest", "SSLInt", objTdll.FNReadResource(strCntCode & "_SSLInt", strlang, "CAPTION"))
            LTTCHBA1.Text = FnAsgnCaptn(xmlDoc, "HBA1", "HBA1", objTdll.FNReadResource(strCntCode & "_HBA1", strlang, "CAPTION"))
            LTTCHBA2.Text = FnAsgnCaptn(xmlDoc, "HBA2", "HBA2", objTdll.FNReadResource(strCntCode & "_HBA2", strlang, "CAPTION"))
            LTTCHBA3.Text = FnAsgnCaptn(xmlDoc, "HBA3", "HBA3", objTdll.FNReadResource(strCntCode & "_HBA3", strlang, "CAPTION"))
            LTTCNetPay.Text = FnAsgnCaptn(xmlDoc, "Net Pay", "NetPay", objTdll.FNReadResource(strCntCode & "_NetPay", strlang, "CAPTION"))
            LTTCFestAdv.Text = FnAsgnCaptn(xmlDoc, "Festival Advance", "FestAdv", objTdll.FNReadResource(strCntCode & "_FestAdv", strlang, "CAPTION"))
            LTTCLIC.Text = FnAsgnCaptn(xmlDoc, "L I C", "LIC", objTdll.FNReadResource(strCntCode & "_LIC", strlang, "CAPTION"))
            LTTCGrpIns.Text = FnAsgnCaptn(xmlDoc, "Group  Insurance", "GrpIns", objTdll.FNReadResource(strCntCode & "_GrpIns", strlang, "CAPTION"))
            LTTCRecDep.Text = FnAsgnCaptn(xmlDoc, "Recurring Deposit", "RecDep", objTdll.FNReadResource(strCntCode & "_RecDep", strlang, "CAPTION"))
            LTTCPf.Text = FnAsgnCaptn(xmlDoc, "Provident Fund", "Pf", objTdll.FNReadResource(strCntCode & "_Pf", strlang, "CAPTION"))
            LTTCCCA.Text = FnAsgnCaptn(xmlDoc, "CCA", "CCA", objTdll.FNReadResource(strCntCode & "_CCA", strlang, "CAPTION"))
            LTTCConveyAllow.Text = FnAsgnCaptn(xmlDoc, "Conveyance Allowance", "ConveyAllow", objTdll.FNReadResource(strCntCode & "_ConveyAllow", strlang, "CAPTION"))
            LTTCCashAllow.Text = FnAsgnCaptn(xmlDoc, "Cashier Allowance", "CashAllow", objTdll.FNReadResource(strCntCode & "_CashAllow", strlang, "CAPTION"))
            LTTCWashAllow.Text = FnAsgnCaptn(xmlDoc, "Washing Allowance", "WashAllow", objTdll.FNReadResource(strCntCode & "_WashAllow", strlang, "CAPTION"))
            LTTCDeputAllow.Text = FnAsgnCaptn(xmlDoc, "DeputationAllownace", "DeputAllow", objTdll.FNReadResource(strCntCode & "_DeputAllow", strlang, "CAPTION"))
            LTTCTotDedu.Text = FnAsgnCaptn(xmlDoc, "Total Deductions", "TotDedu", objTdll.FNReadResource(strCntCode & "_TotDedu", strlang, "CAPTION"))

            ' Employee-detail and section-heading captions use the same key scheme as the pay
            ' heads above.
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(strCntCode & "_BranchID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strCntCode & "_EmpNo", strlang, "CAPTION"))
            LTXTYear.Text = FnAsgnCaptn(xmlDoc, "Year", "Year", objTdll.FNReadResource(strCntCode & "_Year", strlang, "CAPTION"))
            LCBOMonth.Text = FnAsgnCaptn(xmlDoc, "Month", "Month", objTdll.FNReadResource(strCntCode & "_Month", strlang, "CAPTION"))
            LTXTDesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "Desig", objTdll.FNReadResource(strCntCode & "_Desig", strlang, "CAPTION"))
            LTXTGN_Earnings.Text = FnAsgnCaptn(xmlDoc, "Earnings", "Earnings", objTdll.FNReadResource(strCntCode & "_Earnings", strlang, "CAPTION"))
            LTXTGN_Deductions.Text = FnAsgnCaptn(xmlDoc, "Deductions", "Deductions", objTdll.FNReadResource(strCntCode & "_Deductions", strlang, "CAPTION"))
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact. Labels
            ' assigned before the failing line keep their new text, and the rest keep the text
            ' from the markup.
            Throw
        End Try
    End Sub

End Class
