' Moves a director-detail record between the page's controls, session state and an in-memory
' DataSet named "DETAIL", and sends that DataSet as XML to the objOMan manager. FnInitDataset
' builds six tables, each holding one row. FnAssignToDataset copies controls into row 0 of each
' table, and FnRetriveFromDs copies them back. Every save, fetch and delete call follows the same
' order: copy controls into the DataSet, stamp evDateTime, serialize and send, parse the reply
' back into dsFlds, then run FnExecuteTask(False). The session helpers turn the stored operation
' tag into a toolbar action, and the clear and enable helpers reset or toggle the controls.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.Mail
Imports System.String
Imports System.Math
Imports System.Web.HttpServerUtility
Imports System.Data
Imports System.Xml.XPath.XPathNavigator
Imports TTWebCommon

Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page


#Region "Page Level Defns..."

#Region "Data Sources..."

#End Region

#Region "Theme Specific Definitions"
#End Region

#End Region

#Region "Page Specific Functions"


    ''' <summary>
    ''' Picks the toolbar action from the first character of an operation tag.
    ''' ViewState("OprtnTagTemp") takes precedence over the evOprtnTag column. Under VB comparison
    ''' rules an empty string also equals Nothing, so an empty ViewState value falls through to the
    ''' column. "G" is stored as "N", and any other letter is stored as it is. For example, "U1"
    ''' gives "U" and "G5" gives "N".
    ''' </summary>
    Function FnAsgnSessionVar() ' Retrieve Session Variable(s) Into Page Variables

        If ViewState("OprtnTagTemp") <> Nothing Then
            If Left(ViewState("OprtnTagTemp"), 1) = "G" Then ' Iniitalise State To Normal
                Session("ParentPgAction") = "N"
            Else
                Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
            End If
        Else
            If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then ' Iniitalise State To Normal
                Session("ParentPgAction") = "N"
            Else
                Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
            End If
        End If

    End Function

    ''' <summary>
    ''' Restores the key fields and action from session, then acts on that action. FnAssignToDataset
    ''' runs before the Select so the DataSet holds the restored keys and tag before any toolbar
    ''' routine reads it.
    ''' </summary>
    Function FnRetSessionVar() ' Move Assigned Session Variables From Page To Controls..

        TXTBrID.Text = Session("BrID") ' Branch Id
        TXTCusID.Text = Session("CusID") ' Customer UCIN

        ToolTxt.Value = Session("ParentPgAction")
        ' Keeps the evOprtnTag column in step with the hidden toolbar value, so later XML requests
        ' carry the same action.
        FnChangeColValues("evOprtnTag", ToolTxt.Value, False)

        FnAssignToDataset()

        Dim StrBrId As String
        Dim StrUnAuthInfo() As String
        Dim StrMenuId As String

        Select Case ToolTxt.Value

            Case "G"
                FnGHUToolBarAction("G", False)

            Case "H"

                ' Resets both clear flags to False so this action keeps the values already in the
                ' fields, then shows the non-key fields and enables the button controls.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)

            Case "U"

                ReDim StrUnAuthInfo(2)
                ' Reads the first value of the page's stored query-string data and uses it as the
                ' menu id for the unauthorized-record lookup.
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

                ' The lookup key joins branch and customer with a pipe. For example, branch "001"
                ' and customer "C123" give "001|C123".
                StrBrId = TXTBrID.Text + "|" + TXTCusID.Text
                StrUnAuthInfo = FnGetUnAuthorizedId(StrMenuId, StrBrId)

                ' A first element of "-1" means the lookup returned a record id in element 1, and
                ' that id becomes the key sent in TBLCONTROLDEF. Any other result stores "-1" and
                ' sets IsFromPostBack.
                If StrUnAuthInfo(0) = "-1" Then
                    HDN_HDU_PK_ID.Value = StrUnAuthInfo(1)
                Else
                    HDN_HDU_PK_ID.Value = "-1"
                    ViewState("IsFromPostBack") = True
                End If

                FnToolBarActions(ToolTxt.Value, True)
            Case Else

                FnToolBarActions(ToolTxt.Value, True)
        End Select

    End Function

    ''' <summary>
    ''' Posts the current form to the manager. The function has no declared type, so it returns
    ''' Object, which holds the string status from element 0 of the reply.
    ''' </summary>
    Function FnSaveValues() ' Save Form Values
        FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr.

        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) ' Meta Data Modified Date Time

        Dim StrXmlIn(), RtnVal As String

        ' FnSetToDB receives the DataSet serialized with the ColnEntVar columns, along with the
        ' override flag. Element 1 of its reply is XML that is parsed back into dsFlds and fills
        ' StrRtnErrMsg, and element 0 is the status this method returns.
        StrXmlIn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
        objXmlMsg.FuncGetXMLString(StrXmlIn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) 'Get StrRtnErrMsg 

        RtnVal = StrXmlIn(0)
        ' Runs after the reply has been parsed, so it works on the DataSet as the manager returned
        ' it.
        FnExecuteTask(False)

        Return RtnVal

    End Function

    ''' <summary>
    ''' Fetches a record through FnFetchFrmDB using the same assign, stamp, send and parse steps as
    ''' FnSaveValues. The result is element 0 of the reply, and dsFlds is refreshed from element 1.
    ''' </summary>
    Function FnRetValues() As String ' Retrieve Records
        FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr.

        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) ' Meta Data Modified Date Time

        Dim StrXmlOut() As String
        Dim StrRtnVal As String

        StrXmlOut = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
        objXmlMsg.FuncGetXMLString(StrXmlOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) 'Get StrRtnErrMsg 
        StrRtnVal = StrXmlOut(0)

        FnExecuteTask(False)

        Return StrRtnVal

    End Function

    ''' <summary>
    ''' Same body as FnRetValues. Any difference in what comes back depends on the column and
    ''' control values in the DataSet at call time, such as the evOprtnTag column and HDU_PK_ID.
    ''' </summary>
    Function FnGetUnauthorised() As String ' Retrieve Unauthorised Records
        FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr.

        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) ' Meta Data Modified Date Time

        Dim StrXmlOut() As String
        Dim StrRtnVal As String

        StrXmlOut = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
        objXmlMsg.FuncGetXMLString(StrXmlOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) 'Get StrRtnErrMsg 
        StrRtnVal = StrXmlOut(0)

        FnExecuteTask(False)

        Return StrRtnVal

    End Function

    ''' <summary>
    ''' Same steps as FnRetValues, so the request shape is identical and only the DataSet contents
    ''' differ.
    ''' </summary>
    Function FnGetHistoryValues() As String ' Retrieve History Records
        FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr.

        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) ' Meta Data Modified Date Time

        Dim StrXmlOut() As String
        Dim StrRtnVal As String

        StrXmlOut = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
        objXmlMsg.FuncGetXMLString(StrXmlOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) 'Get StrRtnErrMsg 
        StrRtnVal = StrXmlOut(0)

        FnExecuteTask(False)

        Return StrRtnVal

    End Function

    ''' <summary>
    ''' Same steps as FnRetValues, again sending FnFetchFrmDB the current DataSet.
    ''' </summary>
    Function FnGetDraftValues() As String ' Retrieve Correction Records
        FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr.

        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) ' Meta Data Modified Date Time

        Dim StrXmlOut() As String
        Dim StrRtnVal As String

        StrXmlOut = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
        objXmlMsg.FuncGetXMLString(StrXmlOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) 'Get StrRtnErrMsg 
        StrRtnVal = StrXmlOut(0)

        FnExecuteTask(False)

        Return StrRtnVal

    End Function

    ''' <summary>
    ''' Same flow as the fetch methods, but sends the request through FnDeleteFrmDB. Element 0 of
    ''' the reply is returned as the status string.
    ''' </summary>
    Function FnDeleteValues() As String ' Update Record Status To Delete Status
        FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr.

        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) ' Meta Data Modified Date Time

        Dim StrXmlOut(), StrRtnVal As String

        StrXmlOut = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
        objXmlMsg.FuncGetXMLString(StrXmlOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) 'Get StrRtnErrMsg 
        StrRtnVal = StrXmlOut(0)

        FnExecuteTask(False)

        Return StrRtnVal

    End Function

    ''' <summary>
    ''' Rebuilds dsFlds from scratch and gives each table one empty row. Every other method reads
    ''' and writes only Rows(0).
    ''' </summary>
    Function FnInitDataset() ' Generate Dataset Structure || Add Required No. Of Tables, Columns To Dataset

        ' This local ColnEntVar shadows the page-level one passed to the XML helpers, so building
        ' columns here leaves that field unchanged.
        Dim ColnEntVar As DataColumnCollection
        Dim dtRow As DataRow

        ' 'add dataset to save apge fields data
        dsFlds = New DataSet
        dsFlds.DataSetName = "DETAIL"

        ' Add 'SAM_tCustDirectorAcctLink' Tables, Columns To Dataset
        dsFlds.Tables.Add("SAM_tCustDirectorAcctLink")
        ' The row is added before the columns, so columns added afterwards hold DBNull in that row
        ' until FnAssignToDataset fills them.
        dtRow = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
        dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dtRow)
        ColnEntVar = dsFlds.Tables("SAM_tCustDirectorAcctLink").Columns
        With ColnEntVar
            .Add("DBrID", Type.GetType("System.String"))
            .Add("BrID", Type.GetType("System.String"))
            .Add("DCusID", Type.GetType("System.String"))
            .Add("CusID", Type.GetType("System.String"))
            .Add("DirReln", Type.GetType("System.String"))
        End With

        dsFlds.Tables.Add("TBLCONTROL")
        dtRow = dsFlds.Tables("TBLCONTROL").NewRow()
        dsFlds.Tables("TBLCONTROL").Rows.Add(dtRow)
        ColnEntVar = dsFlds.Tables("TBLCONTROL").Columns
        With ColnEntVar
            .Add("GrdDirDetl_GrdXml", Type.GetType("System.String")) ' Grid XML Value.
            .Add("GrdDirDetl_TotXml", Type.GetType("System.String")) ' Total XML Value.
            .Add("GrdDirDetl_DelRows", Type.GetType("System.String")) ' Delete Rows Value.
            ' This is the only column typed Int32. It pairs with the "Int32" type name used when
            ' the value is read back in FnRetriveFromDs.
            .Add("GrdDirDetl_GridRecCnt", Type.GetType("System.Int32")) ' Grid Rec Count.
            .Add("Exist", Type.GetType("System.String"))
            .Add("HdnAddr", Type.GetType("System.String"))
            .Add("BusnsDt", Type.GetType("System.String"))
            .Add("HdnAddrRd", Type.GetType("System.String"))
        End With

        ' Add 'SAM_tDirectorDetl' Tables, Columns To Dataset
        dsFlds.Tables.Add("SAM_tDirectorDetl")
        dtRow = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
        dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dtRow)
        ColnEntVar = dsFlds.Tables("SAM_tDirectorDetl").Columns
        With ColnEntVar
            .Add("DirectorID", Type.GetType("System.String"))
            .Add("DirLName", Type.GetType("System.String"))
            .Add("DirCustID", Type.GetType("System.String"))
            .Add("CurrentWorth", Type.GetType("System.String"))
            .Add("Dateofvalue", Type.GetType("System.String"))
        End With

        ' Add 'SAM_tAddDetl' Tables, Columns To Dataset
        dsFlds.Tables.Add("SAM_tAddDetl")
        dtRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
        dsFlds.Tables("SAM_tAddDetl").Rows.Add(dtRow)
        ColnEntVar = dsFlds.Tables("SAM_tAddDetl").Columns
        With ColnEntVar
            .Add("ADDRESS", Type.GetType("System.String"))
        End With

        ' Add " TBLCONTROLDEF" Tables, Columns To Dataset...
        dsFlds.Tables.Add("TBLCONTROLDEF")
        dtRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
        dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtRow)
        ColnEntVar = dsFlds.Tables("TBLCONTROLDEF").Columns
        With ColnEntVar
            .Add("HDU_PK_ID", Type.GetType("System.String"))
        End With

        'Add "TBLOMTASK" Tables, Columns To Dataset
        dsFlds.Tables.Add("TBLOMTASK")
        dtRow = dsFlds.Tables("TBLOMTASK").NewRow()
        dsFlds.Tables("TBLOMTASK").Rows.Add(dtRow)
        ColnEntVar = dsFlds.Tables("TBLOMTASK").Columns
        With ColnEntVar
            .Add("CTLID", Type.GetType("System.String"))
            .Add("ENABLE", Type.GetType("System.String"))
            .Add("VISIBLE", Type.GetType("System.String"))
            .Add("READONLY", Type.GetType("System.String"))
            .Add("ROWHIDE", Type.GetType("System.String"))
            .Add("CLEARCTL", Type.GetType("System.String"))
            .Add("FOCUSTOCTRL", Type.GetType("System.String"))
        End With


    End Function

    ''' <summary>
    ''' Copies control values into row 0 of each table. A table left without rows, for example after
    ''' a reply replaced its contents, gets a new empty row first, so Rows(0) always exists.
    ''' </summary>
    Function FnAssignToDataset() ' Assign Form Control Values To Dataset For Posting To Org. Mgr

        Dim dtRow As DataRow

        Dim drSAM_tCustDirectorAcctLink As DataRow
        Dim drSAM_tDirectorDetl As DataRow
        Dim drSAM_tAddDetl As DataRow
        Dim drTBLCONTROLDEF As DataRow

        If (dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
            dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dtRow)
        End If
        drSAM_tCustDirectorAcctLink = dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows(0)
        With drSAM_tCustDirectorAcctLink
            .Item("DBrID") = DTXTBrID.Text.ToString
            .Item("BrID") = TXTBrID.Text.ToString
            .Item("DCusID") = DTXTCusID.Text.ToString
            .Item("CusID") = TXTCusID.Text.ToString
            ' DirReln comes from a hidden field but is stored with the key table, while
            ' FnClearCtls treats it as a non-key field.
            .Item("DirReln") = HDNDirReln.Value.ToString
        End With

        If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtRow)
        End If
        Dim drTBLCONTROL As DataRow = dsFlds.Tables("TBLCONTROL").Rows(0)
        With drTBLCONTROL
            ' The grid's XML, totals, deleted rows and record count travel as plain columns in
            ' TBLCONTROL rather than as tables of their own.
            .Item("GrdDirDetl_GrdXml") = GRDGrdDirDetl.GetGridXml
            .Item("GrdDirDetl_TotXml") = GRDGrdDirDetl.GetTotXml
            .Item("GrdDirDetl_DelRows") = GRDGrdDirDetl.GetDelRows
            .Item("GrdDirDetl_GridRecCnt") = GRDGrdDirDetl.GetRecCnt
            ' The checkbox state is converted by FnRtnBlnValue before it goes into a String
            ' column. FnSetBlnValue reverses this on the way back.
            .Item("Exist") = FnRtnBlnValue(CHKExist)
            .Item("HdnAddr") = HDNHdnAddr.Value.ToString
            .Item("BusnsDt") = HDNBusnsDt.Value.ToString
            .Item("HdnAddrRd") = HDNHdnAddrRd.Value.ToString
        End With

        If (dsFlds.Tables("SAM_tDirectorDetl").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
            dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dtRow)
        End If
        drSAM_tDirectorDetl = dsFlds.Tables("SAM_tDirectorDetl").Rows(0)
        With drSAM_tDirectorDetl
            .Item("DirectorID") = HDNDirectorID.Value.ToString
            .Item("DirLName") = HDNDirLName.Value.ToString
            .Item("DirCustID") = HDNDirCustID.Value.ToString
            .Item("CurrentWorth") = HDNCurrentWorth.Value.ToString
            .Item("Dateofvalue") = HDNDateofvalue.Value.ToString
        End With

        If (dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dtRow)
        End If
        drSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").Rows(0)
        With drSAM_tAddDetl
            ' The same hidden address value is stored twice, in TBLCONTROL.HdnAddr and here in
            ' SAM_tAddDetl.ADDRESS.
            .Item("ADDRESS") = HDNHdnAddr.Value.ToString
        End With

        If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtRow)
        End If
        drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
        With drTBLCONTROLDEF
            .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
        End With

        ' Only makes sure the task table has a row. Its contents are reset by ProcClearOMTaskDS
        ' rather than taken from controls.
        If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtRow)
        End If

        ProcClearOMTaskDS(dsFlds)

    End Function

    ''' <summary>
    ''' Mirror of FnAssignToDataset: fills the controls and the status-bar labels from row 0 of each
    ''' table. Each cell goes through FnChkDBNull with a type name, and missing rows are created
    ''' first.
    ''' </summary>
    Function FnRetriveFromDs() ' Retrieve Values From Dataset
        sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
        sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
        sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
        sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
        Dim dtRow As DataRow
        Dim drSAM_tCustDirectorAcctLink As DataRow
        Dim drSAM_tDirectorDetl As DataRow
        Dim drSAM_tAddDetl As DataRow
        Dim drTBLCONTROLDEF As DataRow

        If (dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
            dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dtRow)
        End If
        drSAM_tCustDirectorAcctLink = dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows(0)
        With drSAM_tCustDirectorAcctLink
            DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
            DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
            TXTCusID.Text = FnChkDBNull(.Item("CusID"), "String")
            HDNDirReln.Value = FnChkDBNull(.Item("DirReln"), "String")
        End With

        If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtRow)
        End If
        Dim drTBLCONTROL As DataRow = dsFlds.Tables("TBLCONTROL").Rows(0)
        With drTBLCONTROL
            GRDGrdDirDetl.GetGridXml = FnChkDBNull(.Item("GrdDirDetl_GrdXml"), "String")
            GRDGrdDirDetl.GetTotXml = FnChkDBNull(.Item("GrdDirDetl_TotXml"), "String")
            GRDGrdDirDetl.GetDelRows = FnChkDBNull(.Item("GrdDirDetl_DelRows"), "String")
            ' Read with the "Int32" type name to match the column's type. All the other cells here
            ' are read as "String".
            GRDGrdDirDetl.GetRecCnt = FnChkDBNull(.Item("GrdDirDetl_GridRecCnt"), "Int32")
            FnSetBlnValue(CHKExist, FnChkDBNull(.Item("Exist"), "String"))
            ' Set here from TBLCONTROL.HdnAddr, then overwritten from SAM_tAddDetl.ADDRESS further
            ' down. If the two differ, say "A" and "B", the field ends up as "B".
            HDNHdnAddr.Value = FnChkDBNull(.Item("HdnAddr"), "String")
            HDNBusnsDt.Value = FnChkDBNull(.Item("BusnsDt"), "String")
            HDNHdnAddrRd.Value = FnChkDBNull(.Item("HdnAddrRd"), "String")
        End With

        If (dsFlds.Tables("SAM_tDirectorDetl").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
            dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dtRow)
        End If
        drSAM_tDirectorDetl = dsFlds.Tables("SAM_tDirectorDetl").Rows(0)
        With drSAM_tDirectorDetl
            HDNDirectorID.Value = FnChkDBNull(.Item("DirectorID"), "String")
            HDNDirLName.Value = FnChkDBNull(.Item("DirLName"), "String")
            HDNDirCustID.Value = FnChkDBNull(.Item("DirCustID"), "String")
            HDNCurrentWorth.Value = FnChkDBNull(.Item("CurrentWorth"), "String")
            HDNDateofvalue.Value = FnChkDBNull(.Item("Dateofvalue"), "String")
        End With

        If (dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dtRow)
        End If
        drSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").Rows(0)
        With drSAM_tAddDetl
            HDNHdnAddr.Value = FnChkDBNull(.Item("ADDRESS"), "String")
        End With

        If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtRow)
        End If
        drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
        With drTBLCONTROLDEF
            HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
        End With

        If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then ' Add 
            dtRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtRow)
        End If
        ' Runs last, after every control has been filled, and passes the whole DataSet, including
        ' the task table, to FnGetOMTaskGroup.
        FnGetOMTaskGroup(dsFlds)

    End Function

    Function FnClearParentFrmCtls()

        ' Clear Parent Form Non-Key Fields

    End Function

    ''' <summary>
    ''' Clears the grid, the checkbox and every hidden field, including the pending-record id and
    ''' DirReln. The branch and customer text boxes are cleared only by FnClearParentFrmKeyCtls.
    ''' </summary>
    Function FnClearCtls() ' Clear Form Non-Key Fields
        GRDGrdDirDetl.ClearGrid()
        FnSetBlnValue(CHKExist, False)
        HDNDirectorID.Value = ""
        HDNDirLName.Value = ""
        HDNDirCustID.Value = ""
        HDNHdnAddr.Value = ""
        HDNDirReln.Value = ""
        HDNCurrentWorth.Value = ""
        HDNDateofvalue.Value = ""
        HDNBusnsDt.Value = ""
        HDNHdnAddrRd.Value = ""
        HDN_HDU_PK_ID.Value = ""

    End Function

    ''' <summary>
    ''' Clears both the text boxes and their matching DTXT controls for branch and customer.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()

        ' Clear Parent Form Key Fields
        DTXTBrID.Text = ""
        TXTBrID.Text = ""
        DTXTCusID.Text = ""
        TXTCusID.Text = ""

    End Function

    Function FnClearKeyCtls() ' Clear Form Key Fields

    End Function

    ''' <summary>
    ''' Both branches make the same check. Focus moves to the address control only when it is
    ''' enabled; otherwise focus is left where it is.
    ''' </summary>
    Function FnFocusToFirstCtl() ' Set Focus To First Editable Control
        If IsChildPage Then

            If ADDADDRESS.Disabled = False Then
                SetFocus("ADDADDRESS")
            End If
        Else

            If ADDADDRESS.Disabled = False Then
                SetFocus("ADDADDRESS")
            End If

        End If

    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) ' Enable Or Disable Form Non-Key Fields Based On "Enabled" Boolean Property

    End Function

    ''' <summary>
    ''' ADDADDRESS is an HTML control with a Disabled property rather than Enabled, so the flag is
    ''' inverted for it.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean) ' Enable Or Disable Form Non-Key Fields Based On "Enabled" Boolean Property
        GRDGrdDirDetl.Enabled = Enabled
        CHKExist.Enabled = Enabled
        ADDADDRESS.Disabled = Not Enabled

    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) ' Enable Or Disable Form Non-Key Fields Based On "Enabled" Boolean Property

    End Function

    ''' <summary>
    ''' Only the address control is toggled here. The grid and checkbox are handled in FnEnableCtls.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean) ' Enable Or Disable Form Non-Key Fields Based On "Enabled" Boolean Property

        ADDADDRESS.Disabled = Not Enabled
    End Function

    ''' <summary>
    ''' Toggles only the two TXT key boxes. Their DTXT counterparts are left as they are.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) ' Enable Or Disable Form Key Fields Based On "Enabled" Boolean Property
        TXTBrID.Enabled = Enabled
        TXTCusID.Enabled = Enabled
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean) ' Enable Or Disable Form Key Fields Based On "Enabled" Boolean Property

    End Function

#End Region

End Class
