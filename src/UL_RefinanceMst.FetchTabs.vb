' When the fetch button is clicked, the page registers jQuery and tab scripts, builds a tabbed
' container as one HTML string and places it in PlaceHolder1. For a non-empty refinance reference,
' FuncCreateTab builds two tab divs that hold only a heading. Their id, uniq, refiId, bussdate and
' calling attributes carry the reference, a per-session key and the session business date for
' client script to read. FuncCreateTab_ROI builds the same kind of div keyed by branch, product
' and account instead.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Script.Serialization

Imports DAL_CustInfo.DAL_CustInfoClass
Imports OM_CustInfo.OM_CustInfoClass
Imports System.Web.Services
Imports System.Web.UI

Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each click rebuilds the tab markup from the current reference text box and replaces whatever
    ''' the placeholder showed before.
    ''' </summary>
    Private Sub BTNFetch_ServerClick(sender As Object, e As System.EventArgs) Handles BTNFetch.ServerClick

        Dim Script As String = "<script type=""text/javascript"" src=""/Scripts/jquery.js""></script>" & _
                           "<script type=""text/javascript"" src=""/Scripts/RefiEnq.js""></script>" & _
                           "<script type=""text/javascript"" src=""/Scripts/jquery-ui-custom.js""></script>" & _
                           "<script type=""text/javascript"" src=""/Scripts/jquery.dataTables.js""></script>" & _
                             "<script type=""text/javascript"" src=""/Scripts/jquery.maskedinput-1.2.1.pack.js""></script>"

        ' The key "accdetshan" registers this script block only once per key for the request.
        RegisterStartupScript("accdetshan", Script)

        Dim lit As New LiteralControl()

        lit.Text = "<script type=""text/javascript"" src=""/Scripts/tabber.js""></script><link rel=""stylesheet"" href=""/Styles/tabber.css"" TYPE=""text/css"" MEDIA=""screen"">"

        ' The tabber script and stylesheet go in as a literal control at the end of the page's
        ' controls, apart from the startup scripts above.
        Me.Page.Controls.Add(lit)

        ' The key is the same for both tabs, e.g. session ID "abc123" gives "Acc_detabc123".
        Dim strUniq As String = "Acc_det" + Session.SessionID
        Dim RefiId As String = TXTRefiID.Text.ToString()

        Dim TabEligibility As String
        Dim TabAccountDet As String
        Dim strarry(2) As String
        Dim arr1(2) As String


        Dim TABHTML As String = ""
        Dim ULOpen As String = ""
        Dim ULClose As String = ""
        Dim TABATA As String = ""
        Dim li As String = ""
        Dim ClassAndId As String = ""

        Dim Tab2Id As String = ""
        Dim Tab1Id As String = ""
        Dim ProductCode As String = ""
        Dim BORROWERNO As String = ""


        Dim literal As New LiteralControl()

        Dim Temp As String = ""
        Dim Temp1 As String = ""


        Dim BussDate As String
        Dim HiddenDate As String

        ' With no reference, the eligibility tab carries a no-data message and the account tab stays
        ' Nothing, which VB concatenates as "".
        If (RefiId <> "") Then

            ' Passing "balType" as calling sends FuncCreateTab down its branch that also writes a
            ' calling attribute.
            TabEligibility = FuncCreateTab("Eligibility Criteria", "FnRefiEligibleDetl", strUniq, RefiId, Session("evBusnsDt"), "balType")
            TabAccountDet = FuncCreateTab("Account Details", "FnRefiAccDetails", strUniq, RefiId, Session("evBusnsDt"), "balType")


        Else
            TabEligibility = "<div class='tabbertab' id='InvalidPrd' >" & _
        " <h2>No Data</h2>" & _
        "<p>Currently No Data Available for this Product</p>" & _
        " </div>"


        End If

        literal.Text = "<div class='tabber'>" + TabEligibility

        ' VB string comparison treats Nothing as equal to "", so this append is skipped when no
        ' reference was entered.
        If TabAccountDet <> "" Then
            literal.Text += TabAccountDet
        End If

        ' This closes the outer tabber div opened above, so the tab divs sit inside it.
        literal.Text += "</div>"

        ' Clearing first stops repeated clicks from stacking several tab sets in the placeholder.
        PlaceHolder1.Controls.Clear()

        PlaceHolder1.Controls.Add(literal)


    End Sub

    ''' <summary>
    ''' Every attribute value is HTML-encoded, but TabHeading is inserted as given. "NOT" acts as
    ''' the default marker: an omitted BussDate is written literally as bussdate='NOT', and calling
    ''' equal to "NOT" leaves out the calling attribute.
    ''' </summary>
    Private Function FuncCreateTab(ByVal TabHeading As String, ByVal TabID As String, ByVal strUniq As String, ByVal RefiId As String, Optional ByVal BussDate As String = "NOT", Optional ByVal calling As String = "NOT") As String

        If calling = "NOT" Then
            Return "<div class='tabbertab' id='" & HttpUtility.HtmlEncode(TabID) & "' uniq='" & HttpUtility.HtmlEncode(strUniq) & "' refiId='" & HttpUtility.HtmlEncode(RefiId) & "'  bussdate='" & HttpUtility.HtmlEncode(BussDate) & "'>" & _
                     " <h2>" & TabHeading & "</h2>" & _
                     " </div>"
        Else
            Return "<div class='tabbertab' id='" & HttpUtility.HtmlEncode(TabID) & "' uniq='" & HttpUtility.HtmlEncode(strUniq) & "' refiId='" & HttpUtility.HtmlEncode(RefiId) & "' bussdate='" & HttpUtility.HtmlEncode(BussDate) & "' calling='" & HttpUtility.HtmlEncode(calling) & "'>" & _
                     " <h2>" & TabHeading & "</h2>" & _
                     " </div>"
        End If

    End Function

    ''' <summary>
    ''' This has the same shape as FuncCreateTab, with bran, prod and acct attributes in place of
    ''' refiId and fixed align, Font-Size, Width and Height attributes on the div.
    ''' </summary>
    Private Function FuncCreateTab_ROI(ByVal TabHeading As String, ByVal TabID As String, ByVal strUniq As String, ByVal BranchId As String, ByVal ProductId As String, _
                          ByVal AccountId As String, Optional ByVal BussDate As String = "NOT", Optional ByVal calling As String = "NOT") As String

        ' As in FuncCreateTab, calling equal to "NOT" gives the variant without a calling
        ' attribute.
        If calling = "NOT" Then

            Return "<div class='tabbertab'  id='" & HttpUtility.HtmlEncode(TabID) & "' align='Center' Font-Size='Larger'  Width='1000px'  Height='500px' uniq='" & HttpUtility.HtmlEncode(strUniq) & "' bran='" & HttpUtility.HtmlEncode(BranchId) & "' prod='" & HttpUtility.HtmlEncode(ProductId) & "' acct='" & HttpUtility.HtmlEncode(AccountId) & "' bussdate='" & HttpUtility.HtmlEncode(BussDate) & "'>" & _
                     " <h2>" & TabHeading & "</h2>" & _
                     " </div>"
        Else

            Return "<div class='tabbertab' id='" & HttpUtility.HtmlEncode(TabID) & "' align='Center' Font-Size='Larger'  Width='1000px'  Height='500px'   uniq='" & HttpUtility.HtmlEncode(strUniq) & "' bran='" & HttpUtility.HtmlEncode(BranchId) & "' prod='" & HttpUtility.HtmlEncode(ProductId) & "' acct='" & HttpUtility.HtmlEncode(AccountId) & "' bussdate='" & HttpUtility.HtmlEncode(BussDate) & "' calling='" & HttpUtility.HtmlEncode(calling) & "'>" & _
                     " <h2>" & TabHeading & "</h2>" & _
                     " </div>"

        End If

    End Function


End Class
