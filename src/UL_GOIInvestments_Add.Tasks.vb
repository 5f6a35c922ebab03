' Builds a fixed XML string that pairs page control names with the caption text to show for them,
' as part of the partial page class UL_GOIInvestments_Add. FnXMLforCaption takes no input and
' reads no page state, so every call returns the same 19 name/caption pairs. FnExeCuteServerTasks
' is declared in the same region.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports VB = Microsoft.VisualBasic
Imports TTSignOnWeb
Imports TTransactionWS
Imports TTDateWeb
Imports DAL_CustInfo
Imports OM_CustInfo

Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

#Region "System Generated function"

    ''' <summary>
    ''' Returns one DETAIL root holding a Table element per control, each with a PageCtlName child
    ''' and a PageCtlCaption child. For example, the first block produces a Table whose name is
    ''' AccruedINT and whose caption is "Accrued Interest". To add a caption, append another
    ''' four-line Table block before the closing DETAIL tag.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Dim strDetailXML As String
            ' Starting from an empty string lets each block below use += uniformly. Each += builds
            ' a new string, which is fine for this small, fixed number of pieces.
            strDetailXML = ""

            strDetailXML += "<DETAIL>"

            ' The leading spaces only add whitespace between elements. Element text has no
            ' padding, so a name such as AcctID is read exactly as written and must match the
            ' control name character for character.
            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>AccruedINT</PageCtlName>"
            ' Caption text is inserted raw with no escaping. A caption containing "&" or "<" would
            ' have to be written as an XML entity, or the string would no longer parse as XML.
            strDetailXML += "    <PageCtlCaption>Accrued Interest</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>AcctID</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>AcctID</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>AcctIntbal</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Accrued Interest Balance</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>AmountInvestment</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Amount of Investment</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>BookValue</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>BookValue</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>CostPrice</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Cost Price</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>CredAMT</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Interest Credit Amount</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>DateIssue</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Date of Issue</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>DateMaturity</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Date of Maturity</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>DatePurchase</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Date of Purchase</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>FaceValue</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Face Value</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>Interestmod</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Interest mode</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>Investcat</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Investment Category</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>Journalvoc</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Journal Voucher no.</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>NameSecurity</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Name of the Security</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>NoUnits</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>No of Units</PageCtlCaption>"
            strDetailXML += "  </Table>"

            ' PGCaption has the same Table shape as the field entries, and nothing in this method
            ' treats it differently from them.
            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>PGCaption</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>GOI Investments</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>PremiumAMT</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Premium amount</PageCtlCaption>"
            strDetailXML += "  </Table>"

            strDetailXML += "  <Table>"
            strDetailXML += "    <PageCtlName>PurchasePrice</PageCtlName>"
            strDetailXML += "    <PageCtlCaption>Purchase Price</PageCtlCaption>"
            strDetailXML += "  </Table>"

            ' The closing tag must stay last so that every Table block sits inside the single
            ' DETAIL root.
            strDetailXML += "</DETAIL>"

            Return strDetailXML
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace intact. It does
            ' not wrap the exception or replace it with a new one.
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

#End Region

End Class
