' Handles the toolbar actions of a share account instance entry page (cancel, clear, edit, add,
' view and opening the main page) and sets the captions of its labels and grid columns. The
' actions talk to each other through ViewState: Cancel, Add, Edit and View set the ClrKeyFlds and
' ClrNonKeyFlds flags, and a later ProcClearAction reads them to decide which fields to wipe.
' Toolbar state goes to the client by prefixing HdnDynTlBrChange with the action code and a "#".
' Client behaviour such as focus, toolbar rebuild, OMTask scripts and report windows is sent as
' startup scripts registered under fixed keys.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Data
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.Script.Serialization
Imports TTDataAccess.DataAccess
Imports TTDataAccess.XMLDataAccess
Imports WELNONOFRW.FRW
Imports TTtext.Text
Imports WELNONO.OM
Imports OM_CustInfo.UL_ShareAccountInstance


Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Puts the page back in its starting state. It empties the status labels and their column
    ''' values, hides Xml2, sets both clear flags so the next Clear wipes key and non-key fields,
    ''' drops the focus target, and re-registers the default OMTask script.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try

            ' Parent form controls are only cleared when this page is not hosted as a child page.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True

            'To reset focus
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the second HdnPageQryStrVal segment (the screen code, as in
            ' ProcMainPgOpenAction) plus "PrntTlBarAXN", so each screen has its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing

            'To get back the default OMTask 
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            ' Under VB comparison rules an empty string also equals Nothing, so both a missing and
            ' an empty default task skip registration; True sends it under the "DefaultOMTask"
            ' key.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            'To avoid Define New
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the flags left by the previous action. Cancel sets both True, Add sets only the
    ''' non-key flag, and Edit and View set both False, so then only the dataset is cleared. A flag
    ''' that was never set compares False.
    ''' </summary>
    Private Sub ProcClearAction()
        Try

            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus moves only if no "focus" script is registered yet in this request, since
                ' SetFocus uses that same key.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If

            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' FnRetValues must return "-1" to proceed. Any other result shows a message for the current
    ''' toolbar action and leaves the page unchanged.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim RetVal

            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' If ToolTxt holds "E" and HdnDynTlBrChange holds "X", a modified record gives
            ' "E#D|Y:X" and an unmodified one gives "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If

            ' Both flags False so that a following Clear keeps the loaded record in all fields.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same "-1" check as Edit, but non-key controls are emptied before FnRetriveFromDs runs. A
    ''' later Clear then wipes only the non-key fields and keeps the key.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim RetVal

            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Query segments 1 to 4 are used as MID, SCR, MPT and ACR. DoLdCMenu records whether the
    ''' context menu should load: "N" when FnRetValues fails, "Y" once entity columns and dataset
    ''' fields are stored for the target page.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim sMptCode As String
            Dim sScrCode As String
            Dim sModCode As String
            Dim RetVal
            Dim sAcrCode As String

            sModCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            sScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            sMptCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            sAcrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            RetVal = FnRetValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"

            ' With segments M1, S1, P1 and A1 the target is
            ' StrOpenPageName?ACR=A1&MID=M1&SCR=S1&MPT=P1, plus &CHILD=YES for a child page.
            ' Passing False to Redirect lets the rest of the request run.
            If IsChildPage = True Then
                Response.Redirect(StrOpenPageName + "?ACR=" + sAcrCode + "&MID=" + sModCode + "&SCR=" + sScrCode + "&MPT=" + sMptCode + "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" + sAcrCode + "&MID=" + sModCode + "&SCR=" + sScrCode + "&MPT=" + sMptCode, False)
            End If
        Catch
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Read-only display: sets the action to "V", rebuilds the client toolbar, loads the record,
    ''' shows the non-key fields, and disables input and sub-controls while keeping buttons enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar type comes from ViewState ScrType if present, otherwise "Y" when the page has a
    ''' child page and "N" if not. The same value goes to HdnScrType and to both objTB calls in the
    ''' script.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript As String
            Dim strScrType As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If


            HdnScrType.Value = Trim(strScrType)
            StrScript = "<SCRIPT language='javascript'>" + "objTB.Build('" + Trim(strScrType) + "');" + "objTB.fnChangeTBBtn('" + Trim(strScrType) + "');" + "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The browser checks disabled before focusing, so a disabled control is left alone. The
    ''' "focus" key is the one ProcClearAction checks.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScrpt As String
            StrScrpt = "<SCRIPT language='javascript'>" + "if (document.getElementById('" + ctrl + "').disabled == false){" + "document.getElementById('" + ctrl + "').focus()};" + "</SCRIPT>"
            RegisterStartupScript("focus", StrScrpt)
        Catch
            Throw
        End Try

    End Sub
    'Registering OMTASK of Standard modes through Pagebuilder.
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        ' strTaskGroup is raw JavaScript wrapped in script tags. The two keys let a default task
        ' and a regular task both be registered in one response.
        Try
            Dim StrScrpt As String
            StrScrpt = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", StrScrpt)
            Else
                RegisterStartupScript("DefaultOMTask", StrScrpt)
            End If

        Catch
            Throw
        End Try
    End Sub

    'To clear the OMTask Dataset used in Standard modes.
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        ' Blanks the seven attribute columns of every TBLOMTASK row but keeps the rows; an empty
        ' table loops zero times.
        Try
            Dim Count As Integer
            Dim RCount As Integer
            RCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For Count = 0 To RCount
                With dsFlds.Tables("TBLOMTASK").Rows.Item(Count)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch
            Throw

        End Try

    End Sub


    'To Assign the Captions from EntCol to the Columns in the Grid.
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The prefix is the first query segment, the same value ProcAsgnValToCaptn uses as the
        ' menu id.
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim Count As Integer
            Dim RCount As Integer
            Dim xmlNL As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strXPath As String

            RCount = DView.Count - 1

            For Count = 0 To RCount
                ' Mid starting at prefix length plus 2 drops the prefix and one separator
                ' character. For example, prefix "UL01" and Name "UL01_BrID" give Mid(...,6) =
                ' "BrID".
                strXPath = "DETAIL/Table[PageCtlName='" + Mid(DView(Count)("Name"), strPrefix.Length + 2) + "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXPath)

                ' Entries with no matching PageCtlName are skipped, and only the first
                ' PageCtlCaption under a match is overwritten.
                If Not IsNothing(xmlNode) Then
                    xmlNL = xmlNode.ParentNode.SelectNodes("PageCtlCaption")

                    If xmlNL.Count > 0 Then
                        xmlNL.Item(0).InnerText = DView(Count)("Value")
                    End If
                End If
            Next

        Catch
            Throw

        End Try
    End Sub


    'Open Report Window
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrScrpt As String
            ' Backslashes are doubled so the path keeps them inside the JavaScript string literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScrpt = "<script language='javascript'>" & _
                            "window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                        "</script>"
            RegisterStartupScript("OpenReport", StrScrpt)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each label gets its text from FnAsgnCaptn, given the XML document, a default English
    ''' caption, the control key, and a resource read in strlang under menu id plus "_" plus that
    ''' key.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' With menu id "M1" the resource key here is "M1_PGCaption"; the other labels follow
            ' the same pattern with their own keys.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Share Account Instance", "PGCaption", objTdll.FNReadResource(strMenuId + "_" + "PGCaption", strlang, "CAPTION"))

            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId + "_" + "BrID", strlang, "CAPTION"))

            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Member Type", "PrdID", objTdll.FNReadResource(strMenuId + "_" + "PrdID", strlang, "CAPTION"))

            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Member Id", "AcctID", objTdll.FNReadResource(strMenuId + "_" + "AcctID", strlang, "CAPTION"))


            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId + "_" + "CusID", strlang, "CAPTION"))

            LCBOAcctCyID.Text = FnAsgnCaptn(xmlDoc, "Currency Id", "AcctCyID", objTdll.FNReadResource(strMenuId + "_" + "AcctCyID", strlang, "CAPTION"))


            LLBLWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId + "_" + "WhetherRepatriate", strlang, "CAPTION"))


            LTXTRepatriateCountry.Text = FnAsgnCaptn(xmlDoc, "Repatriate Country", "RepatriateCountry", objTdll.FNReadResource(strMenuId + "_" + "RepatriateCountry", strlang, "CAPTION"))


            LTTDDtOfLeaving_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Leaving", "DtOfLeaving", objTdll.FNReadResource(strMenuId + "_" + "DtOfLeaving", strlang, "CAPTION"))

            LTTDDtOfLandingIndia_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Landing", "DtOfLandingIndia", objTdll.FNReadResource(strMenuId + "_" + "DtOfLandingIndia", strlang, "CAPTION"))

            LTXTPlaceOfLanding.Text = FnAsgnCaptn(xmlDoc, "Place Of Landing", "PlaceOfLanding", objTdll.FNReadResource(strMenuId + "_" + "PlaceOfLanding", strlang, "CAPTION"))


            LTXTConstituent.Text = FnAsgnCaptn(xmlDoc, "Constituent", "Constituent", objTdll.FNReadResource(strMenuId + "_" + "Constituent", strlang, "CAPTION"))

            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId + "_" + "Remarks", strlang, "CAPTION"))


        Catch
            Throw
        End Try

    End Sub
End Class
