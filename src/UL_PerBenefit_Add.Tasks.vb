' Holds one page's form state in a DataSet with control, master-record, control-definition and
' task tables, and exchanges that state with the objOMan object as XML messages. Each server round
' trip follows the same steps. The page copies its controls into dsFlds (except on init), stamps
' evDateTime, and serializes dsFlds and ColnEntVar with objXmlMsg. It sends the message, then
' parses element 1 of the reply back into the same dsFlds, ColnEntVar and error fields.
' FnExecuteTask then reads the returned evTaskName and turns its pipe-separated task list into
' client script plus a server-side pass.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
'** Importing VB Namespaces
Imports System.Data.SqlClient
Imports System.Web.mail
Imports System.Web.HttpContext
Imports System.Math
Imports System.DateTime
Imports System.Array
Imports System.Convert
Imports TTDateWeb
Imports WELNONOFRW.FRW
Imports WELNONO.UTILITIES_UI_UTILITIES
Imports WELNONOFRW.FRW.FuncGen
Imports WELNONOFRW.FRW.CommonExchRateRtns
Imports System.Web.Services
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Web.Script.Serialization
Imports System.Data.SqlTypes


#Region " User Interface Class Object Add (SAM_PERBENEFIT_ADD)"
Partial Class UL_PerBenefit_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Overwritten by FuncGetXMLString on every round trip, so it only reflects the latest reply.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Like StrRtnErrMsg, this is filled from the reply on each round trip.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Shared by every method here: outgoing messages are built from it and replies are parsed back
    ''' into it.
    ''' </summary>
    Dim dsFlds As DataSet 'Dataset For Read/View/Update
    ''' <summary>
    ''' Passed both when building and when parsing a message, so its contents after a call are those
    ''' of the reply.
    ''' </summary>
    Dim ColnEntVar() As Collection 'Collection Array of Variant
    ''' <summary>
    ''' When True, FnShowNonKeyFlds disables all four parent-form control groups whatever argument
    ''' it gets.
    ''' </summary>
    Dim IsChildPage As Boolean
    ''' <summary>
    ''' The only control FnFocusToFirstKCtl will focus, and only while it is enabled.
    ''' </summary>
    Protected WithEvents TXTBranchID As TTtext.FRW.TTtext

#Region " User Defined Functions to Read/Display/Update dataset "

    'Clearing Old Values.
    Public Function FnClearDataset() As Object
        ' Each table gets a blank row first if it is empty, because the Rows(0) writes below would
        ' throw on a table with no rows.
        Try
            'Clearing Control Table Values

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drowControl As DataRow
                drowControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drowControl)
            End If
            ' Resets the state of both grids: their XML, totals XML and deleted-row lists become
            ' empty strings, and their record counts become 0.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("NotableContriGrd_GrdXml") = ""
                .Item("NotableContriGrd_TotXml") = ""
                .Item("NotableContriGrd_DelRows") = ""
                .Item("NotableContriGrd_GridRecCnt") = 0
                .Item("TrainingGrd_GrdXml") = ""
                .Item("TrainingGrd_TotXml") = ""
                .Item("TrainingGrd_DelRows") = ""
                .Item("TrainingGrd_GridRecCnt") = 0
            End With
            'Clearing New/Default Values Which are coming From BO/DO for New Mode.

            If dsFlds.Tables("SAM_tPreBenefitMst").Rows.Count <= 0 Then
                Dim drowKeyFlds As DataRow
                drowKeyFlds = dsFlds.Tables("SAM_tPreBenefitMst").NewRow
                dsFlds.Tables("SAM_tPreBenefitMst").Rows.Add(drowKeyFlds)
            End If
            ' Every master field becomes an empty string except NewBasic and FeePaid, which are
            ' reset to 0.
            With dsFlds.Tables("SAM_tPreBenefitMst").Rows(0)
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
                .Item("EmpType") = ""
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("PerBenefitId") = ""
                .Item("ContriDt") = ""
                .Item("Contribution") = ""
                .Item("ContriIncentives") = ""
                .Item("InstiName") = ""
                .Item("CourseTyp") = ""
                .Item("CourStDt") = ""
                .Item("CourEndDt") = ""
                .Item("Place") = ""
                .Item("NewBasic") = 0
                .Item("EffDt") = ""
                .Item("FeePaid") = 0
                .Item("PaidBy") = ""
                .Item("PaidDt") = ""
                .Item("CertiObtain") = ""
            End With
            'Clearing Command Button, Drop Down, Toolbar Properties.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drowCTLDEF As DataRow
                drowCTLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowCTLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            'Clearing OM Server Task.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowOMTask As DataRow
                drowOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    'Serves for the Ctls Which are Shown as Non-Key Field.
    Public Function FnShowNonKeyFlds( _
                ByVal ShwNonKeyflds As Boolean, _
                Optional ByVal IsSetFocus As Boolean = True) As Object
        ' Key and non-key controls always get opposite states. For example, ShwNonKeyflds = True
        ' enables the non-key groups, disables the key groups and focuses the first non-key
        ' control.
        Try
            ' On a child page, the parent form is locked entirely regardless of ShwNonKeyflds.
            If IsChildPage = True Then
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
            ' The page's own four groups always follow the argument, even on a child page.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            'To Set Focus to the First Control
            If IsSetFocus = True Then
                ' With IsSetFocus at its default of True, focus goes to the side that was just
                ' enabled.
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try

    End Function
    'Focus to the First TabIndex Ctl
    Public Function FnFocusToFirstKCtl() As Object
        ' Both branches do the same thing, so IsChildPage does not change where focus goes.
        Try
            If IsChildPage = True Then
                If TXTBranchID.Enabled = True Then SetFocus("TXTBranchID")
            Else
                If TXTBranchID.Enabled = True Then SetFocus("TXTBranchID")
            End If
        Catch
            Throw
        End Try
    End Function
    'Read/View/Update Dataset
    Public Function FnExecuteValues() As Object
        ' Element 0 of the reply array is returned to the caller, and element 1 is parsed into
        ' dsFlds. The order matters: the controls are copied in before stamping and serializing,
        ' so the message carries the current screen values.
        Try
            Dim strXmlString As String
            Dim VarRtn() As String
            ' Assigning Data Into DS
            FnAssignToDataset()
            ' The timestamp is formatted with Global_asax.DateFormat and written just before
            ' serialization, so each message carries the time it was built.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Create XMLMsg Use Function SetXMLString
            strXmlString = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            'Use Function SetToDB of objOMan
            VarRtn = objOMan.FnSetToDB(strXmlString, IIf(Me.blnAllowOverride = True, "1", "0"))
            'Use Function GetXMLString and Assign values into StrRtnErrMsg, dsFlds and ColDtls
            objXmlMsg.FuncGetXMLString(VarRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Pass ReturnMessage and ChangeColValues to Dataset
            FnExecuteValues = VarRtn(0)
            ' Runs after parsing, so it sees the evTaskName the server just returned.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    'Print Dataset
    Public Function FnPrintValues() As Object
        ' Uses the same sequence as FnExecuteValues, including the FnSetToDB call, and returns
        ' element 0 of the reply.
        Try
            Dim strXmlString As String
            Dim VarRtn() As String
            ' Assigning Data Into DS
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Create XMLMsg Use Function SetXMLString
            strXmlString = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            'Use Function SetToDB of objOMan
            VarRtn = objOMan.FnSetToDB(strXmlString, IIf(Me.blnAllowOverride = True, "1", "0"))
            'Use Function GetXMLString and Assign values into StrRtnErrMsg, dsFlds and ColDtls
            objXmlMsg.FuncGetXMLString(VarRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Pass ReturnMessage and ChangeColValues to Dataset
            FnPrintValues = VarRtn(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " User Interface Event Functions"
    'To run validation from WF and apply LostFocus
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        ' Along with the message, sends the name of the control and the event that fired through
        ' FnCallFrmUIEvent, so the reply can run that control's validation or lost-focus logic.
        Try
            Dim strXmlString As String
            Dim VarRtn() As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strXmlString = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg) 'Create XMLMsg Use Function SetXMLString
            VarRtn = objOMan.FnCallFrmUIEvent(strXmlString, CtlName, EventName, blnAllowOverride) 'Use Function SetToDB of objOMan
            objXmlMsg.FuncGetXMLString(VarRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = VarRtn(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    'To Initialize default values when page is loaded.
    Public Function FnPageInitFuncs() As String
        ' Skips FnAssignToDataset, so the dataset is sent as it stands (for example, straight
        ' after FnClearDataset) rather than from the controls.
        Try
            Dim strXmlString As String
            Dim VarRtn() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strXmlString = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg) 'Create XMLMsg Use Function SetXMLString
            VarRtn = objOMan.FnInitPage(strXmlString, blnAllowOverride) 'Use Function FnInitPage of objOMan
            objXmlMsg.FuncGetXMLString(VarRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = VarRtn(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    'To execute tasks at the client side through array (ScrTaskName).
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        ' Splits Value on "|". With FnName set, it builds one call per part: "A|B" with
        ' "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName,
        ' each part goes to FnExeCuteServerTasks and the return value stays Nothing.
        Try
            Dim parts() As String = Split(Value, "|")
            Dim Start, Finish As Integer
            Start = 0
            ' Finish is the last index, so the loop visits each split part exactly once.
            Finish = parts.Length - 1
            For J As Integer = Start To Finish
                If FnName <> "" Then
                    FnSplitTaskGrp &= FnName & "('" & parts(J) & "');"
                Else
                    'Call Server Side Fucntion
                    FnExeCuteServerTasks(parts(J))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    'To execute tasks at the client side through array (ScrTaskName)
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        ' Keeps evTaskName in ViewState so it persists across postbacks, and does nothing when the
        ' name is empty. IsFromPB only picks the script key. RegisterStartupScript ignores a
        ' second registration under the same key, so the two keys let both paths emit script in
        ' one request.
        Try
            Dim StrScript As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                ' Second pass over the same list with an empty function name, handing each task to
                ' the server side; this runs after the client script is registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                'AsgnEntColintoStorage will assign collection values to DropDownList, Rich Textbox and Grid. 
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML document with one Table element per page control, pairing the control
    ''' name with its display caption. It does not depend on dsFlds or any server reply.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return ("<DETAIL>  <Table>    <PageCtlName>BranchID</PageCtlName>    <PageCtlCaption>BranchID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CertiObtain</PageCtlName>    <PageCtlCaption>Whether Certification Obtained</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Contribution</PageCtlName>    <PageCtlCaption>Contribution</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ContriDt</PageCtlName>    <PageCtlCaption>Contribution Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ContriIncentives</PageCtlName>    <PageCtlCaption>Contribution Incentives</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CourEndDt</PageCtlName>    <PageCtlCaption>Course End Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CourseTyp</PageCtlName>    <PageCtlCaption>CourseType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CourStDt</PageCtlName>    <PageCtlCaption>Course Start Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpNo</PageCtlName>    <PageCtlCaption>Employee No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpType</PageCtlName>    <PageCtlCaption>Employee Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FeePaid</PageCtlName>    <PageCtlCaption>Fees Paid</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstiName</PageCtlName>    <PageCtlCaption>Institute Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NotableContribution</PageCtlName>    <PageCtlCaption>NotableContribution</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NotableContriGrd</PageCtlName>    <PageCtlCaption>NotableContriGrd</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PaidBy</PageCtlName>    <PageCtlCaption>Paid By</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PaidDt</PageCtlName>    <PageCtlCaption>Paid Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PerBenefitId</PageCtlName>    <PageCtlCaption>PerBenefitId</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Performance Benefit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Place</PageCtlName>    <PageCtlCaption>Place</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TrainingCourse</PageCtlName>    <PageCtlCaption>TrainingCourse</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TrainingGrd</PageCtlName>    <PageCtlCaption>TrainingGrd</PageCtlCaption>  </Table></DETAIL>")
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Receives each task name during FnSplitTaskGrp's server-side pass.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached to an event through AddHandler or page
    ''' markup.
    ''' </summary>
    Private Sub TTCOldBasic_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

End Class
#End Region
