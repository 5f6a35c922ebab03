#Region " Namespace Section "

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls.HtmlControl
Imports System.Data.Common
Imports System.Web.UI.HtmlControls

#End Region

Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page

#Region " Page Functions "

#Region "XML Functions"

  Public Function FnDeleteValues() As String
    Try
      Dim arrMsg() As String

      FnAssignToDataset()
      FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
      '***Set Values from form to Dataset

      '***Call Back End
      arrMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
                                                          blnAllowOverride)
      '***Check Messages

      objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

      Return arrMsg(0)

    Catch
      Throw
    End Try
  End Function

  Public Function FnInitDataset()
    Try
      Dim dr As DataRow
      Dim dc As DataColumnCollection

      dsFlds = New DataSet
      '***Initialisation of the Filed Dataset
      dsFlds.DataSetName = "DETAIL"
      dsFlds.Tables.Add("SAM_tECSAdv")
      dr = dsFlds.Tables("SAM_tECSAdv").NewRow
      dsFlds.Tables("SAM_tECSAdv").Rows.Add(dr)
      dc = dsFlds.Tables("SAM_tECSAdv").Columns
      With dc
        .Add("DPurpose", Type.GetType("System.String"))
        .Add("Purpose", Type.GetType("System.String"))
        .Add("FilePath", Type.GetType("System.String"))

      End With

      dsFlds.Tables.Add("TBLCONTROL")
      dr = dsFlds.Tables("TBLCONTROL").NewRow
      dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
      dc = dsFlds.Tables("TBLCONTROL").Columns
      With dc
        .Add("BtnUpload", Type.GetType("System.String"))
          .Add("Grid_ECS", System.Type.GetType("System.String"))

      End With

      dsFlds.Tables.Add("TBLCONTROLDEF")
      dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
      dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
      dc = dsFlds.Tables("TBLCONTROLDEF").Columns
      With dc
        .Add("HDU_PK_ID", Type.GetType("System.String"))
        .Add("URL", Type.GetType("System.String"))
        .Add("DynTlBrChange", Type.GetType("System.String"))
        .Add("DisableAll", Type.GetType("System.String"))
      End With

      dsFlds.Tables.Add("TBLOMTASK")
      dr = dsFlds.Tables("TBLOMTASK").NewRow
      dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
      dc = dsFlds.Tables("TBLOMTASK").Columns
      With dc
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

  Public Function FnAssignToDataset()
    Try
      Dim dr As DataRow

      If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
        dr = dsFlds.Tables("SAM_tECSAdv").NewRow
        dsFlds.Tables("SAM_tECSAdv").Rows.Add(dr)
      End If

      With dsFlds.Tables("SAM_tECSAdv").Rows(0)
        .Item("DPurpose") = DCBOPurpose.Text.ToString
        .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString
        .Item("FilePath") = Fil_ECS1.FileName.ToString

      End With
      If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLCONTROL").NewRow
        dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
      End If

      With dsFlds.Tables("TBLCONTROL").Rows(0)

        .Item("Grid_ECS") = ds.GetXml

      End With

      If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
        dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
      End If

      With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
        .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
        .Item("URL") = HDN_URL.Value.ToString
        .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
        .Item("DisableAll") = HDNDisableAll.Value.ToString
      End With

      If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLOMTASK").NewRow
        dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
      End If

      ProcClearOMTaskDS(dsFlds)

    Catch
      Throw
    End Try
  End Function

  Public Function FnRetriveFromDs()
    Try
      Dim dr As DataRow
      Dim dsTemp As DataSet

      sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
      '***Get Values from Dataset to the Form controls
      sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
      sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
      sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

      If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
        dr = dsFlds.Tables("SAM_tECSAdv").NewRow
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
        dr = dsFlds.Tables("TBLCONTROL").NewRow
        dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
      End If


      With dsFlds.Tables("TBLCONTROL").Rows(0)
        If ToolTxt.Value = "" Then
        End If

        If FnChkDBNull(.Item("Grid_ECS"), "String") <> "" Then
          btnHidden.Value = FnChkDBNull(.Item("Grid_ECS"), "String")
          If Me.ViewState("FLAG") <> "1" Then
            btnHidden.Value = Replace(btnHidden.Value, "T00:00:00+05:30", "")

            dsTemp = objTdll.FnXMLToDS(btnHidden.Value, "")
            If Not ToolTxt.Value = "A" And Not ToolTxt.Value = "R" Then
            End If

          End If
        End If
      End With

      If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
        dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
      End If

      With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

        HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
        HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
        HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
        HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
      End With

      If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLOMTASK").NewRow
        dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
      End If

      FnGetOMTaskGroup(dsFlds)
    Catch
      Throw
    End Try
  End Function

  Public Function FnClearParentFrmCtls()

    Try

    Catch
      Throw
    End Try
  End Function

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

  Public Function FnClearKeyCtls()
    Try

      DCBOPurpose.Text = ""
        CBOPurpose.ClearSelection()
    Catch
      Throw
    End Try
  End Function

  Public Function FnFocusToFirstCtl()
    Try

      If IsChildPage Then

      Else

      End If
    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
    Try
      BTNBtnGen.Disabled = True
      BTNBtnSubmit.Disabled = True

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
    Try

      CBOPurpose.Enabled = Enabled

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function

  Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
    Try
      If SetXml Then
        Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
      End If

    Catch
      Throw
    End Try
  End Function

  Public Function FnClearDataset()
    Try
      Dim dr As DataRow

      If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
        dr = dsFlds.Tables("SAM_tECSAdv").NewRow
        dsFlds.Tables("SAM_tECSAdv").Rows.Add(dr)
      End If

      With dsFlds.Tables("SAM_tECSAdv").Rows(0)
        .Item("DPurpose") = ""
        .Item("Purpose") = ""
        .Item("FilePath") = ""
      End With

      If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLCONTROL").NewRow
        dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
      End If

      With dsFlds.Tables("TBLCONTROL").Rows(0)
        .Item("BtnUpload") = ""
      End With

      If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
        dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
      End If

      With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
        .Item("HDU_PK_ID") = ""
        .Item("URL") = ""
        .Item("DynTlBrChange") = ""
        .Item("DisableAll") = ""
      End With

      If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
        dr = dsFlds.Tables("TBLOMTASK").NewRow
        dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
      End If

      ProcClearOMTaskDS(dsFlds)
    Catch
      Throw
    End Try
  End Function

