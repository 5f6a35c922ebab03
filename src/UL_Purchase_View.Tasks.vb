' Sends the purchase page's field state to the purchase object layer as XML for save, print, UI
' events and page initialisation, and turns any task names in the reply into client script. Each
' public entry point follows one sequence: it copies control values into the dataset (page init
' skips this) and stamps evDateTime. It then serialises ColnEntVar and dsFlds through objXmlMsg,
' calls objOMan, and decodes the reply back into those same shared fields. Finally it returns the
' reply's first string and calls FnExecuteTask, which reads evTaskName from the refreshed state.
Imports System.Web.UI
Imports WELNONO.FRW.WebUtilities
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI.WebControls
Imports WELNONO.FRW.QueryBuilder
Imports WELNONO.FRW
Imports System.Resources
Imports System.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Configuration
Imports OM_CustInfo
Imports WELNONOFRW


Partial Public Class UL_Purchase_View
    Inherits System.Web.UI.Page
    'Class level declarations
    Dim objOMan As New WELNONO.OM_CustInfo.OM_Purchase
    ''' <summary>
    ''' Starts as an empty ERRMSG element and is passed into every outgoing XML build.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Passed unchanged to every object-layer call; nothing here assigns it, so it keeps the
    ''' Boolean default False.
    ''' </summary>
    Dim blnAllowOverride As Boolean
    Dim StrRtnErrMsg As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds and ColnEntVar together hold the page state; each call serialises them out and
    ''' overwrites them from the reply.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ColnEntVar() As Collection

#Region "Server side functions"


    ''' <summary>
    ''' Save path: after this returns, the shared state reflects what the object layer sent back,
    ''' not what the user typed.
    ''' </summary>
    Public Function FnExecuteValues() 'Save
        Try
            '// Assign the present field values to the Dataset
            FnAssignToDataset()
            '// Add the Date  and Time Values to Dataset
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)

            Dim ArrRetMsgs() As String
            ' Element 0 of the reply is the caller's result and element 1 is the XML that is
            ' decoded back into the page state.
            ArrRetMsgs = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Decoding must happen before FnExecuteTask, because that method reads evTaskName from
            ' the state this line refreshes.
            objXmlMsg.FuncGetXMLString(CStr(ArrRetMsgs(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = CStr(ArrRetMsgs(0))

            '// Executes the Tasks if Any
            FnExecuteTask()
        Catch
            ' A bare Throw rethrows with the original stack trace intact.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same FnSetToDB call as FnExecuteValues, so printing also writes through the object
    ''' layer.
    ''' </summary>
    Public Function FnPrintValues()
        Try


            '// Assign the present field values to the Dataset
            FnAssignToDataset()
            '// Add the Date  and Time Values to Dataset
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)

            Dim ArrRetMsgs() As String

            ArrRetMsgs = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(CStr(ArrRetMsgs(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = CStr(ArrRetMsgs(0))
            '// Executes the Tasks if Any
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Forwards the control and event names so the object layer can run the handler bound to that
    ''' control event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        Try

            '// Assign the present field values to the Dataset
            FnAssignToDataset()
            '// Add the Date  and Time Values to Dataset
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            '// Call UIEvents from object layer
            Dim ArrRetMsgs() As String

            ArrRetMsgs = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(CStr(ArrRetMsgs(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = CStr(ArrRetMsgs(0))

            '// Executes the Tasks if Any
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Skips FnAssignToDataset, so the outgoing message carries the state already held rather than
    ''' current control values.
    ''' </summary>
    Public Function FnPageInitFuncs() As String

        Try

            '// Add the Date  and Time Values to Dataset
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim ArrRetMsgs() As String

            ArrRetMsgs = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(CStr(ArrRetMsgs(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = CStr(ArrRetMsgs(0))

            '// Executes the Tasks if Any
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has two modes. With FnName set, it builds a script call for each name; for example, "A|B"
    ''' with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName empty,
    ''' it passes each name to FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim TempArray() As String
            Dim Count As Integer
            Dim Cntr As Integer

            ' Split on a value with no pipe yields a one-element array, so a single task name
            ' still runs once.
            TempArray = Split(Value, "|")
            Count = TempArray.Length - 1

            For Cntr = 0 To Count

                If FnName <> "" Then
                    FnSplitTaskGrp += FnName + "('" + TempArray(Cntr) + "');"
                Else
                    FnExeCuteServerTasks(TempArray(Cntr))
                End If
            Next
        Catch

            Throw
        End Try
    End Function

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            'Excecuting Tasks thrown by flows.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task name means no script is registered and no server pass is made.
            If ViewState("ScrTaskName") <> "" Then
                Dim ScrString As String
                ScrString = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"

                ' The separate keys let a call from PB and a normal call in the same request each
                ' register their own block, since a repeated key is ignored.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrString)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrString)
                End If

                ' Second pass over the same names runs the server-side handling after the client
                ' script is queued.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch

            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns one Table element for each page control, mapping PageCtlName to its caption. Every
    ''' caption equals the control name except PGCaption, which shows Purchase.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Dim strXMLString As String = ""
            strXMLString = "<DETAIL>" &
"  <Table>" &
"    <PageCtlName>AccountID</PageCtlName>" &
"    <PageCtlCaption>AccountID</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>AssetDesc</PageCtlName>" &
"    <PageCtlCaption>AssetDesc</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>AssetDetails</PageCtlName>" &
"    <PageCtlCaption>AssetDetails</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>AssetType</PageCtlName>" &
"    <PageCtlCaption>AssetType</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>BrID</PageCtlName>" &
"    <PageCtlCaption>BrID</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>ClosureDate</PageCtlName>" &
"    <PageCtlCaption>ClosureDate</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>ClosureMode</PageCtlName>" &
"    <PageCtlCaption>ClosureMode</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>DateOfInstall</PageCtlName>" &
"    <PageCtlCaption>DateOfInstall</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>DateOfPurchase</PageCtlName>" &
"    <PageCtlCaption>DateOfPurchase</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>GuranteeDetails</PageCtlName>" &
"    <PageCtlCaption>GuranteeDetails</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>GuranteeExpDate</PageCtlName>" &
"    <PageCtlCaption>GuranteeExpDate</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>GuranteePeriod</PageCtlName>" &
"    <PageCtlCaption>GuranteePeriod</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>InvoiceNo</PageCtlName>" &
"    <PageCtlCaption>InvoiceNo</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>OprBrID</PageCtlName>" &
"    <PageCtlCaption>OprBrID</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>PGCaption</PageCtlName>" &
"    <PageCtlCaption>Purchase</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>PrdID</PageCtlName>" &
"    <PageCtlCaption>PrdID</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>PriceForQty</PageCtlName>" &
"    <PageCtlCaption>PriceForQty</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>ProvForDepre</PageCtlName>" &
"    <PageCtlCaption>ProvForDepre</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>Qty</PageCtlName>" &
"    <PageCtlCaption>Qty</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>SellerCode</PageCtlName>" &
"    <PageCtlCaption>SellerCode</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>ServiceProvider</PageCtlName>" &
"    <PageCtlCaption>ServiceProvider</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>SplRmk1</PageCtlName>" &
"    <PageCtlCaption>SplRmk1</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>SplRmk2</PageCtlName>" &
"    <PageCtlCaption>SplRmk2</PageCtlCaption>" &
"  </Table>" &
"  <Table>" &
"    <PageCtlName>TotalPrice</PageCtlName>" &
"    <PageCtlCaption>TotalPrice</PageCtlCaption>" &
"  </Table>" &
"</DETAIL>"

            Return strXMLString
        Catch

            Throw

        End Try
    End Function

    ''' <summary>
    ''' Receives each task name during the server-side pass of FnSplitTaskGrp.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

End Class
