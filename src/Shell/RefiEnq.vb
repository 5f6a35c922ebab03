''' <summary>
''' The server part of the refinance master's Fetch tabs (/Scripts/RefiEnq.js, through /RefiEnq.ashx):
''' fn names the tab, refiId the refinance, and the answer is the tab's table. FnRefiEligibleDetl: the
''' eligibilities of the refinance, one live master record each (its applicable product and terms);
''' FnRefiAccDetails: the approved accounts created for claim under it. A refinance with no live master
''' record is refused (404 and the message), as is a caller who has not signed in (403).
''' </summary>
Public Class RefiEnq
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim StrRefiId As String = If(context.Request.QueryString("refiId"), "")
        context.Response.ContentType = "text/html"
        If context.Session("evUsrId") = "" Then
            ProcRefuse(context, 403, "Sign in first")
        ElseIf FnLive("OM_RefinanceMst", StrRefiId).Count = 0 Then
            ProcRefuse(context, 404, "No refinance master record for " & StrRefiId)
        ElseIf context.Request.QueryString("fn") = "FnRefiEligibleDetl" Then
            context.Response.Write(FnTable(FnLive("OM_RefinanceMst", StrRefiId), "EId", "Eligibility ID", "EAppliPrd", "Applicable product", "DPrdId", "Product",
                                           "RefiInsti", "Refinancing institution", "TotDisb", "Total disbursed", "TotOutstng", "Total outstanding"))
        ElseIf context.Request.QueryString("fn") = "FnRefiAccDetails" Then
            context.Response.Write(FnTable(FnLive("OM_RefinanceAcCrtn", StrRefiId), "RefiAcNum", "Account", "Borrw", "Borrower", "DisbAmt", "Disbursed",
                                           "DisbDt", "Disbursed on", "RefiOS", "Outstanding", "IntrRt", "Interest rate", "EMIAmt", "EMI"))
        Else
            ProcRefuse(context, 400, "No such tab")
        End If
    End Sub

    Private Sub ProcRefuse(ByVal context As HttpContext, ByVal IntStatus As Integer, ByVal StrText As String)
        context.Response.StatusCode = IntStatus
        context.Response.Write(HttpUtility.HtmlEncode(StrText))
    End Sub

    ''' <summary>The data sets of the live records of a screen family keyed under the refinance (RefiId|...).</summary>
    Private Function FnLive(ByVal StrFamily As String, ByVal StrRefiId As String) As List(Of DataSet)
        Dim LstData As New List(Of DataSet)
        For Each RowRec As DataRow In OMCore.OMDatabase.FnQuery("SELECT DataXml FROM OM_REC WHERE Family = @p0 AND State = 'L' AND substr(RecKey, 1, length(@p1)) = @p1 ORDER BY RecKey",
                                                                StrFamily, StrRefiId & "|").Rows
            Dim dsData As New DataSet
            dsData.ReadXml(New System.IO.StringReader(CStr(RowRec("DataXml"))), XmlReadMode.ReadSchema)
            LstData.Add(dsData)
        Next
        Return LstData
    End Function

    ''' <summary>A table of the records: StrCols gives column name, heading, column name, heading ...</summary>
    Private Function FnTable(ByVal LstData As List(Of DataSet), ByVal ParamArray StrCols() As String) As String
        If LstData.Count = 0 Then Return "<p>None</p>"
        Dim SbHtml As New StringBuilder("<table border='1'><tr>")
        For IntCol As Integer = 1 To StrCols.Length - 1 Step 2
            SbHtml.Append("<th>" & StrCols(IntCol) & "</th>")
        Next
        For Each dsData As DataSet In LstData
            SbHtml.Append("</tr><tr>")
            For IntCol As Integer = 0 To StrCols.Length - 1 Step 2
                Dim StrValue As String = ""
                For Each Tbl As DataTable In dsData.Tables
                    If Tbl.Columns.Contains(StrCols(IntCol)) AndAlso Tbl.Rows.Count > 0 Then StrValue = Tbl.Rows(0)(StrCols(IntCol)).ToString
                Next
                SbHtml.Append("<td>" & HttpUtility.HtmlEncode(StrValue) & "</td>")
            Next
        Next
        Return SbHtml.ToString & "</tr></table>"
    End Function

End Class