#End Region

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
        FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
        FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
      End If
      FnEnableCtls(ShwNonKeyflds)
      FnEnableSubCtls(ShwNonKeyflds)
      FnEnableKeyCtls(Not ShwNonKeyflds)
      FnEnableSubKeyCtls(Not ShwNonKeyflds)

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

  Public Function FnFocusToFirstKCtl()
    Try
      ' ************* Set Focus on the First Key Control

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


#Region " Events Return Functions "


  Public Function FnExecuteValues()
    Dim arrMsg() As String

    Try
      FnAssignToDataset() '*Set Values from form to Dataset
      FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

      '***Check Messages


      arrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
      objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

      Return arrMsg(0)
    Catch
      Throw
    End Try
  End Function

  Public Function FnPrintValues()
    Dim arrMsg() As String


    Try
      FnAssignToDataset() '*Set Values from form to Dataset
      FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

      '***Check Messages


      arrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
      objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

      Return arrMsg(0)
    Catch
      Throw
    End Try

  End Function

  Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
    Dim arrMsg() As String

    Try
      FnAssignToDataset() '*Set Values from form to Dataset
      FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

      arrMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
                                       CtlName, EventName, blnAllowOverride, False)

      '***Check Messages


      objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

      Return arrMsg(0)
    Catch
      Throw
    End Try
  End Function

  Public Function FnPageInitFuncs() As String
    Dim arrMsg() As String
    Try

      FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

      arrMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
                                                                             blnAllowOverride)

      objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

      Return arrMsg(0)
    Catch
      Throw
    End Try
  End Function

  Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
    Dim arrstr() As String
    Dim intCntr As Integer
    Dim uplimit As Integer
    Dim strTask As String
    Try
      arrstr = Split(Value, "|")
      uplimit = arrstr.Length - 1
      For intCntr = 0 To uplimit
        If Not FnName = "" Then
          strTask = strTask & FnName & "('" & arrstr(intCntr) & "');"
        Else
          FnExeCuteServerTasks(arrstr(intCntr))
        End If
      Next
      Return strTask
    Catch
      Throw
    End Try
  End Function

  Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
    Try

      Dim TskStr As String
      ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
      If ViewState("ScrTaskName") <> "" Then
        TskStr = "<SCRIPT language='javascript'>" & _
                              FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & _
                              "</SCRIPT>"
        If Not IsFromPB Then
          RegisterStartupScript("ExecuteTask", TskStr)
        Else
          RegisterStartupScript("DefaultExecuteTask", TskStr)
        End If
        FnSplitTaskGrp(ViewState("ScrTaskName"), "")
        '***Execute the Function for Server Tasks
        AsgnEntColintoStorage()
      End If
    Catch
      Throw
    End Try
  End Function

#End Region

