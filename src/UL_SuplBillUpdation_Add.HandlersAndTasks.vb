' Supplies the display captions and event handlers for a web page whose captions cover pay
' earnings, deductions, loans, month and year. FnXMLforCaption builds nothing at run time. It
' hands back one fixed XML document whose Table rows map control keys such as EmpNo or NetPay to
' the text shown for them, so a caller can parse it and look captions up by key. The other members
' keep no state and do no work, so the order in which they are called has no effect on the caption
' data.
Imports System.Web
Imports TTDataAccess
Imports TimeStudy
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports TTDateWeb
Imports TTtext
Imports System.Web.Services
Imports TTLetterXML
Imports OM_CustInfo
Imports DAL_CustInfo
Imports System.Web.Script.Serialization

Partial Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Because it is Public, code outside the class can fetch the captions, and each call returns
    ''' the same text. As an example, parsing the result and searching for the row whose PageCtlName
    ''' is PGCaption gives Bill Updation. A key that is not listed simply has no row, so a caller
    ''' must provide its own fallback for it.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' To add a row, insert a complete Table element at its place in name order. For example, a
        ' key named Bonus would go between Basic and BranchID, since ba sorts before bo and bo
        ' sorts before br.
        Try
            ' Each Table element pairs a control key (PageCtlName) with its display text
            ' (PageCtlCaption) under the single DETAIL root. Entries run in case-insensitive
            ' alphabetical order of PageCtlName, and each name appears once. The whole document is
            ' one literal, so every edit must leave it well-formed XML. A caption containing a raw
            ' & or < would need escaping as &amp; or &lt;, or the returned text stops being
            ' parseable XML.
            Return "<DETAIL>  <Table>    <PageCtlName>AdhocInt</PageCtlName>    <PageCtlCaption>Interim Adhoc</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Basic</PageCtlName>    <PageCtlCaption>Basic</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BranchID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CashAllow</PageCtlName>    <PageCtlCaption>Cashier Allowance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CCA</PageCtlName>    <PageCtlCaption>CCA</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CompLoan</PageCtlName>    <PageCtlCaption>Computer Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ConveyAllow</PageCtlName>    <PageCtlCaption>Conveyance Allowance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DA</PageCtlName>    <PageCtlCaption>DA</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Deductions</PageCtlName>    <PageCtlCaption>Deductions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DeputAllow</PageCtlName>    <PageCtlCaption>DeputationAllownace</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Desig</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Earnings</PageCtlName>    <PageCtlCaption>Earnings</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpNo</PageCtlName>    <PageCtlCaption>Employee No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FestAdv</PageCtlName>    <PageCtlCaption>Festival Advance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GLother1</PageCtlName>    <PageCtlCaption>GL Head Other-I</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GLother2</PageCtlName>    <PageCtlCaption>GL Head Other-II</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GLother3</PageCtlName>    <PageCtlCaption>GL Head Other-III</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GLother4</PageCtlName>    <PageCtlCaption>GL Head Other-IV</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GradPay</PageCtlName>    <PageCtlCaption>GradePay</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GrpIns</PageCtlName>    <PageCtlCaption>Group  Insurance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HBA1</PageCtlName>    <PageCtlCaption>HBA1</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HBA2</PageCtlName>    <PageCtlCaption>HBA2</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HBA3</PageCtlName>    <PageCtlCaption>HBA3</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HBA4</PageCtlName>    <PageCtlCaption>HBA4</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HBAInt</PageCtlName>    <PageCtlCaption>HBA Accured</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HillAllow</PageCtlName>    <PageCtlCaption>Hill Allowance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HRA</PageCtlName>    <PageCtlCaption>HRA</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IncTax</PageCtlName>    <PageCtlCaption>Income Tax</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LIC</PageCtlName>    <PageCtlCaption>L I C</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Month</PageCtlName>    <PageCtlCaption>Month</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NetPay</PageCtlName>    <PageCtlCaption>Net Pay</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewsAllow</PageCtlName>    <PageCtlCaption>NewsPaper Allowance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OtherRec</PageCtlName>    <PageCtlCaption>Other Recovery</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OtherRec2</PageCtlName>    <PageCtlCaption>Other Recovery-II</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OtherRec3</PageCtlName>    <PageCtlCaption>Other Recovery-III</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OtherRec4</PageCtlName>    <PageCtlCaption>Other Recovery-IV</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Pf</PageCtlName>    <PageCtlCaption>Provident Fund</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Bill Updation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProfTAX</PageCtlName>    <PageCtlCaption>Professional Tax</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Quarters</PageCtlName>    <PageCtlCaption>QuartersDeduction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RecDep</PageCtlName>    <PageCtlCaption>Recurring Deposit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RHFL</PageCtlName>    <PageCtlCaption>RHFL Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrInt</PageCtlName>    <PageCtlCaption>ConveyanceInterest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplAllow</PageCtlName>    <PageCtlCaption>Special Allowance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SpPay</PageCtlName>    <PageCtlCaption>Special pay</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SSLInt</PageCtlName>    <PageCtlCaption>SSL.Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SSLInt2</PageCtlName>    <PageCtlCaption>SSL Interest-II</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SSLPrin</PageCtlName>    <PageCtlCaption>SSL.Principal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SSLPrin2</PageCtlName>    <PageCtlCaption>SSL Principal-II</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotDedu</PageCtlName>    <PageCtlCaption>Total Deductions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEar</PageCtlName>    <PageCtlCaption>Total Earnings</PageCtlCaption>  </Table>  <Table>    <PageCtlName>VechAdv</PageCtlName>    <PageCtlCaption>ConveyanceAdvance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>VolPF</PageCtlName>    <PageCtlCaption>Vol.Provident Fund</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WashAllow</PageCtlName>    <PageCtlCaption>Washing Allowance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Year</PageCtlName>    <PageCtlCaption>Year</PageCtlCaption>  </Table></DETAIL>"
        Catch
            ' A bare Throw rethrows the caught exception unchanged and keeps its original stack
            ' trace, so callers see the same failure they would see without the Try.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The task name is never read and there is no Return, so Visual Basic gives back Nothing as
    ''' the Object result for every input, including Nothing or an empty name. Callers must
    ''' therefore treat the result as null.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object

    End Function

    ''' <summary>
    ''' This has the signature of an event handler but no Handles clause, so the declaration alone
    ''' subscribes it to no event. It runs only if it is attached with AddHandler, and even then it
    ''' does nothing.
    ''' </summary>
    Private Sub TTCHBAInt_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The Handles clause subscribes this method to the TextChanged event of TXTHORmrk. ASP.NET
    ''' raises that event on a postback when the box's text differs from its previous value. The
    ''' body is empty, so the event changes no page state.
    ''' </summary>
    Private Sub TXTHORmrk_TextChanged(sender As Object, e As EventArgs) Handles TXTHORmrk.TextChanged

    End Sub

End Class
