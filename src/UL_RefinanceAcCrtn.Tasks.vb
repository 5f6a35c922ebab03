' Backs a refinance account page: page init, UI events and printing each make one round trip in
' which the current time goes into evDateTime, ColnEntVar and dsFlds are turned into XML and sent
' to objOMan, and the reply XML is read back into those same collections. Each trip then calls
' FnExecuteTask, which reads the returned evTaskName as a pipe-separated task list. That list
' becomes a startup script calling FnExecuteTasks once per task, and each task is also passed to a
' server-side hook. FnXMLforCaption supplies a fixed map of control names to captions.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports WELNONOFRW.FRW

Imports System.Configuration

Imports WELNONO.OM_CustInfo


Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the first element of objOMan's reply; the second element is the XML that refreshes
    ''' ColnEntVar and dsFlds before FnExecuteTask reads evTaskName from them.
    ''' </summary>
    Public Function FnPrintValues() As Object
        Try
            Dim strResult() As String
            ' Runs before serialization so the outgoing XML holds the page's current values;
            ' FnPageInitFuncs skips this step.
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            strResult = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strResult(0)
            ' Must come after FuncGetXMLString, because the task list is read from the refreshed
            ' columns and not from the values that were sent.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#Region "GUI events"

    ''' <summary>
    ''' Same round trip as FnPrintValues, but objOMan also receives the control and event names so
    ''' it can react to that event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strResult() As String
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            strResult = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strResult(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

  
    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset first, so the XML is
    ''' built from the collections as they already stand.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim strResult() As String

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            strResult = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strResult(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#Region "Exucute Task"

    ''' <summary>
    ''' Splits Value on "|" and has two modes. With FnName "FnExecuteTasks" and Value "A|B" it
    ''' returns "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName it builds nothing,
    ''' returns Nothing, and passes each piece to FnExeCuteServerTasks instead.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        
        Try
            Dim StrSplit() As String
            Dim i, intSplitLen As Integer
            StrSplit = Split(Value, "|")
            intSplitLen = StrSplit.Length - 1
            For i = 0 To intSplitLen
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & StrSplit(i) & "');"
                Else
                    FnExeCuteServerTasks(StrSplit(i))
                End If
            Next i
            Exit Function
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless evTaskName is non-empty; a Nothing ViewState value also compares equal
    ''' to "" here. It returns without assigning a result, so callers get Nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim strTask As String
        Try

            ' The task list is kept in ViewState so it stays with the page across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If ViewState("ScrTaskName") <> "" Then

                strTask = "<SCRIPT language='javascript'>" & _
                                        FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & _
                                        "</SCRIPT>"
                ' Startup scripts are registered once per key per request, so separate keys let a
                ' call with IsFromPB and a normal call each emit their own script.
                If Not IsFromPB Then
                    Me.RegisterStartupScript("ExecuteTask", strTask)
                Else
                    Me.RegisterStartupScript("DefaultExecuteTask", strTask)
                End If
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' The entity columns are stored only after both the client script and the server
                ' pass have been set up for this task list.
                Call AsgnEntColintoStorage()
            End If
            Exit Function
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Called once for each pipe-separated task name; its body is empty, so the server-side pass
    ''' has no effect beyond the call.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object

        ' No Need to add code here
        
    End Function


#End Region

#Region "Grid Row Setting "
    ''' <summary>
    ''' Returns a DETAIL document with one Table element per control, pairing its PageCtlName with
    ''' its display caption; the spaces between tags are only whitespace between elements.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  " & _
                              "<Table>    " & _
                                "<PageCtlName>RefiAcNum</PageCtlName>    " & _
                                "<PageCtlCaption>Account ID</PageCtlCaption>  " & _
                              "</Table>  " & _
                               "<Table>    " & _
                                "<PageCtlName>BrID</PageCtlName>    " & _
                                "<PageCtlCaption>Branch ID</PageCtlCaption>  " & _
                              "</Table>  " & _
                                "<Table>    " & _
                                "<PageCtlName>Purpose</PageCtlName>    " & _
                                "<PageCtlCaption>Purpose</PageCtlCaption>  " & _
                              "</Table>  " & _
                              "<Table>    " & _
                                "<PageCtlName>OprBrID</PageCtlName>    " & _
                                "<PageCtlCaption>OprBrID</PageCtlCaption>  " & _
                              "</Table>  " & _
                               "<Table>    " & _
                                "<PageCtlName>PGCaption</PageCtlName>    " & _
                                "<PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>  " & _
                              "</Table>  " & _
                               "<Table>    " & _
                                "<PageCtlName>RefiID</PageCtlName>    " & _
                                "<PageCtlCaption>Product ID</PageCtlCaption>  " & _
                              "</Table> " & _
                              "<Table>    " & _
                                "<PageCtlName>Borrw</PageCtlName>    " & _
                                "<PageCtlCaption>Sanction Amount</PageCtlCaption>  " & _
                              "</Table>" & _
                              "<Table>    " & _
                                "<PageCtlName>ClaimAmt</PageCtlName>    " & _
                                "<PageCtlCaption>Loan Amount</PageCtlCaption>  " & _
                              "</Table>" & _
                               "<Table>    " & _
                                "<PageCtlName>RevClaimAmt</PageCtlName>    " & _
                                "<PageCtlCaption>Revised Loan Amount</PageCtlCaption>  " & _
                              "</Table>" & _
                              "<Table>    " & _
                                "<PageCtlName>Catg</PageCtlName>    " & _
                                "<PageCtlCaption>Revised EMI</PageCtlCaption>  " & _
                              "</Table>" & _
                         "<Table>    " & _
                                "<PageCtlName>RevTenr</PageCtlName>    " & _
                                "<PageCtlCaption>Revised Tenure</PageCtlCaption>  " & _
                              "</Table> " & _
                         "<Table>    " & _
                                "<PageCtlName>Tenr</PageCtlName>    " & _
                                "<PageCtlCaption>Revised IntrRt</PageCtlCaption>  " & _
                              "</Table> " & _
                        "<Table>    " & _
                                "<PageCtlName>ExROI</PageCtlName>    " & _
                                "<PageCtlCaption>Existing IntrRt</PageCtlCaption>  " & _
                              "</Table> " & _
                        "<Table>    " & _
                                "<PageCtlName>ExTenr</PageCtlName>    " & _
                                "<PageCtlCaption>Existing Tenure</PageCtlCaption>  " & _
                               "</Table>" & _
                               "<Table>    " & _
                                "<PageCtlName>ExEMI</PageCtlName>    " & _
                                "<PageCtlCaption>Existing EMI</PageCtlCaption>  " & _
                              "</Table> " & _
                          "</DETAIL>"

        Catch
            Throw
        End Try
    End Function

#End Region

   
    ''' <summary>
    ''' Empty handler, so a TextChanged event routed here does no work.
    ''' </summary>
    Protected Sub TXTTenr_TextChanged(sender As Object, e As EventArgs)

    End Sub
End Class
