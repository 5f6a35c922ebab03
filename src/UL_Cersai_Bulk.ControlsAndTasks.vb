Imports TTUtils
Imports System
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.File
Imports System.Linq
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Math
Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page
    
    Function FnDeleteValues() As String
        Dim ReturnValue() As String
        Dim ReturnAsCustom As String

        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Call Delete Procedure
            
            ReturnValue = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ReturnAsCustom = ReturnValue(0)
            'END of Call Delete Procedure

            FnExecuteTask()
            Return ReturnAsCustom
        Catch
            Throw
        End Try
    End Function

    Function FnInitDataset()
        Dim Tbl As DataColumnCollection
        Dim NewRow As DataRow

        Try

            'Create DataSet
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("SAM_tECSAdv")
            NewRow = dsFlds.Tables("SAM_tECSAdv").NewRow
            dsFlds.Tables("SAM_tECSAdv").Rows.Add(NewRow)

            'Add Columns
            Tbl = dsFlds.Tables("SAM_tECSAdv").Columns
            With Tbl
                .Add("DPurpose", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("FilePath", Type.GetType("System.String"))
            End With


            dsFlds.Tables.Add("TBLCONTROL")
            NewRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)

            'Add Columns
            Tbl = dsFlds.Tables("TBLCONTROL").Columns
            With Tbl
                .Add("BtnUpload", Type.GetType("System.String"))
                .Add("Grid_ECS", Type.GetType("System.String"))
            End With


            dsFlds.Tables.Add("TBLCONTROLDEF")
            NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)

            'Add Columns
            Tbl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With Tbl
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With


            dsFlds.Tables.Add("TBLOMTASK")
            NewRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)

            'Add Columns
            Tbl = dsFlds.Tables("TBLOMTASK").Columns
            With Tbl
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

    Function FnAssignToDataset()
        Dim NewRow As DataRow

        Try
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(NewRow)
            End If

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = DCBOPurpose.Text.ToString
            End With

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString
            End With

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("FilePath") = Fil_ECS1.FileName.ToString
            End With


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)
            End If
            
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Grid_ECS") = ds.GetXml()
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)
            End If
            
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    Function FnRetriveFromDs()
        Dim NewRow As DataRow
        Dim tempDS As DataSet
        Try
            
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim OneRecRow As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                OneRecRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(OneRecRow)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)

                CBOPurpose.ClearSelection()
                CBOPurpose.Items.FindByValue(FnChkDBNull(.Item("Purpose"), "String")).Selected = True

                If ViewState("FLAG") <> "1" Then
                    DCBOPurpose.Text = FnChkDBNull(.Item("DPurpose"), "String")
                End If
            End With
            
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)
            End If
            
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                If ToolTxt.Value = "" Then
                End If
                If FnChkDBNull(.Item("Grid_ECS"), "String") <> "" Then
                    btnHidden.Value = FnChkDBNull(.Item("Grid_ECS"), "String")
                    If ViewState("FLAG") <> "1" Then
                        btnHidden.Value = Strings.Replace(btnHidden.Value, "T00:00:00+05:30", "")
                        tempDS = objTdll.FnXMLToDS(btnHidden.Value, "")
                        If ToolTxt.Value <> "A" And ToolTxt.Value <> "R" Then
                        End If
                    End If
                End If
            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If
            FnGetOMTaskGroup(dsFlds)        ' To get the Task Names from DataSet and stored in a String Array    
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearCtls()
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

    Function FnClearParentFrmKeyCtls()
        Try
            
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            DCBOPurpose.Text = ""
            CBOPurpose.ClearSelection()
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
            Else
            End If

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

            BTNBtnGen.Disabled = True
            BTNBtnSubmit.Disabled = True

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CBOPurpose.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If

        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset()
        Dim NewRow As DataRow

        Try

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(NewRow)
            End If

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = ""
                .Item("Purpose") = ""
                .Item("FilePath") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("BtnUpload") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If
            ProcClearOMTaskDS(dsFlds)
                        

        Catch
            Throw
        End Try
    End Function

    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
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

            If IsSetFocus Then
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

    Function FnFocusToFirstKCtl()

        Try
            If IsChildPage Then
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

    Function FnExecuteValues()
        Dim ReturnValue() As String
        Dim ReturnAsCustom As Object
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Call Execute Procedure
            ReturnValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ReturnAsCustom = ReturnValue(0)
            'END of Call Execute Procedure
            FnExecuteTask()
            Return ReturnAsCustom

        Catch
            Throw
        End Try
    End Function

    Function FnPrintValues()
        Dim ReturnValue() As String
        Dim ReturnAsCustom As Object
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Call Print Procedure
            ReturnValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            
            'End Procedure
            objXmlMsg.FuncGetXMLString(ReturnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ReturnAsCustom = ReturnValue(0)
            'END of Call Print Procedure
            FnExecuteTask()
            Return ReturnAsCustom

        Catch
            Throw
        End Try
    End Function

    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim ReturnAsCustom As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Call UIEvent Procedure
            Dim ReturnValue() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride, False)
            objXmlMsg.FuncGetXMLString(ReturnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ReturnAsCustom = ReturnValue(0)
            'END of Call UIEvent Procedure
            FnExecuteTask()
            Return ReturnAsCustom
        Catch
            Throw
        End Try
    End Function

    Function FnPageInitFuncs() As String
        Dim ReturnAsCustom As String
        Try            

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Call PageInit Procedure
            
            Dim ReturnValue() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ReturnAsCustom = ReturnValue(0)

            'END of Call PageInit Procedure
            FnExecuteTask()
            Return ReturnAsCustom
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        ' Splits task names for individual functions and add a combination of the 
        ' item1 of array and FnExecuteServerTasks()function
        Dim i, j As Integer
        Dim strArr() As String
        Dim FnString As String

        Try
            strArr = Split(Value, "|")
            j = strArr.Length - 1

            For i = 0 To j
                If FnName <> "" Then
                    FnString = FnString & FnName & "('" & strArr(i) & "');"
                Else
                    Call FnExeCuteServerTasks(strArr(i))
                End If
            Next

            Return FnString
        Catch
            Throw
        End Try
    End Function


    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim ScriptString As String
        Try            
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            
            If ViewState("ScrTaskName") <> "" Then
                ScriptString = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                If Not (IsFromPB) Then
                    RegisterStartupScript("ExecuteTask", ScriptString)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScriptString)
                End If
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  " & _
                  " <Table>    " &
                "<PageCtlName>BtnUpload</PageCtlName>    <PageCtlCaption>Upload</PageCtlCaption>  " &
                  "</Table>  " &
                  "<Table>    " &
                "<PageCtlName>FilePath</PageCtlName>    <PageCtlCaption>FilePath</PageCtlCaption>  " &
                  "</Table>  " &
                  "<Table>    " &
                "<PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>ECS Upload</PageCtlCaption>  " &
                  "</Table>  " &
                  "<Table>    " &
                "<PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Cycle ID</PageCtlCaption>  " &
                  "</Table></DETAIL>"


            Return FnXMLforCaption

        Catch
            Throw
        End Try
    End Function

    'Insert Task Here
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
            
    End Function

    'End of Inserting Task

    Private Function FnExcelConnectionString(ByVal Provider As String, ByVal DataSource As String, ByVal ExtendedProperties As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = Provider
        builder.DataSource = DataSource
        builder("Extended Properties") = ExtendedProperties
        Return builder.ConnectionString
    End Function


    Private Sub BTNBtnGen_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnGen.ServerClick
        Dim ResourcestrMessage As String
        Dim oleExcelConnection As OleDbConnection
        If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then
            ResourcestrMessage = "<SCRIPT language='javascript'>alert('Enter valuedate,CycleID');</SCRIPT>"
            RegisterStartupScript("CloseMenu", ResourcestrMessage)
            BTNBtnGen.Disabled = False
        Else
            connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", Convert.ToString(Session("filelocation")), "Excel 12.0;HDR=Yes;IMEX=2")
            Dim filename, targetFolder As String
            targetFolder = Convert.ToString(Session("filelocation"))
            filename = Session("filename")
            flag = Session("flag")
            CycleId = CBOPurpose.SelectedItem.Value.ToString
            valuedt = TTDValuedt.Text
            If flag = "1" Then
                connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", targetFolder, "Excel 8.0;HDR=Yes;IMEX=2")
            ElseIf flag = "-1" Then
                connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.8.0", targetFolder, "Excel 12.0;HDR=Yes;IMEX=2")
                flag1 = "-1"
            End If
            oleExcelConnection = New OleDbConnection(connectionString)
            cmd.CommandType = CommandType.Text
            cmd.Connection = oleExcelConnection
            Dim dataAdapter As New OleDbDataAdapter(cmd)

            Try
                oleExcelConnection.Open()
                ' Fills  the Dataset from the Excelsheet
                Dim dtSheet As DataTable = oleExcelConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
                Dim sheet1 As String = dtSheet.Rows(0)("Table_Name").ToString
                cmd.CommandText = "Select [AcctID],[FromDt],[ToDt] from [" & sheet1 & "]  where" + _
                       "   [AcctID]<>Null OR [FromDt]<>Null OR [ToDt]<>Null"
                dataAdapter.SelectCommand = cmd

                dataAdapter.Fill(dtExcelRecords)

                dataAdapter.Fill(ds)



                FnAssignToDataset()
                FnRetriveFromDs()

                'Call Gen Procedure
                strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", blnAllowOverride, False)
                'End of Gen Procedure
                Dim ReturnValue() As String = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), targetFolder, flag, filename)
                If CDbl(ReturnValue(0)) = -1 Then
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                    Call FnShowMsgPage("N", False)
                Else
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                End If
                FnClearCtls()

                FileToDelete = Session("filelocation")

                oleExcelConnection.Close()
            Catch ex As Exception
                ExceptionManager.Publish(ex)
                oleExcelConnection.Close()
                FileToDelete = Session("filelocation")
                Dim Alert As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                RegisterStartupScript("CloseMenu", Alert)
            End Try
        End If


        If (System.IO.File.Exists(FileToDelete)) Then
            System.IO.File.Delete(FileToDelete)
        End If

    End Sub


End Class
