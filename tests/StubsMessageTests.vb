' The message between the pages and the middle tier (clsXMLMessage, StrManip.FnXMLToDS) and
' the message-block rules the pages read it by.
Public Class StubsMessageTests
    Private ReadOnly objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ReadOnly objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip

    Private Shared Function EntVar(ByVal StrName As String, ByVal objValue As Object) As Collection
        Dim ColnItem As New Collection
        ColnItem.Add(objValue, "INNERTEXT")
        ColnItem.Add(StrName, "NAME")
        Return ColnItem
    End Function

    ' A page's data set: a screen table and TBLCONTROL with a grid held in a cell, one row each.
    Private Shared Function PageDataSet() As DataSet
        Dim dsFlds As New DataSet("DETAIL")
        Dim dtClaim As DataTable = dsFlds.Tables.Add("SAM_tClaim")
        dtClaim.Rows.Add(dtClaim.NewRow)
        dtClaim.Columns.Add("RefiId", GetType(String))
        dtClaim.Columns.Add("ClaimAmt", GetType(Double))
        dtClaim.Columns.Add("Remarks", GetType(String))
        Dim dtControl As DataTable = dsFlds.Tables.Add("TBLCONTROL")
        dtControl.Rows.Add(dtControl.NewRow)
        dtControl.Columns.Add("datagrid_claim", GetType(String))
        dtControl.Columns.Add("DSADet_GridRecCnt", GetType(Integer))

        Dim dsGrid As New DataSet("GRID")
        Dim dtGrid As DataTable = dsGrid.Tables.Add("GRID_DETAIL")
        dtGrid.Columns.Add("AcctId")
        dtGrid.Columns.Add("OSAMT")
        dtGrid.Rows.Add("A1", "100.5")
        dtGrid.Rows.Add("A2", "7")

        dtClaim.Rows(0)("RefiId") = "R1"
        dtClaim.Rows(0)("ClaimAmt") = 1234.5
        dtClaim.Rows(0)("Remarks") = "first line" & vbCrLf & "it's <b> & more"
        dtControl.Rows(0)("datagrid_claim") = dsGrid.GetXml
        Return dsFlds
    End Function

    <Fact>
    Public Sub RequestAndReplyCarryEntityVariablesTablesAndMessages()
        ' The page sends its state.
        Dim ColnEntVar() As Collection = {EntVar("evUsrId", "MAKER"), EntVar("evOprtnTag", "C"), EntVar("evRecStatus", Nothing)}
        Dim dsFlds As DataSet = PageDataSet()
        Dim StrDetXmlSchema As String = dsFlds.GetXmlSchema
        Dim StrRequest As String = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, "<ERRMSG></ERRMSG>")

        ' The middle tier reads it with nothing of its own, and answers.
        Dim ColnOmVar() As Collection = Nothing
        Dim dsOm As DataSet = Nothing
        Dim StrOmErr As String = Nothing
        objXmlMsg.FuncGetXMLString(StrRequest, ColnOmVar, dsOm, StrOmErr, "")
        Assert.Equal("<ERRMSG></ERRMSG>", StrOmErr)
        Assert.Equal("MAKER", ColnOmVar(0)("INNERTEXT"))
        Assert.Equal("R1", dsOm.Tables("SAM_tClaim").Rows(0)("RefiId"))
        Assert.Equal("1234.5", dsOm.Tables("SAM_tClaim").Rows(0)("ClaimAmt"))
        ColnOmVar(2).Remove("INNERTEXT")
        ColnOmVar(2).Add("Pending", "INNERTEXT", 1)
        ReDim Preserve ColnOmVar(3)
        ColnOmVar(3) = EntVar("evModifiedBy", "MAKER")
        dsOm.Tables("SAM_tClaim").Rows(0)("ClaimAmt") = "99.25"
        StrOmErr = objXmlMsg.FuncAppendMessage(StrOmErr, "P006", "Process", "Saved", "")
        Dim StrReply As String = objXmlMsg.FuncSetXMLString(ColnOmVar, dsOm, StrOmErr)

        ' The page reads the reply into its own array and data set.
        Dim ColnKept As Collection = ColnEntVar(2)
        Dim StrRtnErrMsg As String = ""
        objXmlMsg.FuncGetXMLString(StrReply, ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
        Assert.Same(ColnKept, ColnEntVar(2))
        Assert.Equal("Pending", ColnEntVar(2)("INNERTEXT"))
        Assert.Equal("evModifiedBy", ColnEntVar(3)("NAME"))
        Assert.Equal(99.25, dsFlds.Tables("SAM_tClaim").Rows(0)("ClaimAmt"))
        Assert.Equal("first line" & vbCrLf & "it's <b> & more", dsFlds.Tables("SAM_tClaim").Rows(0)("Remarks"))
        Assert.True(IsDBNull(dsFlds.Tables("TBLCONTROL").Rows(0)("DSADet_GridRecCnt")))
        Dim dsGrid As DataSet = objTdll.FnXMLToDS(dsFlds.Tables("TBLCONTROL").Rows(0)("datagrid_claim"), "")
        Assert.Equal("100.5", dsGrid.Tables("GRID_DETAIL").Rows(0)("OSAMT"))
        Assert.Equal(2, dsGrid.Tables("GRID_DETAIL").Rows.Count)
        Assert.Equal("<ERRMSG><Process><MSGCODE>P006</MSGCODE><MSGTYPE>Process</MSGTYPE><MSGVALUE>Saved</MSGVALUE></Process></ERRMSG>", StrRtnErrMsg)
    End Sub

    <Fact>
    Public Sub ClaimPagesCutTheGridOutOfTheReplyByPosition()
        Dim StrReply As String = objXmlMsg.FuncSetXMLString(Nothing, PageDataSet(), "<ERRMSG></ERRMSG>")
        ' The cut the claim pages make (UL_Claim FuncGetXMLString), then their FnXMLToDS.
        Dim StrHead As String = Mid(StrReply, 1, InStr(StrReply, "<datagrid_claim>") + 15)
        Dim StrGrid As String = Mid(StrReply, InStr(StrReply, "<GRID>"), InStr(StrReply, "</GRID>") - Len(StrHead) - 2)
        Assert.Equal(2, objTdll.FnXMLToDS(StrGrid, "").Tables("GRID_DETAIL").Rows.Count)
        ' Cut from a tag further on, the piece runs into the rest of the reply; the grid still reads.
        Dim StrLong As String = Mid(StrReply, InStr(StrReply, "<GRID>"), 400)
        Assert.Equal("A2", objTdll.FnXMLToDS(StrLong, "").Tables("GRID_DETAIL").Rows(1)("AcctId"))
        Assert.Equal(0, objTdll.FnXMLToDS("  ", "").Tables.Count)
    End Sub

    <Fact>
    Public Sub AppendedMessagesAreFoundAsThePagesLookForThem()
        Dim StrErr As String = objXmlMsg.FuncAppendMessage("<ERRMSG></ERRMSG>", "V575", "Validation", "The file could not be uploaded", "")
        StrErr = objXmlMsg.FuncAppendMessage(StrErr, "P006", "Process", "Done", "")
        Assert.DoesNotContain(vbLf, StrErr)

        ' FnIsMsgTypeExist: direct children of ERRMSG, after the whole text is upper-cased.
        Dim XDoc As New XmlDocument
        XDoc.LoadXml(UCase(StrErr))
        Assert.Equal(1, XDoc.SelectSingleNode("ERRMSG").SelectNodes("VALIDATIONS").Count)
        Assert.Equal(1, XDoc.SelectSingleNode("ERRMSG").SelectNodes("PROCESS").Count)
        ' FnGetTagValue: the first MSGVALUE anywhere.
        XDoc.LoadXml(StrErr)
        Assert.Equal("The file could not be uploaded", XDoc.GetElementsByTagName("MSGVALUE")(0).InnerXml)

        ' A message block that is not XML (a page may hold plain text there) starts afresh.
        Assert.Equal("<ERRMSG><Process><MSGCODE>P006</MSGCODE><MSGTYPE>Process</MSGTYPE><MSGVALUE>Done</MSGVALUE></Process></ERRMSG>",
                     objXmlMsg.FuncAppendMessage("-1", "P006", "Process", "Done", ""))
    End Sub

    <Fact>
    Public Sub AReplyThatIsNoMessageLeavesThePageAsItWas()
        Dim ColnEntVar() As Collection = {EntVar("evOprtnTag", "V")}
        Dim dsFlds As DataSet = PageDataSet()
        Dim StrRtnErrMsg As String = "<ERRMSG><Process/></ERRMSG>"
        objXmlMsg.FuncGetXMLString("not a message", ColnEntVar, dsFlds, StrRtnErrMsg, "")
        Assert.Equal("<ERRMSG></ERRMSG>", StrRtnErrMsg)
        Assert.Equal("V", ColnEntVar(0)("INNERTEXT"))
        Assert.Equal("R1", dsFlds.Tables("SAM_tClaim").Rows(0)("RefiId"))
    End Sub
End Class
