' Provides the page's control captions as one XML string and a dispatch point for named server
' tasks. FnXMLforCaption returns a fixed DETAIL document with one Table element per control, each
' pairing a PageCtlName with the PageCtlCaption text to show, listed in alphabetical order of
' name, ignoring case. FnExeCuteServerTasks selects on the task name it is given and hands back
' its result variable to the caller. Neither method reads or writes page state, so they can be
' called in any order.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The string holds nineteen Table entries. Eighteen use the control name itself as the caption
    ''' text; PGCaption is the only one with a different caption, "GOI Investments". To change what
    ''' a control shows, edit only its PageCtlCaption text. Adding a control means adding a full
    ''' Table block inside DETAIL.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            ' The XML is assembled by hand, so a new caption containing & or < must be written as
            ' &amp; or &lt; to keep the document well formed. The leading spaces inside each
            ' literal become part of the returned string.
            Return "<DETAIL>" & _
                   "  <Table>" & _
                   "    <PageCtlName>AccruedINT</PageCtlName>" & _
                   "    <PageCtlCaption>AccruedINT</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>AcctID</PageCtlName>" & _
                   "    <PageCtlCaption>AcctID</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>AcctIntbal</PageCtlName>" & _
                   "    <PageCtlCaption>AcctIntbal</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>AmountInvestment</PageCtlName>" & _
                   "    <PageCtlCaption>AmountInvestment</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>BookValue</PageCtlName>" & _
                   "    <PageCtlCaption>BookValue</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>CostPrice</PageCtlName>" & _
                   "    <PageCtlCaption>CostPrice</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>CredAMT</PageCtlName>" & _
                   "    <PageCtlCaption>CredAMT</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>DateIssue</PageCtlName>" & _
                   "    <PageCtlCaption>DateIssue</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>DateMaturity</PageCtlName>" & _
                   "    <PageCtlCaption>DateMaturity</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>DatePurchase</PageCtlName>" & _
                   "    <PageCtlCaption>DatePurchase</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>FaceValue</PageCtlName>" & _
                   "    <PageCtlCaption>FaceValue</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>Interestmod</PageCtlName>" & _
                   "    <PageCtlCaption>Interestmod</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>Investcat</PageCtlName>" & _
                   "    <PageCtlCaption>Investcat</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>Journalvoc</PageCtlName>" & _
                   "    <PageCtlCaption>Journalvoc</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>NameSecurity</PageCtlName>" & _
                   "    <PageCtlCaption>NameSecurity</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>NoUnits</PageCtlName>" & _
                   "    <PageCtlCaption>NoUnits</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PGCaption</PageCtlName>" & _
                   "    <PageCtlCaption>GOI Investments</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PremiumAMT</PageCtlName>" & _
                   "    <PageCtlCaption>PremiumAMT</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PurchasePrice</PageCtlName>" & _
                   "    <PageCtlCaption>PurchasePrice</PageCtlCaption>" & _
                   "  </Table>" & _
                   "</DETAIL>"

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so this
            ' Try block leaves the method's behaviour unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' With no As clause, the return type defaults to Object. Being Private, it can only be reached
    ''' from code inside this partial class.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        ' Declared without a type, so RetObj is an Object that starts as Nothing until a branch
        ' assigns it.
        Dim RetObj

        ' No Case branches are listed, so every TaskName value, whether empty, Nothing or any
        ' other text, matches nothing and control passes straight to the Return.
        Select Case TaskName

        End Select

        ' Nothing assigns RetObj, so every call returns Nothing whatever task name was passed.
        Return RetObj
    End Function

End Class
