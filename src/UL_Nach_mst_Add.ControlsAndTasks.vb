Imports Microsoft.VisualBasic
Imports System.Data
Imports System
Imports math = System.Math
Imports System.DBNull
Imports System.Web.UI
Imports Microsoft.VisualBasic.DateAndTime
Imports System.IO.Directory
Imports System.IO.File
Imports System.Text.RegularExpressions
Imports System.Xml.XPath
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.HttpServerUtility

Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page
    'This is template for Master-Detail Table UI Page.
    'Implements UI Functionality for Entry Points, Change Events, Button Click Events, Page Level Task Groups 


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

    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        'Place Frequently used sub routine here
        'SetXml Value should be True to Set value from Bound Ctls to Hidden Fields
        Try
            ' Nothing happens when SetXml is False. Row 0 of TableName and the column CtlName must
            ' exist, or the error is rethrown.
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset() As Object
        'Place Code to Initialise Dataset to appropriate values 
        Try
            'Clear the dataset and if not table available in the dataset then add the table
            Dim dr0 As DataRow
            ' The With block below indexes Rows(0), so a row is added only when the table is
            ' empty. An existing row 0 is reused and overwritten, and any later rows are left
            ' untouched.
            If dsFlds.Tables("Lon_tNachmandate").Rows.Count <= 0 Then
                dr0 = dsFlds.Tables("Lon_tNachmandate").NewRow()
                dsFlds.Tables("Lon_tNachmandate").Rows.Add(dr0)
            End If
             
            With dsFlds.Tables("Lon_tNachmandate").Rows(0)
                .Item("BrID") = ""
                .Item("AcctID") = ""

                .Item("CusName") = ""
                .Item("Mandatedate") = ""
                .Item("Sponcode") = ""
                .Item("Utilicode") = ""
                .Item("Nameofutility") = ""
                .Item("Action") = ""
                .Item("Actype") = ""
                .Item("Debitamt") = ""
                .Item("Maxamt") = ""
                .Item("Legalacct") = ""
                .Item("Nameofcus") = ""
                .Item("Micr") = ""
                .Item("Frequency") = ""
                .Item("Startdate") = ""

                .Item("Strday") = ""
                .Item("Strmonth") = ""
                .Item("Stryear") = ""
                .Item("Endday") = ""
                .Item("Endmonth") = ""
                .Item("Endyear") = ""


                .Item("Cycle") = ""
                .Item("endate") = ""
                .Item("Cusinfo") = ""
                .Item("Telephone") = ""
                .Item("Mobileno") = ""

                .Item("Emailid") = ""
                .Item("Approve") = ""
                .Item("Imagename") = ""
                .Item("Status") = ""


                .Item("excycleid") = ""
                .Item("Action") = ""
            End With

            ' TBLCONTROLDEF needs the same single row before Rows(0) is reset.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
            dr0 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr0)
        End If
        With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            .Item("HDU_PK_ID") = ""
            .Item("URL") = ""
            .Item("DynTlBrChange") = ""
            .Item("DisableAll") = ""
        End With

            ' The TBLOMTASK row is only ensured here, and ProcClearOMTaskDS does the clearing.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr0 = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr0)
            End If
        ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        'Do not change this code
        Try
            ' A child page always locks every parent form control. Otherwise parent key controls
            ' take the opposite state of the non-key ones, so key and non-key fields are never
            ' editable together.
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
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            ' Focus follows whichever group was just enabled.
            If IsSetFocus Then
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

    Public Function FnFocusToFirstKCtl()
        'Sets focus to the first enabled key control on the page   
        'Do not change this code
        Try
            If IsChildPage = True Then
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            End If
            If IsChildPage = True Then
                ' SetFocus keeps only the first call in a response, so TXTNACAcct takes focus
                ' only when TXTBrID is not enabled.
                If TXTNACAcct.Enabled Then SetFocus(TXTNACAcct.ClientID)
            Else
                If TXTNACAcct.Enabled Then SetFocus(TXTNACAcct.ClientID)
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day,
            ' e.g. "<date>  14:05:09.1234567".
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SaveXml() As String
            ' FnAssignToDataset must run first so the serialised XML holds the current control
            ' values. SaveXml(0) is the value returned to the caller and SaveXml(1) is the dataset
            ' XML.
            SaveXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The returned XML is loaded back into dsFlds before FnExecuteTask runs. That order
            ' matters because FnExecuteTask reads evTaskName from the dataset, so reversing it
            ' would run the previous request's tasks.
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SaveXml() As String
            ' This is the same round trip as FnExecuteValues, so printing also sends the entries
            ' through FnSetToDB.
            SaveXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim SaveXml() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' CtlName and EventName go to the business layer with the data so it can apply the
            ' change handling for that field.
            SaveXml = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Public Function FnPageInitFuncs() As String
        Dim SaveXml() As String
        Try
            ' Page initialisation builds the dataset with FnInitDataset rather than
            ' FnAssignToDataset, so no control values are read.
            FnInitDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            SaveXml = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        'This Function Splits the Task Group String and Fills Them in a Dataset
        Dim i As Integer
        Dim IntTskCount As Integer
        Dim TmpArr() As String
        Try
            ' Each "|"-separated name becomes one task. For example, "Close|Reload" with FnName
            ' "FnExecuteTasks" gives "FnExecuteTasks('Close');FnExecuteTasks('Reload');". A
            ' trailing "|" adds a call with an empty name.
            TmpArr = Split(Value, "|")
            'Cycle into the Split String and Populate the Dataset
            IntTskCount = (TmpArr.Length - 1)
            For i = 0 To IntTskCount
                If FnName <> "" Then
                    ' The function result starts as Nothing, which VB concatenation treats as an
                    ' empty string.
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + TmpArr(i) + "');"
                Else
                    'Execute the Client Side Tasks that are available as tasks 
                    'CLose,ReLoad are examples
                    Call FnExeCuteServerTasks(TmpArr(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim StrTaskBlock As String
        Try
            'Get The Task name Available 
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            'This function will execute the Client Side tasks  that are available in the DS evTaskName determined after Execution of 
            'Each function above 
            If ViewState("ScrTaskName") <> "" Then
                'Change the Below Function to FnExeCuteClientTasks if Client Side Tasks is to be Executed
                StrTaskBlock = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Both keys exist because ASP.NET ignores a second startup script registered with
                ' the same key. A block from a postback goes under "DefaultExecuteTask" so it is
                ' not dropped when "ExecuteTask" was already registered in the same request.
                If IsFromPB = False Then
                    'When executing task from the page onload or click event of unmapped button ,the code will be registered with key as ExecuteTask.Registration of script block with ExecuteTask as key from Page Onload with Redispatch 
                    'also will not cause an issue because script registered with same key will be ignored by ASP.NET framework
                    RegisterStartupScript("ExecuteTask", StrTaskBlock)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrTaskBlock)
                End If
                'Execute the tasks that are available for Server Side Execution
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                'Assign the Entity Collection Vatiables to the HDntxt Controls on the Page 
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnXMLforCaption() As String
        'This Function Provides a means to determine the committed field values on the page 
        'Also used in hyper-linked pages when the hid form is to be populated based on the source page
        Try
            Dim StrXml As String
            ' Each field appears with a caption equal to its control name, in the order listed.
            StrXml = "<DETAIL>   <Table>   <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>BrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>AcctID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusName</PageCtlName>    <PageCtlCaption>CusName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Mandatedate</PageCtlName>    <PageCtlCaption>Mandatedate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Sponcode</PageCtlName>    <PageCtlCaption>Sponcode</PageCtlCaption>  </Table> <Table>    <PageCtlName>Utilicode</PageCtlName>    <PageCtlCaption>Utilicode</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Nameofutility</PageCtlName>    <PageCtlCaption>Nameofutility</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Action</PageCtlName>    <PageCtlCaption>Action</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Actype</PageCtlName>    <PageCtlCaption>Actype</PageCtlCaption>  </Table><Table>    <PageCtlName>Debitamt</PageCtlName>    <PageCtlCaption>Debitamt</PageCtlCaption>  </Table><Table>    <PageCtlName>Maxamt</PageCtlName>    <PageCtlCaption>Maxamt</PageCtlCaption>  </Table><Table>    <PageCtlName>Legalacct</PageCtlName>    <PageCtlCaption>Legalacct</PageCtlCaption>  </Table><Table>    <PageCtlName>Nameofcus</PageCtlName>    <PageCtlCaption>Nameofcus</PageCtlCaption>  </Table><Table>    <PageCtlName>Micr</PageCtlName>    <PageCtlCaption>Micr</PageCtlCaption>  </Table> <Table>    <PageCtlName>Nbank</PageCtlName>    <PageCtlCaption>Nbank</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Frequency</PageCtlName>    <PageCtlCaption>Frequency</PageCtlCaption>  </Table> <Table>    <PageCtlName>Startdate</PageCtlName>    <PageCtlCaption>Startdate</PageCtlCaption>  </Table><Table>    <PageCtlName>endate</PageCtlName>    <PageCtlCaption>endate</PageCtlCaption>  </Table><Table>    <PageCtlName>Cusinfo</PageCtlName>    <PageCtlCaption>Cusinfo</PageCtlCaption>  </Table><Table>    <PageCtlName>Telephone</PageCtlName>    <PageCtlCaption>Telephone</PageCtlCaption>  </Table> <Table>    <PageCtlName>Mobileno</PageCtlName>    <PageCtlCaption>Mobileno</PageCtlCaption>  </Table> <Table>    <PageCtlName>Emailid</PageCtlName>    <PageCtlCaption>Emailid</PageCtlCaption>  </Table> <Table>    <PageCtlName>Approve</PageCtlName>    <PageCtlCaption>Approve</PageCtlCaption>  </Table> <Table>    <PageCtlName>Imagename</PageCtlName>    <PageCtlCaption>Imagename</PageCtlCaption>  </Table><Table>    <PageCtlName>Strday</PageCtlName>    <PageCtlCaption>Strday</PageCtlCaption>  </Table><Table>    <PageCtlName>Strmonth</PageCtlName>    <PageCtlCaption>Strmonth</PageCtlCaption>  </Table><Table>    <PageCtlName>Stryear</PageCtlName>    <PageCtlCaption>Stryear</PageCtlCaption>  </Table><Table>    <PageCtlName>Endday</PageCtlName>    <PageCtlCaption>Endday</PageCtlCaption>  </Table><Table>    <PageCtlName>Endmonth</PageCtlName>    <PageCtlCaption>Endmonth</PageCtlCaption>  </Table><Table>    <PageCtlName>Endyear</PageCtlName>    <PageCtlCaption>Endyear</PageCtlCaption>  </Table><Table>    <PageCtlName>Cycle</PageCtlName>    <PageCtlCaption>Cycle</PageCtlCaption>  </Table></DETAIL>"
            Return StrXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        'This Function should be used to Execute Tasks at the Server Side .There will not be any 
        'Redirects to Client side dueing execution of tasks 
    End Function
 

    Protected Sub TXTAddress2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTUtility.TextChanged

    End Sub

End Class
