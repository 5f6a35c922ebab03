' Connects an entry page's controls to a server-side object held in objOMan. It switches between
' two groups of controls: the key controls and the non-key controls. Save, print, UI-event and
' page-init requests all follow the same steps. The values in ColnEntVar and dsFlds are serialized
' to XML and sent to objOMan, and the XML that comes back is read into the same fields. The first
' returned element is handed back to the caller, and then FnExecuteTask runs. FnExecuteTask reads
' a pipe-separated task list from the evTaskName column and turns it into client script and server
' task calls.
#Region "Namespace"
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONO.UL_LFC_Add
Imports System.Web.HttpContext
Imports WELNONO.Global_asax
#End Region

#Region " Summary "
'********************************************************** 
'TTCLASS Name	    : UL_LFC_Add
'Created			: 23-JULY-2008
'Description		: The class file to UniLine TT page
'					  
'***********************************************************

#End Region
Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

#Region " Variable "

#End Region

#Region "Upfront Code for UniLine only"

#Region " Function For Show or hide Data "

    ''' <summary>
    ''' Outside a child page, each parent-form group takes the same setting as the matching group on
    ''' this page. In a child page, all four parent groups are disabled whatever the flag says.
    ''' Focus then goes to the first non-key control when the non-key controls are shown, or to the
    ''' first key control otherwise.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If (IsChildPage) Then 'Disabling Parent Form Controls in Child Window
                Me.FnEnableParentFrmCtls(False)
                Me.FnEnableParentFrmSubCtls(False)
                Me.FnEnableParentFrmKeyCtls(False)
                Me.FnEnableParentFrmSubKeyCtls(False)
            Else 'One is Visible then other should Invisible
                Me.FnEnableParentFrmCtls(ShwNonKeyflds)
                Me.FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Me.FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                Me.FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            ' Key and non-key groups always receive opposite values, so whichever set is enabled,
            ' the other is disabled.
            Me.FnEnableCtls(ShwNonKeyflds)
            Me.FnEnableSubCtls(ShwNonKeyflds)
            Me.FnEnableKeyCtls(Not ShwNonKeyflds)
            Me.FnEnableSubKeyCtls(Not ShwNonKeyflds)

            If (IsSetFocus) Then
                If (ShwNonKeyflds) Then
                    Me.FnFocusToFirstCtl()
                Else
                    Me.FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

#Region " Setting the focus to the First Control "

    ''' <summary>
    ''' Both branches do the same thing: focus is set on TXTEmpNo only when that control is enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If (IsChildPage) Then 'Disabling Parent Form Controls in Child Window
                If TXTEmpNo.Enabled Then SetFocus("TXTEmpNo")
            Else
                If TXTEmpNo.Enabled Then SetFocus("TXTEmpNo")
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region " Function to Save the data "

    ''' <summary>
    ''' This function is called by the UL_LFC_Add UI Designer to save the data.
    ''' </summary>
    Public Function FnExecuteValues()
        Try

            FnAssignToDataset()
            ' evDateTime is stamped just before serialization, so the outgoing XML carries the
            ' current time formatted with Global_asax.DateFormat.
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retval() As String
            ' The returned array's element 1 is XML that is read back into ColnEntVar and dsFlds.
            ' Element 0 becomes this function's result. FnExecuteTask runs after the read-back, so
            ' it sees the evTaskName value that objOMan returned.
            retval = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = retval(0)
            Me.FnExecuteTask()
            'Build the return xml string and then send to the xml object to return message
        Catch
            Throw
        End Try

    End Function


#End Region

#Region " Function to Print the data "

    ''' <summary>
    ''' This function is called by the UL_LFC_Add UI Designer to print the data.
    ''' </summary>
    Public Function FnPrintValues()
        Try

            ' Uses the same steps and the same FnSetToDB call as FnExecuteValues.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retval() As String
            retval = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = retval(0)
            Me.FnExecuteTask()
            'Build the return xml string and then send to the xml object to return message
        Catch
            Throw
        End Try
    End Function


#End Region

#Region " Function to UI Event Functions "
    ''' <summary>
    ''' To to execute Function which are written in vb Base
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try

            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retval() As String

            ' Unlike the save path, the control name and event name go to FnCallFrmUIEvent along
            ' with the XML, so the other side can tell which event fired.
            retval = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = retval(0)
            Me.FnExecuteTask()
            'Build the return xml string and then send to the xml object to return message
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Function to Initate the page "
    Public Function FnPageInitFuncs() As String
        Try

            ' FnAssignToDataset is not called here, so the XML is built from whatever ColnEntVar
            ' and dsFlds already hold.
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retval() As String
            retval = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = retval(0)
            Me.FnExecuteTask()
            'Build the return xml string and then send to the xml object to return message
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnSplit Task Grp Value "

#Region "Server Task code added here"
    ''' <summary>
    ''' The entry of server task write in this function 
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function
#End Region

    ''' <summary>
    ''' With a function name, it builds one JavaScript call per pipe-separated piece. For example,
    ''' "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty
    ''' name, it passes each piece to FnExeCuteServerTasks and returns Nothing. The result starts as
    ''' Nothing, which VB concatenation treats as an empty string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try

            Dim i As Integer, StrTaskArr() As String, MaxrowCount As Integer
            ' An input with no "|" still yields a single element, so one call is produced. Empty
            ' pieces, such as those from "A||B", produce calls with an empty argument.
            StrTaskArr = Split(Value, "|")
            MaxrowCount = StrTaskArr.Length - 1
            For i = 0 To MaxrowCount
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & StrTaskArr(i) & "');"
                Else
                    FnExeCuteServerTasks(StrTaskArr(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function to Execute Client Tasks "

    ''' <summary>
    ''' The task name is kept in ViewState so it stays available across postbacks.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")


            ' An empty task list skips script registration and the server tasks entirely.
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim ScriptTxt As String
                ScriptTxt = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CType(ViewState("ScrTaskName"), String), "FnExecuteTasks") & "</SCRIPT>"

                ' Two different script keys are used, so a task script registered during a
                ' postback and one registered elsewhere in the same request do not share a key. A
                ' second registration under a key that is already used is ignored by
                ' RegisterStartupScript.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", ScriptTxt)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScriptTxt)
                End If

                ' The same list is split a second time with no function name, which sends each
                ' task to the server-side entry. This happens before AsgnEntColintoStorage runs.
                FnSplitTaskGrp(CType(ViewState("ScrTaskName"), String), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "Retrieving xml string for Caption"
    ''' <summary>
    ''' Returns a fixed XML document in which each Table element pairs a control name with its
    ''' display caption. Changing a caption, or adding a control, means editing this literal.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>BranchID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpExitID</PageCtlName>    <PageCtlCaption>Exit ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpNo</PageCtlName>    <PageCtlCaption>Employee No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExitInformation</PageCtlName>    <PageCtlCaption>ExitInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayDt</PageCtlName>    <PageCtlCaption>Pay Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Employee Exit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TerminBenefitPay</PageCtlName>    <PageCtlCaption>Exit Benefit Pay</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TerminDt</PageCtlName>    <PageCtlCaption>Exit Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TerminMode</PageCtlName>    <PageCtlCaption>Exit Mode</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
