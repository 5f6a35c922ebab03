' Sets up the add-other-bank-account page and runs its scripted tasks. FnPageInitFuncs serialises
' the entity collection ColnEntVar and the field dataset dsFlds to XML and passes them to
' objOMan.FnInitPage. It reads the reply back into the same two objects, then calls FnExecuteTask.
' FnExecuteTask splits the pipe-separated evTaskName value twice through FnSplitTaskGrp: once into
' a client startup script and once into server-side task calls. FnAsgnPrntValToOMProp copies
' parent-screen identifiers from session into objOMan for child windows.
Imports System.Resources
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data

#Region " UL_Cus_OthBnkAcct_Add Class "
Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

#Region "Variable Declaration"

#End Region


    Public Function FnPageInitFuncs() As String
        Try
            ' The time stamp is written before serialisation so that the init request carries the
            ' current event time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrInitXml As String()
            ' FnInitPage returns an array: element 0 becomes this function's result, and element 1
            ' is XML that is read back below.
            StrInitXml = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The reply overwrites ColnEntVar and dsFlds in place, so later reads such as
            ' evTaskName see the values returned by the init call.
            objXmlMsg.FuncGetXMLString(StrInitXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = StrInitXml(0)

            ' This must follow the parse above because it reads evTaskName from the refreshed
            ' collection.
            FnExecuteTask()

        Catch Ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' There are two modes: with FnName it builds script text, and with an empty FnName it calls
    ''' FnExeCuteServerTasks once per piece and returns Nothing. For example, Value "A|B" with
    ''' FnName "FnExecuteTasks" yields "FnExecuteTasks('A');FnExecuteTasks('B');".
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim ArrStr() As String
            ArrStr = Split(Value, "|")
            Dim lnmArrStr As Integer = ArrStr.Length - 1
            Dim lnmArrStr1 As Integer
            For lnmArrStr1 = 0 To lnmArrStr
                If FnName <> "" Then
                    ' The result starts as Nothing, which VB concatenation treats as an empty
                    ' string, so the first piece needs no special case.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & ArrStr(lnmArrStr1) & "');"
                Else
                    FnExeCuteServerTasks(ArrStr(lnmArrStr1))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function


    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim StrTaskName As String
            ' Both passes are skipped when no task name is set.
            If ViewState("ScrTaskName") <> "" Then

                StrTaskName = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Separate keys are used because a startup script registered under a key that is
                ' already registered in the request is ignored.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrTaskName)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrTaskName)
                End If

                ' This second pass runs the same task list on the server, in the same order as the
                ' client script.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                AsgnEntColintoStorage()


            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns fixed XML that maps each page control name to its display caption; PGCaption holds
    ''' the page title.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = _
            "<DETAIL>" & _
            "  <Table>" & _
            "    <PageCtlName>AcctNo</PageCtlName>" & _
            "    <PageCtlCaption>Account Number</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>AcctType</PageCtlName>" & _
            "    <PageCtlCaption>Account Type</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>AcctTypeHdn</PageCtlName>" & _
            "    <PageCtlCaption>AcctTypeHdn</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Address</PageCtlName>" & _
            "    <PageCtlCaption>Address</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BnkBranch</PageCtlName>" & _
            "    <PageCtlCaption>Bank Branch</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BnkName</PageCtlName>" & _
            "    <PageCtlCaption>Bank Name</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BrId</PageCtlName>" & _
            "    <PageCtlCaption>Branch Id</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BusnsDt</PageCtlName>" & _
            "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>CusId</PageCtlName>" & _
            "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>OprBrID</PageCtlName>" & _
            "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>PGCaption</PageCtlName>" & _
            "    <PageCtlCaption>Other Bank Account</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>PrimaryAcct</PageCtlName>" & _
            "    <PageCtlCaption>Is Primary Account</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>StDate</PageCtlName>" & _
            "    <PageCtlCaption>Start Date</PageCtlCaption>" & _
            "  </Table>" & _
            "</DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Empty per-task hook, so the server pass in FnSplitTaskGrp currently has no effect.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function


    ''' <summary>
    ''' This only acts on child pages. Session "PrntIDs" is pipe-separated: element 0 is the parent
    ''' menu id and element 1 the parent screen id, and any further elements are ignored. For
    ''' example, "M1|S2" sets ParentScrId to S2 and loads Session("S2DsFlds").
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()

        Try
            Dim ArrStr() As String
            Dim dsPrnt As DataSet
            If IsChildPage Then
                'This is Child Window
                ArrStr = FnSplit(Session("PrntIDs"), "|")
                Dim lnmArrStr As Integer = ArrStr.Length - 1
                Dim lnmArrStr1 As Integer
                For lnmArrStr1 = 0 To lnmArrStr

                    Select Case lnmArrStr1
                        Case 0 : objOMan.ParentMnuId = ArrStr(0)
                        Case 1 : objOMan.ParentScrId = ArrStr(1)
                            ' This requires the parent page to have stored its dataset under
                            ' "<screen id>DsFlds"; if it is absent, GetXml fails and the exception
                            ' is rethrown.
                            dsPrnt = Session(ArrStr(1) & "DsFlds")
                            objOMan.ParentXML = dsPrnt.GetXml
                    End Select

                Next
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function


End Class
#End Region
