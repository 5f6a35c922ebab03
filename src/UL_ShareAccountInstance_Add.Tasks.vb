' Sets up a share account instance entry page: it initialises page data through objOMan, runs the
' task list the initialisation returns, supplies control captions and hands parent-screen details
' to objOMan when the page is a child screen. FnPageInitFuncs serialises the entity collection and
' dsFlds to XML, sends it to FnInitPage, reads the reply back into the same variables, then calls
' FnExecuteTask. FnExecuteTask reads the evTaskName column, which holds a pipe-separated task
' list. FnSplitTaskGrp turns that list into client script and also walks it on the server.
Imports System.Web.UI
Imports System.Web.HttpContext
Imports System.Web.UI.Page

Imports TTTransobject
Imports TTDateWeb.DateWeb
Imports WELNONO.OM_CustInfo
Imports TTtext.TextDesign
Imports TTComponentCtl.DSInputControl
Imports TTDataNavigator.CtlNavigator
Imports WELNONO.Utility

Imports System.Web.UI.WebControls
Imports TTDataAccess.DBTables
Imports TTDataAccess.DBUtility


Partial Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

#Region "Variables"

#End Region

#Region "UI_Code_Methods"

    Public Function FnPageInitFuncs() As String
        Try
            Dim ArrRslts() As String

            ' The timestamp is written before serialising so that the evDateTime value goes to
            ' FnInitPage in the outgoing XML.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))


            ' FnInitPage returns an array: element 0 is this function's result and element 1 is
            ' XML holding the updated entity values.
            ArrRslts = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The reply is parsed back into ColnEntVar and dsFlds before FnExecuteTask runs, so
            ' evTaskName is read from what initialisation returned.
            objXmlMsg.FuncGetXMLString(ArrRslts(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = ArrRslts(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' With a function name, each task becomes one call. For example, "A|B" with "FnExecuteTasks"
    ''' gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, each task goes to
    ''' FnExeCuteServerTasks and the result stays empty.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim Arr() As String
            Dim I, J As Integer

            ' Split keeps empty items, so "A||B" yields three tasks, one of them blank.
            Arr = Split(Value, "|")
            J = Arr.Length - 1

            For I = 0 To J
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & Arr(I) & "');"
                Else
                    Call FnExeCuteServerTasks(Arr(I))
                End If
            Next
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Nothing is registered or run when evTaskName is empty.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try

            ' The task list is kept in ViewState so it is still available on postback.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            Dim StrScript As String

            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"


                'Registers tasks with parameters to be executed from server call                
                If Not IsFromPB Then
                    ' ASP.NET registers a startup script only once per key per request. The
                    ' separate "DefaultExecuteTask" key lets a call with IsFromPB True add its
                    ' block even when "ExecuteTask" is already taken.
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If

                ' The same task list is walked a second time on the server, after the client
                ' script has been built.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                'When executing Tasks Collection Entity Persistence Variables to assign to 
                'Page Storage.
                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each Table element pairs a page control name with its caption. PGCaption holds the page
    ''' title.
    ''' </summary>
    Public Function FnXMLforCaption() As String

        Try

            Return "<DETAIL>" & _
                   "  <Table>" & _
                   "    <PageCtlName>AcctCyID</PageCtlName>" & _
                   "    <PageCtlCaption>Currency Id</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>AcctID</PageCtlName>" & _
                   "    <PageCtlCaption>Member Id</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>BrID</PageCtlName>" & _
                   "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>BusnsDt</PageCtlName>" & _
                   "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>Constituent</PageCtlName>" & _
                   "    <PageCtlCaption>Constituent</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>CusID</PageCtlName>" & _
                   "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>DtOfLandingIndia</PageCtlName>" & _
                   "    <PageCtlCaption>Date Of Landing</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>DtOfLeaving</PageCtlName>" & _
                   "    <PageCtlCaption>Date Of Leaving</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>OprBrID</PageCtlName>" & _
                   "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PGCaption</PageCtlName>" & _
                   "    <PageCtlCaption>Share Account Instance</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PlaceOfLanding</PageCtlName>" & _
                   "    <PageCtlCaption>Place Of Landing</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PrdID</PageCtlName>" & _
                   "    <PageCtlCaption>Member Type</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>Remarks</PageCtlName>" & _
                   "    <PageCtlCaption>Remarks</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>RepatriateCountry</PageCtlName>" & _
                   "    <PageCtlCaption>Repatriate Country</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>ShrType</PageCtlName>" & _
                   "    <PageCtlCaption>ShrType</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>WhetherRepatriate</PageCtlName>" & _
                   "    <PageCtlCaption>Whether Repatriate</PageCtlCaption>" & _
                   "  </Table>" & _
                   "</DETAIL>"

        Catch
            Throw
        End Try

    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

    ''' <summary>
    ''' This only acts when IsChildPage is True. Session("PrntIDs") must then hold
    ''' "menuId|screenId".
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()
        Dim Index, J As Integer
        Dim ArrParentDs() As String
        Dim dsParentXML As DataSet
        Try
            If IsChildPage Then
                ' For example, "M1|S2" sets ParentMnuId to "M1" and ParentScrId to "S2", and reads
                ' the dataset from Session("S2DsFlds"). Items after the second are ignored, and a
                ' single item sets only the menu id.
                ArrParentDs = FnSplit(Session("PrntIDs"), "|")
                J = ArrParentDs.Length - 1
                For Index = 0 To J
                    Select Case Index
                        Case 0
                            objOMan.ParentMnuId = ArrParentDs(0)
                        Case 1
                            objOMan.ParentScrId = ArrParentDs(1)
                            ' The parent screen must have stored its field dataset under its
                            ' screen id followed by "DsFlds". Without it, dsParentXML is Nothing
                            ' and GetXml throws.
                            dsParentXML = Session(ArrParentDs(1) & "DsFlds")
                            objOMan.ParentXML = dsParentXML.GetXml
                    End Select
                Next
            End If
        Catch
            ' The exception is rethrown with its original stack.
            Throw
        End Try

    End Function

#End Region

End Class
