' Drives a director-detail page by moving the shared dataset dsFlds between the page and objOMan
' as XML. FnPageInitFuncs, FnUIEventRtnFuncs and FnExecuteValues follow the same pattern. Each
' stamps evDateTime, serializes dsFlds through objXmlMsg and sends it. It then reloads dsFlds from
' element 1 of the reply and returns element 0. FnExecuteTask then reads evTaskName from the
' refreshed dataset and emits client script for each pipe-separated task. FnShowNonKeyFlds
' switches between key and non-key entry modes, and FnClearDataset resets every table to one blank
' row.
#Region " Imports "

Imports System.Web.UI
Imports System.Xml.XPath
Imports WELNONOBA.CUS.OM
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.Data
Imports WELNONO.UTL
Imports WELNONO.FRW
Imports System.Web.Services.Protocols
Imports System.Web.HttpContext
Imports WELNONO.CUS.OM

#End Region

Partial Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page


#Region "Global Declarations "

#End Region

#Region "Page Specific Functions "

    ''' <summary>
    ''' Locks or unlocks the two parent-frame lookup boxes and swaps their CSS class between "find"
    ''' and "finddisabled" to match. The Class attribute is removed before one of the two values is
    ''' added, so exactly one of them is left on each box.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTCusID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")

            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")

            End If

        Catch
            ' Rethrows the exception unchanged, as every Catch in this file does, so the caller
            ' gets the original error and stack.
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

    ''' <summary>
    ''' Only the SetXml=True path does anything: it copies row 0's CtlName column of TableName into
    ''' the hidden field Hdnxml. The named table must already hold a row, or Rows(0) throws.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset()

        Try

            Dim Rw As DataRow

            ' Each table is given a row if it is empty, because the With blocks that follow write
            ' to Rows(0) without checking.
            If dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
                dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(Rw)
            End If

            With dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("DirReln") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(Rw)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("GrdDirDetl_GrdXml") = ""
                .Item("GrdDirDetl_TotXml") = ""
                .Item("GrdDirDetl_DelRows") = ""
                ' The grid record count is reset to the number 0 rather than an empty string,
                ' unlike the other control columns.
                .Item("GrdDirDetl_GridRecCnt") = 0
                .Item("Exist") = ""
                .Item("HdnAddr") = ""
                .Item("BusnsDt") = ""
                .Item("HdnAddrRd") = ""
            End With
            If dsFlds.Tables("SAM_tDirectorDetl").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
                dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(Rw)
            End If

            With dsFlds.Tables("SAM_tDirectorDetl").Rows(0)
                .Item("DirectorID") = ""
                .Item("DirLName") = ""
                .Item("DirCustID") = ""
                .Item("CurrentWorth") = ""
                .Item("Dateofvalue") = ""
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(Rw)
            End If

            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Rw)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
            End With
            ' TBLOMTASK only has a row ensured here; resetting its columns is left to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Rw = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(Rw)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Puts the page in either key-entry mode or detail-entry mode. On a child page, all
    ''' parent-frame controls are disabled whatever the flag. Otherwise, parent non-key controls
    ''' follow the flag and parent key controls take the opposite. For example, ShwNonKeyflds=True
    ''' on a standalone page disables TTFTXTBrID and TTFTXTCusID (class "finddisabled"), enables the
    ''' detail controls and focuses the first non-key control.
    ''' </summary>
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

                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)

            End If

            ' The page's own controls follow the flag in the same inverse pattern whether or not
            ' it is a child page.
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

    ''' <summary>
    ''' Focuses the branch key box only on a standalone page and only if that box is enabled; a
    ''' child page gets no key focus.
    ''' </summary>
    Function FnFocusToFirstKCtl()

        Try
            If IsChildPage Then

            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The order matters. FnAssignToDataset runs first so the current control values are in dsFlds
    ''' before it is serialized. Element 1 of the FnSetToDB reply is loaded back into dsFlds before
    ''' FnExecuteTask runs, so tasks are read from the server's answer. The function returns element
    ''' 0 of the reply.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrAry() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrAry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrAry(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The same round trip as FnExecuteValues, except objOMan also receives the control
            ' name and event name that raised the event.
            Dim arrAry() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName)
            objXmlMsg.FuncGetXMLString(arrAry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrAry(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other two round trips, this one does not call FnAssignToDataset, so dsFlds is
    ''' sent exactly as it already stands.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim arrAry() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(arrAry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrAry(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in two modes. With a function name, it builds a script fragment: Value "A|B" and
    ''' FnName "FnExecuteTasks" give "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty
    ''' FnName, it passes each task to FnExeCuteServerTasks and returns strGrp without ever
    ''' assigning it.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try

            Dim splitgroup() As String
            Dim i, j As Integer
            splitgroup = Split(Value, "|")
            j = splitgroup.Length - 1
            Dim strGrp As String
            For i = 0 To j
                If FnName <> "" Then
                    strGrp = strGrp & FnName & "('" & splitgroup(i) & "');"
                Else
                    FnExeCuteServerTasks(splitgroup(i))
                End If
            Next
            Return strGrp
        Catch
            Throw
        End Try
    End Function

    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState under "ScrTaskName", and only a non-empty value
            ' triggers script registration.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If ViewState("ScrTaskName") <> "" Then

                Dim ScirptStr As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                ' The two startup-script keys let both the normal and the IsFromPB variants appear
                ' in one response. A second registration under a key already used in the same
                ' request is ignored by RegisterStartupScript.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", ScirptStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScirptStr)
                End If

                ' After the client script is queued, the same task list is run again on the server
                ' side, and the entity columns are then written to storage.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns fixed XML in which each Table element pairs a page control name with its display
    ''' caption; the PGCaption entry holds the page title. No input or dataset state changes the
    ''' result.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try

            Dim strCaptionXml As String = "<DETAIL>" & "  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>BusnsDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>CurrentWorth</PageCtlName>    <PageCtlCaption>Current Worth</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>Dateofvalue</PageCtlName>    <PageCtlCaption>Date of value</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>DirCustID</PageCtlName>    <PageCtlCaption>DirCustomer/Folio NO</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>DirectorID</PageCtlName>    <PageCtlCaption>Director ID</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>DirLName</PageCtlName>    <PageCtlCaption>Director Name</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>DirReln</PageCtlName>    <PageCtlCaption>Director Relation</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>Exist</PageCtlName>    <PageCtlCaption>Exist</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>GrdDirDetl</PageCtlName>    <PageCtlCaption>GrdDirDetl</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>HdnAddr</PageCtlName>    <PageCtlCaption>HdnAddr</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>HdnAddrRd</PageCtlName>    <PageCtlCaption>AddrRd</PageCtlCaption>  </Table>" & _
 "  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Director Detail</PageCtlCaption>  </Table>" & _
   "</DETAIL>"
            FnXMLforCaption = strCaptionXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

    ''' <summary>
    ''' On a child page, Session("PrntIDs") is split on "|". Element 0 becomes ParentMnuId and
    ''' element 1 becomes ParentScrId; any further elements are ignored. For example, "M1|S2" sets
    ''' the menu id to M1 and the screen id to S2. It then loads Session("S2DsFlds") and passes that
    ''' dataset's XML on as ParentXML.
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()

        Try
            If IsChildPage Then
                Dim arrCtlIDs() As String
                arrCtlIDs = FnSplit(Session("PrntIDs"), "|")

                Dim CtlID, j As Integer
                Dim dsTrn As DataSet
                j = arrCtlIDs.Length - 1
                For CtlID = 0 To j

                    Select Case CtlID
                        Case 0
                            objOMan.ParentMnuId = arrCtlIDs(0)
                        Case 1
                            objOMan.ParentScrId = arrCtlIDs(1)
                            ' The parent's dataset must already be in Session under its screen id
                            ' plus "DsFlds"; if it is not, dsTrn is Nothing and GetXml throws.
                            dsTrn = CType(Session(arrCtlIDs(1) & "DsFlds"), DataSet)
                            objOMan.ParentXML = dsTrn.GetXml()
                    End Select
                Next
            End If
        Catch
            Throw
        End Try

    End Function

#End Region

End Class
