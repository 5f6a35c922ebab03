' The middle tier called as UL_ValuerCreation_Add calls it: the request is its entity variables and data set
' written by clsXMLMessage, the reply is read back with clsXMLMessage.
<Collection("database")>
Public Class OMTests
    Private ReadOnly objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ReadOnly StrSchema As String = FnPageDataset("", "", "", "").GetXmlSchema()

    Public Sub New()
        Environment.SetEnvironmentVariable("WELNONO_DB", Path.Combine(Path.GetTempPath(), "om-" & Guid.NewGuid().ToString("N") & ".db"))
    End Sub

    Private Class Reply
        Public Code As String
        Public Fields As DataRow
        Public HduPkId As String
        Public RecStatus As String
        Public ErrMsg As String
    End Class

    <Fact>
    Public Sub ARecordGoesThroughAddModifyHistoryAndDeleteWithApproval()
        Assert.Equal("-1", FnSend("MAKER", "N", "AG1").Code)
        Dim Saved As Reply = FnSend("MAKER", "NC", "AG1", "Ravi")
        Assert.Equal("-1", Saved.Code)
        Assert.Contains("<Process>", Saved.ErrMsg)
        Assert.Equal("Unauthorised", Saved.RecStatus)

        Dim Pending As Reply = FnSend("CHECKER", "U", "AG1")
        Assert.Equal("Ravi", Pending.Fields("AgentName"))
        Assert.Equal("-1", FnSend("CHECKER", "A", "AG1", HduPkId:=Pending.HduPkId).Code)

        Dim Live As Reply = FnSend("MAKER", "M", "AG1")
        Assert.Equal("Authorised", Live.RecStatus)
        Assert.Equal("A", Live.Fields("AgentStatus"))
        Assert.Equal("-1", FnSend("MAKER", "MC", "AG1", "Ravi Kumar").Code)
        Assert.Equal("Ravi", FnSend("MAKER", "V", "AG1").Fields("AgentName"))
        Assert.Equal("-1", FnSend("CHECKER", "A", "AG1").Code)
        Assert.Equal("Ravi Kumar", FnSend("MAKER", "V", "AG1").Fields("AgentName"))
        Assert.Equal("Ravi", FnSend("MAKER", "H", "AG1").Fields("AgentName"))

        Dim Deleted As Reply = FnSend("MAKER", "D", "AG1")
        Assert.Equal("-1", Deleted.Code)
        Assert.Equal("Ravi Kumar", Deleted.Fields("AgentName"))
        Assert.Equal("-1", FnSend("CHECKER", "A", "AG1").Code)
        Assert.Equal("0", FnSend("MAKER", "V", "AG1").Code)
        Assert.Equal("Ravi Kumar", FnSend("MAKER", "H", "AG1").Fields("AgentName"))
    End Sub

    <Fact>
    Public Sub RefusalsComeBackAsValidations()
        Assert.Equal("-1", FnSend("MAKER", "NC", "AG2", "Asha").Code)
        For Each Refused As Reply In {FnSend("MAKER", "N", "AG2"), FnSend("MAKER", "N", ""), FnSend("MAKER", "M", "AG9"), FnSend("MAKER", "A", "AG2")}
            Assert.Equal("0", Refused.Code)
            Assert.Contains("<Validations>", Refused.ErrMsg)
        Next
        Assert.Equal("-1", FnSend("CHECKER", "A", "AG2").Code)
    End Sub

    <Fact>
    Public Sub ListItemsAnswerThePurposeInAnyCase()
        Dim dsList As New DataSet
        dsList.ReadXml(New StringReader(New WELNONO.OM_Loans.OM_UL_ValuerCreation_Add().FnRtnListItem("dsastatus", "", False)))
        Assert.Equal("Active", dsList.Tables(0).Rows(0)(0))
        Assert.Equal("A", dsList.Tables(0).Rows(0)(1))
    End Sub

    ' One toolbar action: FnDeleteValues for D, FnSaveValues for the set tags, FnRetValues for the others.
    Private Function FnSend(ByVal StrUsr As String, ByVal StrTag As String, ByVal StrAgentId As String, Optional ByVal StrName As String = "", Optional ByVal HduPkId As String = "") As Reply
        Dim objOMan As New WELNONO.OM_Loans.OM_UL_ValuerCreation_Add
        objOMan.ScrXmlSchema = StrSchema
        Dim ColnEntVar() As Collection = FnEntVars(StrUsr, StrTag)
        Dim dsFlds As DataSet = FnPageDataset(StrAgentId, StrName, IIf(StrName = "", "", "A"), HduPkId)
        Dim StrRequest As String = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, "<ERRMSG></ERRMSG>")
        Dim StrResult() As String
        If StrTag = "D" Then
            StrResult = objOMan.FnDeleteFrmDB(StrRequest, False)
        ElseIf "CAR".Contains(Right(StrTag, 1)) Then
            StrResult = objOMan.FnSetToDB(StrRequest, False)
        Else
            StrResult = objOMan.FnFetchFrmDB(StrRequest, False)
        End If
        Assert.Equal(3, StrResult.Length)
        Dim RtnReply As New Reply With {.Code = StrResult(0)}
        objXmlMsg.FuncGetXMLString(StrResult(1), ColnEntVar, dsFlds, RtnReply.ErrMsg, StrSchema)
        RtnReply.Fields = dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
        RtnReply.HduPkId = dsFlds.Tables("TBLCONTROLDEF").Rows(0)("HDU_PK_ID").ToString
        RtnReply.RecStatus = ColnEntVar.First(Function(c) c("NAME") = "evRecStatus")("INNERTEXT")
        Return RtnReply
    End Function

    Private Function FnEntVars(ByVal StrUsr As String, ByVal StrTag As String) As Collection()
        Dim StrVars() As String = {"evUsrId", StrUsr, "evJobRole", "", "evLogDt", "", "evLogTime", "", "evMnuId", "LN101",
            "evScrId", "VLRCRT", "evOprtnTag", StrTag, "evRecStatus", "", "evTaskName", "", "evBrId", "001", "evBrName", "Main Branch",
            "evBusnsDt", "14/12/2026", "evBrCyId", "INR", "evBrDefLangId", "EN", "evAccessRights", "", "evDateTime", "", "evUsrBrwLang", "",
            "evGenUniqueID", "s1", "evOMSplValue", "", "evOMSessionValue", "", "evCmpName", "WELNONO", "evRecModifiedStatus", "",
            "evModifiedBy", "", "evModifiedDate", ""}
        Dim ColnEntVar(StrVars.Length \ 2 - 1) As Collection
        For IntI As Integer = 0 To ColnEntVar.Length - 1
            ColnEntVar(IntI) = New Collection
            ColnEntVar(IntI).Add(StrVars(2 * IntI + 1), "INNERTEXT")
            ColnEntVar(IntI).Add(StrVars(2 * IntI), "NAME")
        Next
        Return ColnEntVar
    End Function

    ' The page's data set of FnInitDataset, filled as FnAssignToDataset fills it.
    Private Shared Function FnPageDataset(ByVal StrAgentId As String, ByVal StrName As String, ByVal StrStatus As String, ByVal HduPkId As String) As DataSet
        Dim dsFlds As New DataSet("DETAIL")
        Dim TblAgent As DataTable = dsFlds.Tables.Add("SAM_tDSAgentMst")
        For Each StrCol As String In ("CHKPrimary DBrID BrID DAgentID AgentID AgentName AgentStatus JoinDate ExpiryDate TDSLimit TDSRate DOB PAN " &
                "Addr1 Addr2 Addr3 FY2 FY3 FY4 FY5 FY1 FY6 ProofID LBRID ConstiCode DSADet_GrdXml DSADet_TotXml DSADet_DelRows LFName City " &
                "State Pincode Residential Mobile Fax Email Bank Branch Account").Split(" "c)
            TblAgent.Columns.Add(StrCol, GetType(String))
        Next
        TblAgent.Columns.Add("DSADet_GridRecCnt", GetType(Integer))
        TblAgent.Rows.Add(TblAgent.NewRow)
        With TblAgent.Rows(0)
            .Item("BrID") = "001"
            .Item("AgentID") = StrAgentId
            .Item("AgentName") = StrName
            .Item("AgentStatus") = StrStatus
            .Item("Residential") = ""
            .Item("DSADet_GridRecCnt") = 0
        End With
        Dim TblCtlDef As DataTable = dsFlds.Tables.Add("TBLCONTROLDEF")
        For Each StrCol As String In {"HDU_PK_ID", "URL", "DynTlBrChange", "DisableAll"}
            TblCtlDef.Columns.Add(StrCol, GetType(String))
        Next
        TblCtlDef.Rows.Add(HduPkId, "", "", "")
        Dim TblTask As DataTable = dsFlds.Tables.Add("TBLOMTASK")
        For Each StrCol As String In {"CTLID", "ENABLE", "VISIBLE", "READONLY", "ROWHIDE", "CLEARCTL", "FOCUSTOCTRL"}
            TblTask.Columns.Add(StrCol, GetType(String))
        Next
        TblTask.Rows.Add(TblTask.NewRow)
        Return dsFlds
    End Function
End Class