#Region " Other Functions "

  Public Function FnXMLforCaption() As String
    Try
      Return "<DETAIL>   " & _
          "<Table>    <PageCtlName>BtnUpload</PageCtlName>    <PageCtlCaption>Upload</PageCtlCaption>  </Table>  " & _
          "<Table>    <PageCtlName>FilePath</PageCtlName>    <PageCtlCaption>FilePath</PageCtlCaption>  </Table>  " & _
          "<Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>ECS Upload</PageCtlCaption>  </Table>  " & _
          "<Table>    <PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Cycle ID</PageCtlCaption>  </Table></DETAIL>"

    Catch
      Throw
    End Try
  End Function
  Private Function FnExeCuteServerTasks(ByVal TaskName As String)

  End Function

  Private Function FnExcelConnString(ByVal Provider As String, ByVal DataSource As String, ByVal ExtProps As String) As String
      Dim csb As New OleDbConnectionStringBuilder
      csb.Provider = Provider
      csb.DataSource = DataSource
      csb("Extended Properties") = ExtProps
      Return csb.ConnectionString
  End Function

  Private Sub BTNBtnGen_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnGen.ServerClick

      Dim SourceFilePath As String
      Dim DestFilePath As String
      Dim ExcelFilePath, strFileName As String
      Dim OleExcelConn As OleDbConnection
      Dim excelAdapter As OleDbDataAdapter
      Dim excelSheet As String

      
      If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then
       
          Dim StrJavaScript As String
          StrJavaScript = "<SCRIPT language='javascript'>alert('Enter valuedate,CycleID');</SCRIPT>"
          RegisterStartupScript("CloseMenu", StrJavaScript)
           BTNBtnGen.Disabled = False
          Exit Sub
      End If
    
      connectionString = FnExcelConnString("Microsoft.ACE.OLEDB.12.0", Convert.ToString(Session("filelocation")), "Excel 12.0;HDR=Yes;IMEX=2")
                Dim CycleId As String
                Dim valuedt As String
      ExcelFilePath = Convert.ToString(Session("filelocation"))
      strFileName = Session("filename")
      flag = Session("flag")
      CycleId = CBOPurpose.SelectedItem.Value.ToString
      valuedt = TTDValuedt.Text



      If (flag = "1") Then

          connectionString = FnExcelConnString("Microsoft.Jet.OLEDB.4.0", ExcelFilePath, "Excel 8.0;HDR=Yes;IMEX=2")

      ElseIf (flag = "-1") Then

          connectionString = FnExcelConnString("Microsoft.ACE.OLEDB.12.0", ExcelFilePath, "Excel 12.0;HDR=Yes;IMEX=2")

          flag1 = flag
      End If

      OleExcelConn = New OleDb.OleDbConnection(connectionString)
      Me.cmd.CommandType = CommandType.Text

      cmd.Connection = OleExcelConn

      excelAdapter = New OleDbDataAdapter(cmd)
      Try
          OleExcelConn.Open()

          Dim dtExcelSchema As DataTable
          dtExcelSchema = OleExcelConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

          excelSheet = dtExcelSchema.Rows(0)("Table_name").ToString

          '--Quires for validations

          cmd.CommandText = "Select [Consumercode],[Branch],[CustomerName],[Amount] from [" & excelSheet & "]  where [Amount]<>Null OR  [Consumercode]<>Null OR [Branch]<>Null OR [CustomerName]<>Null"

          excelAdapter.SelectCommand = cmd
          excelAdapter.Fill(dtExcelRecords)

          excelAdapter.Fill(ds)

          FnAssignToDataset()


          FnRetriveFromDs()


          strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
          "BTNBtnGen", "ServerClick", blnAllowOverride, False)

          Dim strArr() As String
          strArr = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), ExcelFilePath, flag, strFileName)
          
          If strArr(0) = -1 Then

              '*** Record Not Inserted so Store the values ***

              StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
              FnShowMsgPage("N", False)


          Else
              '*** Finally Generate Error Messages and Display it
              StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
              FnShowMsgPage("N", False)
          End If

          FnClearCtls()

          FileToDelete = Session("filelocation")
          OleExcelConn.Close()

          
      Catch ex As Exception
          ExceptionManager.Publish(ex)
          OleExcelConn.Close()
          FileToDelete = Session("filelocation")

          Dim StrJavaScript As String
          StrJavaScript = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
          RegisterStartupScript("CloseMenu", StrJavaScript)

      End Try
     

      If IO.File.Exists(FileToDelete) Then
          IO.File.Delete(FileToDelete)
      End If
      
      
  End Sub

#End Region

#End Region

End Class
