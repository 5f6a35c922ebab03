Option Strict Off
Option Explicit On

Imports WELNONOFRW.FRW
Imports System.IO
Imports System.Data
Imports System.Data.OleDb

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

#If False Then
    Private Property strXmlmsg As String()
#End If

#Region ""
    'CREATE THE TABLE(S) IN THE DATASET TO WHICH THE DATA FROM THE SCREEN FIELDS IS TO BE POPULATED
    Public Function FnInitDataset() 'ADD FIELDS THAT ARE REQUIRED ADDITIONALY TO THE ROOT METHOD
        Try
            dsFlds = New DataSet
            Dim drNew As DataRow
            Dim dcNew As DataColumnCollection

            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tECSAdv")
            drNew = dsFlds.Tables("SAM_tECSAdv").NewRow()
            dsFlds.Tables("SAM_tECSAdv").Rows.Add(drNew)

            dcNew = dsFlds.Tables("SAM_tECSAdv").Columns
            With dcNew
                .Add("DPurpose", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("FilePath", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            drNew = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drNew)

            dcNew = dsFlds.Tables("TBLCONTROL").Columns
            With dcNew
                .Add("BtnUpload", Type.GetType("System.String"))
                .Add("Grid_ECS", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            drNew = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNew)

            dcNew = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcNew
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLOMTASK")
            drNew = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drNew)

            dcNew = dsFlds.Tables("TBLOMTASK").Columns
            With dcNew
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function

    'POPULATE THE DATASET TABLE(S) WITH VALUE(S)
    Public Function FnAssignToDataset()
        Try

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow()
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = DCBOPurpose.Text.ToString()
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString()
                .Item("FilePath") = Fil_ECS1.FileName.ToString()
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Grid_ECS") = ds.GetXml()
            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                .Item("URL") = HDN_URL.Value.ToString()
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
                .Item("DisableAll") = HDNDisableAll.Value.ToString()
            End With


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    'RETRIVE THE VALUE(S) FROM THE DATASET TABLE(S)
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow()
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                CBOPurpose.ClearSelection()


                CBOPurpose.Items.FindByValue(FnChkDBNull(.Item("Purpose"), "String")).Selected = True
                If Me.ViewState("FLAG") <> "1" Then
                    DCBOPurpose.Text = FnChkDBNull(.Item("DPurpose"), "String")
                End If
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                If ToolTxt.Value = "" Then

                End If
                Dim ds As DataSet
                If FnChkDBNull(.Item("Grid_ECS"), "String") <> "" Then

                    btnHidden.Value = FnChkDBNull(.Item("Grid_ECS"), "String")
                    If Me.ViewState("FLAG") <> "1" Then
                        btnHidden.Value = Replace(btnHidden.Value, "T00:00:00+05:30", "")
                        ds = objTdll.FnXMLToDS(btnHidden.Value, "")
                        If ToolTxt.Value <> "A" And ToolTxt.Value <> "R" Then

                        End If
                    End If
                End If
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region ""

    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    'CLEAR NON KEY FIELD CONTROLS 
    Public Function FnClearCtls()
        Try
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            DCBOPurpose.Text = ""

        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try


        Catch
            Throw
        End Try
    End Function

    'CLEAR KEY FIELD CONTROLS
    Public Function FnClearKeyCtls()
        Try

            DCBOPurpose.Text = ""
            CBOPurpose.ClearSelection()

        Catch
            Throw
        End Try
    End Function

    'FOCUS FIRST CONTROL ON GOT FOCUS 
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    'ENABLE CONTROLS IN THE PARENT FORM WHICH CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER'
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    'ENABLE CONTROLS IN THE CHILD FORM WHICH ARE POSTED TO PARENT PAGE.THESE CONTROLS CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER'
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    'ENABLE BUTTONS IN THE PARENT FORM WHICH CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER'
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    'ENABLE BUTTON IN THE CHILD FORM WHICH ARE POSTED TO PARENT PAGE.THESE BUTTONS CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER'
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

            BTNBtnGen.Disabled = True
            BTNBtnSubmit.Disabled = True


        Catch
            Throw
        End Try
    End Function

    'ENABLE KEY FIELDS IN PARENT FORM
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    'ENABLE CONTROLS IN THE CHILD FORM WHICH ARE POSTED TO PARENT PAGE.THESE CONTROLS CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CBOPurpose.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function

    'ENABLE SUBKEY FIELDS IN PARENT FORM(ONLY IN MULTI ACCESS)
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''''ENABLE CONTROLS IN THE CHILD FORM WHICH ARE POSTED TO PARENT PAGE.THESE CONTROLS CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    'ENABLE NON KEY FIELDS IN PARENT FORM(ONLY IN MULTI ACCESS)
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''''ENABLE CONTROLS IN THE CHILD FORM WHICH ARE POSTED TO  PARENT PAGE.THESE CONTROLS CAN ALSO BE IN THE GROUP BOX OR OTHER CONTAINER'
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''''ASSIGN OR RETRIVE A VALUE FROM HIDDEN CONTROLS FOR FURTHER PROCESSING
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            Else

            End If
        Catch
            Throw
        End Try
    End Function

    'CLEARS COLUMN VALUES IN DATASET 

    Public Function FnClearDataset()
        Try

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow()
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = ""
                .Item("Purpose") = ""
                .Item("FilePath") = ""


            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("BtnUpload") = ""

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try



            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)

            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))

            End If

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            If IsSetFocus = True Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If CBOPurpose.Enabled Then
                    SetFocus("CBOPurpose")
                End If
            Else
                If CBOPurpose.Enabled Then
                    SetFocus("CBOPurpose")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteValues()
        Try
            Dim arrMessage(1) As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            arrMessage = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((arrMessage(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrMessage(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Public Function FnPrintValues()
        Try

            Dim arrMessage(1) As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            arrMessage = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((arrMessage(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrMessage(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    'Process for getting validation value from ui or pb 
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMessage() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride, False)
            objXmlMsg.FuncGetXMLString((arrMessage(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrMessage(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Public Function FnPageInitFuncs() As String
        Try

            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrMessage() As String = (objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride))
            objXmlMsg.FuncGetXMLString((arrMessage(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrMessage(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    'EACH FN IS PRECEDED BY | OP PIPE CHARACTER
    ' FNNAME
    '('CTL_NAME','FN_NAME');
    '|FNNAME('CTL_NAME','FN_NAME');
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try


            Dim tasks() As String
            Dim i, cnt As Integer
            tasks = Split(Value, "|")
            cnt = tasks.Length - 1

            For i = 0 To cnt
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & tasks(i) & "');"
                Else
                    Me.FnExeCuteServerTasks(tasks(i))
                End If

            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim lscript As String

                lscript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", lscript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", lscript)
                End If
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                Me.AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try

    End Function
    Public Function FnXMLforCaption() As String
        Try

            Dim strXML As New System.Text.StringBuilder

            strXML.Append("<DETAIL> ")
            strXML.Append("  <Table>")
            strXML.Append("    <PageCtlName>BtnUpload</PageCtlName>")
            strXML.Append("    <PageCtlCaption>Upload</PageCtlCaption>")
            strXML.Append("  </Table>")

            strXML.Append("  <Table>")
            strXML.Append("    <PageCtlName>FilePath</PageCtlName>")
            strXML.Append("    <PageCtlCaption>FilePath</PageCtlCaption>")
            strXML.Append("  </Table>")
            strXML.Append("  <Table>")

            strXML.Append("    <PageCtlName>PGCaption</PageCtlName>")
            strXML.Append("    <PageCtlCaption>ECS Upload</PageCtlCaption>")
            strXML.Append("  </Table>")

            strXML.Append("  <Table>")
            strXML.Append("    <PageCtlName>Purpose</PageCtlName>")
            strXML.Append("    <PageCtlCaption>Cycle ID</PageCtlCaption>")
            strXML.Append("  </Table>")
            strXML.Append("</DETAIL>")


            Return strXML.ToString

        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

    Private Function FnExcelConnectionString(ByVal Provider As String, ByVal DataSource As String, ByVal ExtendedProperties As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = Provider
        builder.DataSource = DataSource
        builder("Extended Properties") = ExtendedProperties
        Return builder.ConnectionString
    End Function

    Private Sub BTNBtnGen_ServerClick(sender As Object, e As EventArgs) Handles BTNBtnGen.ServerClick
        If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then

            Dim lscript As String
            lscript = "<SCRIPT language='javascript'>alert('Enter valuedate,CycleID');</SCRIPT>"
            RegisterStartupScript("CloseMenu", lscript)
            BTNBtnGen.Disabled = False
            Exit Sub
        Else


            connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", Convert.ToString(Session("filelocation")), "Excel 12.0;HDR=Yes;IMEX=2")

            Dim PSourcePath As String = Convert.ToString(Session("filelocation"))


            Dim PDestinationFilePath As String = Session("filename")
            flag = Session("flag")
            CycleId = CBOPurpose.SelectedItem.Value.ToString
            valuedt = TTDValuedt.Text
            If flag = "1" Then
                connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", PSourcePath, "Excel 8.0;HDR=Yes;IMEX=2")
            ElseIf flag = "-1" Then
                connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", PSourcePath, "Excel 12.0;HDR=Yes;IMEX=2")
                flag1 = "-1"
            End If
            Dim conn As OleDbConnection = New OleDbConnection(connectionString)
            cmd.CommandType = CommandType.Text
            cmd.Connection = conn
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(cmd)

            Try
                conn.Open()

                Dim dt As DataTable = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
                Dim SheetName As String = dt.Rows(0).Item("Table_Name").ToString()
                cmd.CommandText = "Select [AcctID],[FromDt],[ToDt] from [" & SheetName & "]  where   [AcctID]<>" & "Null" & " OR [FromDt]<>" & "Null" & " OR [ToDt]<>" & "Null" & ""
                da.SelectCommand = cmd

                da.Fill(dtExcelRecords)
                da.Fill(ds)

                FnAssignToDataset()
                FnRetriveFromDs()
                strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", blnAllowOverride, False)

                Dim strResult() As String

                strResult = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), PSourcePath, flag, PDestinationFilePath)

                If CDbl(strResult(0)) = -1 Then
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                Else
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)

                End If


                FnClearCtls()
                FileToDelete = Session("filelocation")
                conn.Close()

            Catch ex As Exception
                ExceptionManager.Publish(ex)
                conn.Close()
                FileToDelete = Session("filelocation")

                Dim lscript As String
                lscript = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                RegisterStartupScript("CloseMenu", lscript)

            End Try

        End If
        If File.Exists(FileToDelete) Then
            File.Delete(FileToDelete)
        End If
    End Sub

End Class
