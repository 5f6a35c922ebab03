' Drives the employee master entry page: it sets which fields can be edited and makes the page's
' round trips to a server-side handler. The enable helpers switch the key fields (employee type
' and number) and the non-key fields in opposite directions, and FnShowNonKeyFlds coordinates them
' and then places focus. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs
' share one path: stamp evDateTime, serialise ColnEntVar and dsFlds to XML, send it through
' objOMan, unpack element 1 of the reply, return element 0, then run FnExecuteTask. FnExecuteTask
' turns a pipe-separated evTaskName into client script calls and server task calls. FnClearDataset
' resets the shared dsFlds rows, and FnXMLforCaption supplies fixed control captions.
#Region " Imports "

Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Collections
Imports System.ComponentModel
Imports System.Web.SessionState
Imports System.Web.HttpServerUtility
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math

#End Region


Partial Public Class UL_EmpMst_Add : Inherits System.Web.UI.Page


#Region "User Function:Enable Non Key Controls"

    '-------------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '-------------------------------------------------------------------

    Public Function FnEnableCtls(ByVal Enabled As Boolean) ''''''NonKeyFlds

        ' Puts every non-key input, the three detail grids and their entry fields into the same
        ' state. Server controls take Enabled directly, while the address button and the three
        ' add-to-grid buttons are set through Disabled and so take the inverse, so True still
        ' means usable for all of them.
        Try
            txtEmpName.Enabled = Enabled
            txtBranchID.Enabled = Enabled
            cboEmpSex.Enabled = Enabled
            ttdEmpDOB.Enabled = Enabled
            cboEmpCast.Enabled = Enabled
            txtNameCaste.Enabled = Enabled
            cboEmpDesig.Enabled = Enabled
            cboEmpRelign.Enabled = Enabled
            cboNation.Enabled = Enabled
            cboEmpBld.Enabled = Enabled
            cboWheRep.Enabled = Enabled
            txtDomisalPla.Enabled = Enabled
            ttdRepDT.Enabled = Enabled
            cboWheMarr.Enabled = Enabled
            ttdDTMarr.Enabled = Enabled
            ttdEmpDOJ.Enabled = Enabled
            addEmpResadd.Disabled = Not Enabled
            cboRelaBank.Enabled = Enabled
            cboBnkSplCat.Enabled = Enabled
            txtBnkRelNme.Enabled = Enabled
            cboBnkGen.Enabled = Enabled
            ttdDTPromtion.Enabled = Enabled
            GrdGrdQulification.Enabled = Enabled
            btnAddToGrdGrdQulification.Disabled = Not Enabled
            txtCourse.Enabled = Enabled
            txtCourDesc.Enabled = Enabled
            txtPlace.Enabled = Enabled
            txtUnversty.Enabled = Enabled
            ttdFrmDT.Enabled = Enabled
            ttdToDT.Enabled = Enabled
            txtYrPass.Enabled = Enabled
            txtClsObt.Enabled = Enabled
            cboIsTech.Enabled = Enabled
            cboIsProf.Enabled = Enabled
            GrdGrdFamily.Enabled = Enabled
            btnAddToGrdGrdFamily.Disabled = Not Enabled
            txtFamNam.Enabled = Enabled
            cboFamRelation.Enabled = Enabled
            ttdFamDOB.Enabled = Enabled
            cboFamSex.Enabled = Enabled
            cboFamSpouse.Enabled = Enabled
            cboFamIsEmp.Enabled = Enabled
            txtFamOccu.Enabled = Enabled
            txtFamDesig.Enabled = Enabled
            txtFamComNam.Enabled = Enabled
            txtFamComAdd.Enabled = Enabled
            txtFamAnnuInc.Enabled = Enabled
            ttdFamDOJOrg.Enabled = Enabled
            cboFamWheTrans.Enabled = Enabled
            GrdGrdLang.Enabled = Enabled
            btnAddToGrdGrdLang.Disabled = Not Enabled
            cboLang.Enabled = Enabled
            cboLangsp.Enabled = Enabled
            cboLangRd.Enabled = Enabled
            cboLangWt.Enabled = Enabled
            txtPANNo.Enabled = Enabled
            txtPFNo.Enabled = Enabled
            txtSBNO.Enabled = Enabled
        Catch 'Enable Tab Page 
            ' A bare Throw rethrows the caught exception with its original stack trace, so the Try
            ' block adds no handling of its own; the same pattern recurs in the methods below.
            Throw
        End Try

    End Function

