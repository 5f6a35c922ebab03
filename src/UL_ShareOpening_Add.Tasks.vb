Imports System.Xml
Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

#Region "Public Functions"


    ''' <summary>
    ''' Sends the page's current field values to the object manager's FnSetToDB and returns the
    ''' first element of its reply. Element 1 of that reply is XML that is merged back into dsFlds
    ''' before any tasks run.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim strOMPropertyValue() As String
            ' Control values are copied into dsFlds first, so the XML built on the next lines
            ' reflects what the user has entered.
            FnAssignToDataset()
            ' The evDateTime stamp is written before serialization, so every request carries the
            ' time it was sent.
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strOMPropertyValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The returned XML overwrites ColnEntVar and dsFlds, so any later read through
            ' FnRtnColValue sees the object manager's values.
            objXmlMsg.FuncGetXMLString(strOMPropertyValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strOMPropertyValue(0)
            ' This runs after the merge, so the evTaskName it reads comes from the reply and not
            ' from the request.
            Me.FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This is the same round trip as FnPrintValues, but it goes through FnCallFrmUIEvent and
    ''' passes the control and event names so the object manager can tell which UI event fired.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strOMPropertyValue() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strOMPropertyValue = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strOMPropertyValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strOMPropertyValue(0)
            Me.FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other two round trips, this does not call FnAssignToDataset first, so dsFlds is
    ''' sent as it stands rather than refreshed from the controls.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim strOMPropertyValue() As String
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strOMPropertyValue = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strOMPropertyValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strOMPropertyValue(0)
            Me.FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list. With a function name it builds client script. For
    ''' example, "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' an empty name it runs each task on the server instead.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrTaskGrp() As String
            arrTaskGrp = Split(Value, "|")
            Dim iCount As Integer = arrTaskGrp.Length - 1
            For i = 0 To iCount
                If FnName <> "" Then
                    ' The result starts as Nothing, which concatenates as an empty string, so the
                    ' first call is not prefixed.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrTaskGrp(i) & "');"
                Else
                    ' In this branch nothing is appended, so the caller at the server-task step
                    ' ignores the returned value.
                    Me.FnExeCuteServerTasks(arrTaskGrp(i))
                End If
            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads evTaskName from the merged data and, when it is not empty, queues client calls for
    ''' each task and then runs the same tasks server-side. Nothing happens when no task name came
    ''' back.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The value is kept in ViewState so the task list survives into the postback that
            ' follows.
            Me.ViewState("ScrTaskName") = Me.FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim strScript As String
                strScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Separate script keys are used for the postback and non-postback cases, so each
                ' registers independently. ASP.NET registers a given key only once per page.
                If IsFromPB = False Then
                    Me.RegisterStartupScript("ExecuteTask", strScript)
                Else
                    Me.RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' Server tasks run after the client script has been queued, and entity values are
                ' stored only after they finish.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                Me.AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns a fixed XML map of control names to display captions, with one Table element per
    ''' control under DETAIL.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Busns. Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CertNo</PageCtlName>    <PageCtlCaption>Certificate No.</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>CusID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusShrOpening</PageCtlName>    <PageCtlCaption>CusShrOpening</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table> <Table>  <PageCtlName>ShrSusTxnID</PageCtlName>    <PageCtlCaption>ShareSuspenseTxnID</PageCtlCaption>  </Table> <Table>  <PageCtlName>SusTxnAmt</PageCtlName>    <PageCtlCaption>ShrSusTxnAmt</PageCtlCaption>  </Table> <Table>    <PageCtlName>DistFrom</PageCtlName>    <PageCtlCaption>Distinct From</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DistTo</PageCtlName>    <PageCtlCaption>Distinct To</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Image</PageCtlName>    <PageCtlCaption>Image</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ImageHdn</PageCtlName>    <PageCtlCaption>ImageHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transaction ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NoOfShr</PageCtlName>    <PageCtlCaption>NoOfShr</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Busns. Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprtnMode</PageCtlName>    <PageCtlCaption>OprtnMode</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Share Opening</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShareAmount</PageCtlName>    <PageCtlCaption>ShareAmount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShrAmt</PageCtlName>    <PageCtlCaption>Per Share Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Execute Client And Server Tasks"
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            ' Only the two task names listed are matched, and any other name falls through without
            ' effect.
            Select Case TaskName
                Case "TskBshrCtrl"

                Case "TskEditKeyFields"

            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

    'Code to Assign Parent IDs and Parent XML to OM Property ------- Start
    Private Function FnAsgnPrntValToOMProp()
        Try
            ' Parent values are set only on child pages. Session("PrntIDs") holds
            ' "menuId|screenId", and entries after index 1 are ignored.
            If IsChildPage Then
                Dim PrntIDs() As String
                Dim iCount As Integer
                Dim i As Integer
                PrntIDs = Me.FnSplit(Session("PrntIDs"), "|")
                iCount = PrntIDs.Length - 1
                For i = 0 To iCount
                    Select Case i
                        Case 0
                            objOMan.ParentMnuId = PrntIDs(0)
                        Case 1
                            objOMan.ParentScrId = PrntIDs(1)
                            Dim PrntDs As System.Data.DataSet
                            ' The parent screen's dataset is found in session under its screen ID
                            ' followed by "DsFlds". For example, "M1|S7" reads
                            ' Session("S7DsFlds").
                            PrntDs = Session(PrntIDs(1) & "DsFlds")
                            objOMan.ParentXML = PrntDs.GetXml
                    End Select
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    'Code to Assign Parent IDs and Parent XML to OM Property ------ End

    Private Function FnCallInitPage() As String
        Try
            Dim strRtnValue As String

            strRtnValue = Me.FnPageInitFuncs
            ' A result of "-1" is the path that loads the returned values into the controls. Any
            ' other result is returned as "0" and handled by showing a message.
            If Not strRtnValue = "-1" Then

                strRtnValue = "0"
                Me.ViewState("IsFromPostBack") = "True"

                ' The message page is chosen by the first character of evOprtnTag.
                Me.FnShowMsgPage(Left(Me.FnRtnColValue("evOprtnTag"), 1), False)
            Else
                ' This function is to retrive values from dataset and assign to control
                Me.FnRetriveFromDs()
                ' Tooltips from ToolTxt are prefixed to the existing hidden value, with "#" as
                ' separator.
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value ' Store all tool tips into hidden field
                ' The initial task group is saved so it can later be told apart from groups set by
                ' events.
                Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
            End If

            Return strRtnValue
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Prepends the session's UNQID to the caller's arguments and returns whatever array the helper
    ''' produces. The preallocated three-element array is replaced by that result.
    ''' </summary>
    Private Function FnGetUnAuthorizedTxnId(ByVal strBrID As String, ByVal strMnuID As String, ByVal strOprtnID As String, ByVal strBusnDt As String, ByVal strInsGrpID As String)
        Try
            Dim strResult(2) As String
            Dim strUnqID As String = Session("UNQID")
            strResult = objUIFunctions.FnGetUnAuthorizedTxnId(strUnqID, strBrID, strMnuID, strOprtnID, strBusnDt, strInsGrpID)

            Return strResult

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Posts the share-count change to the object manager. A result other than "-1" shows a
    ''' message, refreshes the toolbar and stops. "-1" reloads controls, runs any returned script
    ''' and moves focus to the account field.
    ''' </summary>
    Private Sub TTNNoOfShr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTNNoOfShr.TextChanged
        Try
            TTNNoOfShr.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim strRetVal As Object
            strRetVal = Me.FnUIEventRtnFuncs("TTNNoOfShr", "TextChanged")
            If strRetVal <> "-1" Then

                ' Records which control raised the event, in the form "True#controlName", for use
                ' after the postback.
                Me.ViewState("IsFromEvent") = "True#TTNNoOfShr"
                Me.FnShowMsgPage(ToolTxt.Value.Trim(), False)

                'Code to assign the caption to hidden field and call dyntoolbr to set the Tool bar
                FnGetOMTaskGroup(dsFlds)
                'Code to assign the caption to hidden field and call dyntoolbr to set the Tool bar

                Exit Sub
            End If
            ' This function is to retrive values from dataset and assign to control
            Me.FnRetriveFromDs()
            Me.FnAssgnSessValFrmOM()
            Dim strScpt As String
            ' Script returned in evOMSplValue is emitted only when it is non-empty, and it is
            ' registered under this control's name as key.
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                strScpt = Me.FnRtnColValue("evOMSplValue")
                Me.RegisterStartupScript("TTNNoOfShr", strScpt)
            End If
            Me.SetFocus("TXTAcctID")
        Catch ex As Exception
            ' Errors are published, turned into a localized message held in session, and the user
            ' is redirected to the shared error page rather than the exception being rethrown.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