#End Region

#Region "User Function:Enable Parent frame Controls"

    '---------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '---------------------------------------------------------------

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function


#End Region

#Region "User Function:Enable Card's Button Controls"

    '---------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '---------------------------------------------------------------

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean) ''''''Card's Button Controls

        Try
            ' Only the employee address button is set here. FnEnableCtls also sets it, so when
            ' both are called with different flags, whichever runs last wins.
            addEmpResadd.Disabled = Not Enabled
        Catch 'Enable Card's Button Controls 
            Throw
        End Try
    End Function

#End Region

#Region "User Function:Enable Parent Frame's Key Controls"

    '---------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '---------------------------------------------------------------

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)

        Try
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "User Function:Enable Key Enable/Disable Controls"

    '--------------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '--------------------------------------------------------------------

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean) 'setparentctls''''''Key Enable/Disable Controls

        Try
            ' These two fields form the record key. FnShowNonKeyFlds always passes the inverse of
            ' its non-key flag here, so the key can be typed only while the detail fields are
            ' locked, and the other way round.
            cboEmpType.Enabled = Enabled
            txtEmpNo.Enabled = Enabled
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "User Function:Enable Parent Frame's SubKey Controls"

    '--------------------------------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '--------------------------------------------------------------------------------------

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)

        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "User Function:Enable SubKey Enable/Disable Controls"

    '-------------------------------------------------------------------
    'Enable/Disable Yes:True  No:False 
    '-------------------------------------------------------------------

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            ' The employee-number lookup trigger is locked together with the key fields, because
            ' FnShowNonKeyFlds gives it the same inverted flag it gives FnEnableKeyCtls.
            TTFTXTEmpNo.Disabled = Not Enabled
            ' The class is removed and then added again so that the element carries only one of
            ' the two style names, find or finddisabled, and its look stays in step with Disabled.
            TTFTXTEmpNo.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTEmpNo.Attributes.Add("Class", "find")
            Else
                TTFTXTEmpNo.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "User Function:Enable Parent Frame's Non Key Controls"

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "User Function:Enable SubKey Enable/Disable Controls"

    '-------------------------------------------------------------------
    'Enable/Disable Yes:True  No:False
    '-------------------------------------------------------------------

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try
            ' The branch and course lookup triggers move with the non-key fields, because
            ' FnShowNonKeyFlds passes the flag here uninverted; this is the opposite of the
            ' employee-number trigger. Their style class is swapped the same way as in
            ' FnEnableSubKeyCtls.
            TTFTXTBranchID.Disabled = Not Enabled
            TTFTXTCourse.Disabled = Not Enabled
            TTFTXTBranchID.Attributes.Remove("Class")
            TTFTXTCourse.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBranchID.Attributes.Add("Class", "find")
                TTFTXTCourse.Attributes.Add("Class", "find")
            Else
                TTFTXTBranchID.Attributes.Add("Class", "finddisabled")
                TTFTXTCourse.Attributes.Add("Class", "finddisabled")
            End If
        Catch 'Enable/Disable SubKey Controls
            Throw
        End Try
    End Function

#End Region

#Region "User Functions : Getting the XMLValue and Set it to the Detail XML For toolbar Buttons"

    '-----------------------------------------------------
    'CtlName-->Control Name 
    'TableName -->Table Name 
    'SetXml -->True to assign, False to Retreive 
    '-----------------------------------------------------

    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            ' With SetXml True, the value of column CtlName in row 0 of TableName is copied into
            ' the Hdnxml hidden field. With False, the method returns without touching anything.
            ' Row 0 must exist, or the row indexer throws and the exception is rethrown.
            If SetXml = True Then  'To Assign Value 
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "User Function : Clear the Dataset Values Before Server side Validation /Add /Modify /Delete "

    ''' <summary>
    ''' Resets row 0 of each of four dsFlds tables to empty values. When a table has no rows, an
    ''' empty row is added first, because the resets that follow address Rows(0) and would throw on
    ''' an empty table. Rows after the first are left as they are, and every column named must
    ''' exist, or Item throws ArgumentException.
    ''' </summary>
    Public Function FnClearDataset()

        Try

            ' A row made by NewRow already matches the table's columns; it is only attached to the
            ' table by Rows.Add, and after that it can be reached as Rows(0).
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drControl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            ' Control-state row: the hidden fields, the address, and for each grid its XML, total
            ' XML and deleted-row list are blanked. The three GridRecCnt counters are set to the
            ' number 0 rather than to an empty string.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Autonum") = ""
                .Item("ADDHDN") = ""
                .Item("ADDREADHDN") = ""
                .Item("EmpResadd") = ""
                .Item("GrdQulification_GrdXml") = ""
                .Item("GrdQulification_TotXml") = ""
                .Item("GrdQulification_DelRows") = ""
                .Item("GrdQulification_GridRecCnt") = 0
                .Item("GrdFamily_GrdXml") = ""
                .Item("GrdFamily_TotXml") = ""
                .Item("GrdFamily_DelRows") = ""
                .Item("GrdFamily_GridRecCnt") = 0
                .Item("FamComAdd") = ""
                .Item("GrdLang_GrdXml") = ""
                .Item("GrdLang_TotXml") = ""
                .Item("GrdLang_DelRows") = ""
                .Item("GrdLang_GridRecCnt") = 0

            End With
            ' This is the same empty-table guard as for TBLCONTROL. drMaster is declared inside
            ' each If block, so reusing the name in the later blocks does not clash.
            If dsFlds.Tables("SAM_tEmpMaster").Rows.Count <= 0 Then
                Dim drMaster As DataRow = dsFlds.Tables("SAM_tEmpMaster").NewRow
                dsFlds.Tables("SAM_tEmpMaster").Rows.Add(drMaster)
            End If
            ' Every field of the employee record, including the qualification, family and language
            ' entry fields and the dates, is set to an empty string, so these columns must accept
            ' a string value.
            With dsFlds.Tables("SAM_tEmpMaster").Rows(0)
                .Item("EmpType") = ""
                .Item("EmpNo") = ""
                .Item("EmpName") = ""
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
                .Item("EmpSex") = ""
                .Item("EmpDOB") = ""
                .Item("EmpCast") = ""
                .Item("NameCaste") = ""
                .Item("EmpDesig") = ""
                .Item("EmpRelign") = ""
                .Item("Nation") = ""
                .Item("EmpBld") = ""
                .Item("WheRep") = ""
                .Item("DomisalPla") = ""
                .Item("RepDT") = ""
                .Item("WheMarr") = ""
                .Item("DTMarr") = ""
                .Item("EmpDOJ") = ""
                .Item("BnkRelNme") = ""
                .Item("BnkGen") = ""
                .Item("DTPromtion") = ""
                .Item("Course") = ""
                .Item("CourDesc") = ""
                .Item("Place") = ""
                .Item("Unversty") = ""
                .Item("FrmDT") = ""
                .Item("ToDT") = ""
                .Item("YrPass") = ""
                .Item("ClsObt") = ""
                .Item("IsTech") = ""
                .Item("IsProf") = ""
                .Item("FamNam") = ""
                .Item("FamRelation") = ""
                .Item("FamDOB") = ""
                .Item("FamSex") = ""
                .Item("FamSpouse") = ""
                .Item("FamIsEmp") = ""
                .Item("FamOccu") = ""
                .Item("FamDesig") = ""
                .Item("FamComNam") = ""
                .Item("FamAnnuInc") = ""
                .Item("FamDOJOrg") = ""
                .Item("FamWheTrans") = ""
                .Item("Lang") = ""
                .Item("Langsp") = ""
                .Item("LangRd") = ""
                .Item("LangWt") = ""
                .Item("RelaBank") = ""
                .Item("BnkSplCat") = ""
                .Item("PFNo") = ""
                .Item("PANNo") = ""
                .Item("SBNO") = ""

            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drMaster As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drMaster)
            End If
            ' Four definition values in TBLCONTROLDEF are blanked the same way.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With
            ' For TBLOMTASK this method only makes sure a row exists; clearing its columns is left
            ' to ProcClearOMTaskDS, which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drMaster As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drMaster)
            End If

            'Call Omtask clear procedure
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "User Function - Show NonKeyflds"

    '----------------------------------------------------------------------------------
    'Function for disabling the controls if no records found and enabling after the data 
    'manuplation toolbar click  
    '-----------------------------------------------------------------------------------

    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        ' On a child page the parent frame is locked completely, whatever the flag says. Otherwise
        ' the parent's non-key groups follow ShwNonKeyflds and its key groups take the inverse, in
        ' the same way as the page's own controls below.
        Try
            If IsChildPage = True Then 'To if the Page is Child Page Disable All the Parent Controls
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
            ' Example: with ShwNonKeyflds True, the name, dates, grids and branch and course
            ' lookups are enabled, and the employee type, employee number and its lookup are
            ' disabled. With False, each of these is switched the other way.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            ' Focus is placed only after all the enabling is done, because FnFocusToFirstKCtl sets
            ' focus only when the employee-type list is already enabled; called earlier, it could
            ' skip setting focus.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then 'To Check Whether Focus Set To First Key Crtl If Enable is False Otherwise Nonkey
                    FnFocusToFirstCtl() 'Set Focus To First NonKey Control
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Funtion Focus first Key Control"

    ''' <summary>
    ''' Sends focus to the employee-type list, the first key field, by passing its ID to the page's
    ''' SetFocus. When the list is disabled, no focus is set, and child and standalone pages behave
    ''' the same. VB names ignore case, so CBOEmpType is the same cboEmpType that FnEnableKeyCtls
    ''' toggles.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If CBOEmpType.Enabled = True Then
                    SetFocus("CBOEmpType")
                End If
            Else
                If CBOEmpType.Enabled = True Then
                    SetFocus("CBOEmpType")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "User Function : Exceute Value "

    '-------------------------------------------------------------------------------------
    'In this Function collect the information required to save/modify/delete records from
    'the page and fire the events for datamanuplation 
    '-------------------------------------------------------------------------------------

    '-------------------------------------------
    'Allow the override message for AfterPost event to issue warning msg or exception based 
    'on condition in the TIP_CS class 
    '-------------------------------------------
    '1- True  0- False 
    '-------------------------------------------
    Public Function FnExecuteValues()

        ' FnAssignToDataset has to run first, so that dsFlds holds the page's current values
        ' before it is serialised. The reply array must have at least two elements: element 0 goes
        ' back to the caller, and element 1 is the XML that FuncGetXMLString unpacks.
        ' blnAllowOverride is sent with the request as it stands.
        Try
            Dim FnRetArr() As String
            'Collect information for HEAD into Dataset 
            FnAssignToDataset()
            ' Now is read once for the date and the time. The time part is TimeSpan text with two
            ' spaces before it, for example "14:05:09.1234567" when the fractional ticks are nonzero.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Function will pass the Key Value as an Arraylist and Empty Dataset which structure  
            'same as Main table for deleting the records
            FnRetArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply is unpacked before FnExecuteTask reads evTaskName, so any task names set
            ' by the reply are picked up there.
            objXmlMsg.FuncGetXMLString(FnRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Execute  server trigger tasks coming from dataset
            FnExecuteValues = FnRetArr(0)
            ' Tasks run last, after the return value has been captured, so an exception thrown by
            ' a task still reaches the caller through the rethrow.
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Execute Print"

    ''' <summary>
    ''' Takes exactly the same steps as FnExecuteValues, including the FnSetToDB call. Nothing in
    ''' this method marks the request as a print, so any difference on the server side has to come
    ''' from values already in ColnEntVar or dsFlds after FnAssignToDataset.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim FnRetArr() As String
            'Collect information for HEAD into Dataset 
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            'Function will pass the Key Value as an Arraylist and Empty Dataset which structure
            'same as Main table for deleting the records
            FnRetArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Execute  server trigger tasks coming from dataset
            FnPrintValues = FnRetArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "User Function to handle events from code page"
    '--------------------------------------------------------------------------------------
    'This Function used to handle Events from the Web Pages
    '--------------------------------------------------------------------------------------

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        ' Same round trip as a save, but routed through FnCallFrmUIEvent together with the names
        ' of the control and the event that fired, for example CtlName "cboEmpType" with the event
        ' name the caller passes. Element 0 of the reply is returned as a string.
        Try
            'Declare Variable to hold the collection of Arraylist
            Dim FnRetArr() As String
            'Collect information for Condition Tbl into Dataset 
            FnAssignToDataset()
            ' evDateTime is set after the page values are collected and before serialisation, so
            ' the stamp travels inside the request XML.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnRetArr must come back with at least two entries; indexing 0 and 1 throws
            ' otherwise, and the exception is rethrown to the caller.
            FnRetArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Execute  server trigger tasks coming from dataset
            FnUIEventRtnFuncs = FnRetArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Handle Initilization of the page"
    '--------------------------------------------------------------------------------------
    'This Function used to Initialise the values from server to Web page
    '--------------------------------------------------------------------------------------
    Public Function FnPageInitFuncs() As String
        ' Unlike the other round trips, this one does not call FnAssignToDataset, so the request
        ' carries dsFlds and ColnEntVar as they already stand rather than the controls' current
        ' values. FnExecuteTask then runs any tasks the initialisation reply names.
        Try
            Dim FnRetArr() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            FnRetArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FnRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Execute  server trigger tasks coming from dataset
            FnPageInitFuncs = FnRetArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "User Function:Split Task Group Function"
    '-------------------------------------------------------------------------------------
    'This Function is used to Split the Task GrpName and FnName separated by |
    '-------------------------------------------------------------------------------------
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        ' FnName chooses between two modes. With a name, it builds script text: Value "A|B" with
        ' FnName "FnExecuteTasks" gives FnExecuteTasks('A');FnExecuteTasks('B'); . With an empty
        ' name, it hands each piece to FnExeCuteServerTasks in order and returns Nothing.
        Try
            Dim arrSplit() As String
            Dim i As Integer

            ' The VB runtime Split returns one element when no pipe is present, so a single task
            ' name still produces exactly one call.
            arrSplit = Split(Value, "|")
            For i = 0 To arrSplit.Length - 1
                If FnName <> "" Then 'Pass the JavaScript Function to Execute the Task
                    ' The return variable starts as Nothing, which VB string concatenation treats
                    ' as empty, so the first call is appended with no leading text.
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + arrSplit(i) + "');"
                Else 'Execute the Server Side Task 
                    ' Each piece is passed on exactly as it is, including the empty pieces that
                    ' come from a leading, trailing or doubled pipe; for example, "A||B" gives A,
                    ' then an empty name, then B.
                    Call FnExeCuteServerTasks(arrSplit(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "User Function : Execute Task "
    '------------------------------------------------------------------------------------
    'This Function is used to collect the Task Group Name from the Detail Datasets
    'and grouped by pipe(|) and send to clint side sythax
    '------------------------------------------------------------------------------------

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        ' ViewState keeps evTaskName across postbacks under ScrTaskName. A missing value skips
        ' everything, because in VB's comparison Nothing equals an empty string.
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                ' Builds one script block; for example, evTaskName "T1|T2" gives <SCRIPT
                ' language='javascript'>FnExecuteTasks('T1');FnExecuteTasks('T2');</SCRIPT>.
                Dim StrRegScr As String = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' Two keys are used because RegisterStartupScript keeps only the first script
                ' registered under a given key in a request. A call with IsFromPB True can
                ' therefore add its block alongside one already registered under ExecuteTask.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrRegScr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrRegScr)
                End If
                ' The same names are then run on the server, after the client script has been
                ' registered. AsgnEntColintoStorage follows only when task names were present.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "XML File for the PageCtlCaption and Messages for Page"

    ''' <summary>
    ''' Returns a fixed XML string with one Table element per control under DETAIL, pairing
    ''' PageCtlName with its display caption; some entries, such as ADDHDN and Autonum, just repeat
    ''' their own name. The string is built only from literals, so every call returns the same text,
    ''' and changing a caption means editing its Table block here.
    ''' </summary>
    Public Function FnXMLforCaption() As String

        'Note: XML only for the controls which needs Caption.  
        'ie,if any Caption need to be changed at runtime
        'Add the Controls to be changed at runtime in the XML STRING variable
        'Array of Caption is passed in the Key1 of Entity collection
        Try
            Return "<DETAIL>" & _
            "  <Table>" & _
            "    <PageCtlName>ADDHDN</PageCtlName>" & _
            "    <PageCtlCaption>ADDHDN</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>ADDREADHDN</PageCtlName>" & _
            "    <PageCtlCaption>ADDREADHDN</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Autonum</PageCtlName>" & _
            "    <PageCtlCaption>Autonum</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BnkGen</PageCtlName>" & _
            "    <PageCtlCaption>Relative Gender</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BnkRelNme</PageCtlName>" & _
            "    <PageCtlCaption>Relative Name</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BnkSplCat</PageCtlName>" & _
            "    <PageCtlCaption>Special Category</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BranchID</PageCtlName>" & _
            "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>ClsObt</PageCtlName>" & _
            "    <PageCtlCaption>Class Obtained</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>CourDesc</PageCtlName>" & _
            "    <PageCtlCaption>Course Description</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Course</PageCtlName>" & _
            "    <PageCtlCaption>Course</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>DomisalPla</PageCtlName>" & _
            "    <PageCtlCaption>Place Of Domicile/HomeState</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>DTMarr</PageCtlName>" & _
            "    <PageCtlCaption>Date of Married</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>DTPromtion</PageCtlName>" & _
            "    <PageCtlCaption>DT.Of Promotion To Present cadre</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpBld</PageCtlName>" & _
            "    <PageCtlCaption>Blood Group</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpCast</PageCtlName>" & _
            "    <PageCtlCaption>Employee Caste</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpDesig</PageCtlName>" & _
            "    <PageCtlCaption>Employee Designation</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpDOB</PageCtlName>" & _
            "    <PageCtlCaption>Date Of Birth</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpDOJ</PageCtlName>" & _
            "    <PageCtlCaption>Date Of Joining</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpName</PageCtlName>" & _
            "    <PageCtlCaption>Employee Name</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpNo</PageCtlName>" & _
            "    <PageCtlCaption>Employee No</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpRelign</PageCtlName>" & _
            "    <PageCtlCaption>Employee Religion</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpResadd</PageCtlName>" & _
            "    <PageCtlCaption>Employee Address</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpSex</PageCtlName>" & _
            "    <PageCtlCaption>Gender</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpType</PageCtlName>" & _
            "    <PageCtlCaption>Employee Type</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamAnnuInc</PageCtlName>" & _
            "    <PageCtlCaption>Annual Income</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamComAdd</PageCtlName>" & _
            "    <PageCtlCaption>Company Address</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamComNam</PageCtlName>" & _
            "    <PageCtlCaption>Company Name</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamDesig</PageCtlName>" & _
            "    <PageCtlCaption>Designation</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamDOB</PageCtlName>" & _
            "    <PageCtlCaption>Date Of Birth</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamDOJOrg</PageCtlName>" & _
            "    <PageCtlCaption>Date Of Joining</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamilyDetails</PageCtlName>" & _
            "    <PageCtlCaption>FamilyDetails</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamIsEmp</PageCtlName>" & _
            "    <PageCtlCaption>Is Employee</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamNam</PageCtlName>" & _
            "    <PageCtlCaption>Name</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamOccu</PageCtlName>" & _
            "    <PageCtlCaption>Occupation</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamRelation</PageCtlName>" & _
            "    <PageCtlCaption>RelationShip</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamSex</PageCtlName>" & _
            "    <PageCtlCaption>Gender</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamSpouse</PageCtlName>" & _
            "    <PageCtlCaption>Spouse/Depandent</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FamWheTrans</PageCtlName>" & _
            "    <PageCtlCaption>Whether Transferable Job</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FrmDT</PageCtlName>" & _
            "    <PageCtlCaption>From Date</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>GrdFamily</PageCtlName>" & _
            "    <PageCtlCaption>GrdFamily</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>GrdLang</PageCtlName>" & _
            "    <PageCtlCaption>GrdLanguage</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>GrdQulification</PageCtlName>" & _
            "    <PageCtlCaption>GrdQulification</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>IsProf</PageCtlName>" & _
            "    <PageCtlCaption>Is Professional</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>IsTech</PageCtlName>" & _
            "    <PageCtlCaption>Is Technical</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Lang</PageCtlName>" & _
            "    <PageCtlCaption>Language</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>LangRd</PageCtlName>" & _
            "    <PageCtlCaption>Read</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Langsp</PageCtlName>" & _
            "    <PageCtlCaption>Speak</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>LanguagesKnown</PageCtlName>" & _
            "    <PageCtlCaption>LanguagesKnown</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>LangWt</PageCtlName>" & _
            "    <PageCtlCaption>Write</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Nation</PageCtlName>" & _
            "    <PageCtlCaption>Nationality</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>PersonalDetails</PageCtlName>" & _
            "    <PageCtlCaption>PersonalDetails</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>PGCaption</PageCtlName>" & _
            "    <PageCtlCaption>Employee Master</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Place</PageCtlName>" & _
            "    <PageCtlCaption>Place</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>PstGrd</PageCtlName>" & _
            "    <PageCtlCaption>Present Grade</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Qualification</PageCtlName>" & _
            "    <PageCtlCaption>Qualification</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>RelaBank</PageCtlName>" & _
            "    <PageCtlCaption>Relatives In Bank</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>ToDT</PageCtlName>" & _
            "    <PageCtlCaption>To Date</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Unversty</PageCtlName>" & _
            "    <PageCtlCaption>University</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>WheMarr</PageCtlName>" & _
            "    <PageCtlCaption>Whether Married</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>WheRep</PageCtlName>" & _
            "    <PageCtlCaption>Whether Repatriate</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>YrPass</PageCtlName>" & _
            "    <PageCtlCaption>Year Of Passing</PageCtlCaption>" & _
            "  </Table>" & _
            "</DETAIL>"
        Catch 'Function for getting the control captions as XmlString
            Throw
        End Try

    End Function
#End Region

#Region "User Defined Functions"

#Region "Execute Server Defined Functions"
    '-----------------------------------------------------------------------------------
    'To Write User Defined function create the function with function name and return
    'as string declare and call the function under this same function 
    '---------------------------------------------------------------------------------
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

#End Region


#End Region

End Class
