' Helpers for the customer entry page. They register client-side scripts for control focus, task
' groups and a report pop-up, and blank the task columns of a task table. They also rewrite
' captions in an XML caption document, build the nested menu XML shown in Xml2, and fill every
' field label with its caption. The caption and menu helpers read a prefix from HdnPageQryStrVal
' through FnRetPageHdnVal(..., 1), so that hidden field must be filled before they run. Every
' method catches and rethrows, so failures reach the caller unchanged.
Imports System.Xml
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls.HtmlControl
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports OM_CustInfo
Imports System.Web.Script.Serialization

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Emits a startup script that focuses the element whose client id is ctrl, but only when that
    ''' element is not disabled. This avoids the browser error that focusing a disabled control
    ''' raises. The script is registered under the key "focus", and Page.RegisterStartupScript keeps
    ''' only the first script per key, so only the first SetFocus call in a request takes effect.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim sFocusScript As String
            sFocusScript = "<SCRIPT language='javascript'>" & "if (document.getElementById('" & ctrl & "').disabled == false)" & "{document.getElementById('" & ctrl & "').focus()};" & "</SCRIPT>"
            RegisterStartupScript("focus", sFocusScript)
        Catch Ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace. The
            ' handler adds nothing beyond making the error path explicit.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps caller-supplied JavaScript in a script block and registers it to run on page load. The
    ''' text is inserted as is, so strTaskGroup must already be valid script.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strTask As String

            strTask = "<SCRIPT language='javascript'>" & _
                        strTaskGroup & "</SCRIPT>"
            ' The flag picks one of two registration keys, so a normal task script and a default
            ' task script can both be emitted in one request. A second call with the same flag in
            ' the same request is ignored because the key is already registered.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strTask)
            Else
                RegisterStartupScript("DefaultOMTask", strTask)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven task-setting columns of every row in TBLOMTASK while keeping the rows and
    ''' their other columns. An empty table leaves the loop with nothing to do. If the dataset has
    ''' no TBLOMTASK table, Tables("TBLOMTASK") returns Nothing and the resulting exception is
    ''' rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim drTask As DataRow
                drTask = dsFlds.Tables("TBLOMTASK").Rows(i)
                drTask.Item("CTLID") = ""
                drTask.Item("ENABLE") = ""
                drTask.Item("VISIBLE") = ""
                drTask.Item("READONLY") = ""
                drTask.Item("ROWHIDE") = ""
                drTask.Item("CLEARCTL") = ""
                drTask.Item("FOCUSTOCTRL") = ""
                drTask = Nothing
            Next
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies caption overrides from a DataView into the caption XML. Each row's Name, minus the
    ''' page prefix and one separator character, is matched against a PageCtlName under
    ''' DETAIL/Table. The row's Value is then written into that entry's first PageCtlCaption. Rows
    ''' with no matching entry, or whose entry has no PageCtlCaption, are skipped silently.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, _
                                                    ByVal DView As DataView)
        Dim StrPrefix As String
        Try
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim nodeList As XmlNodeList
            Dim node As XmlNode
            Dim strXMLTag As String
            Dim intCtXMLTag As Integer
            For intCtXMLTag = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at prefix length + 2 drops the prefix plus the
                ' character after it. For example, with prefix "ABC" and Name "ABC_BrId", Mid
                ' starts at position 5 and yields "BrId", giving
                ' DETAIL/Table[PageCtlName='BrId']/PageCtlName.
                strXMLTag = "DETAIL/Table[PageCtlName='" & Mid(DView(intCtXMLTag)("Name"), StrPrefix.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(strXMLTag)

                If Not IsNothing(node) Then
                    ' The match returns the PageCtlName node itself, so the caption is read from
                    ' its parent, the Table element, which holds the PageCtlCaption sibling.
                    nodeList = node.ParentNode.SelectNodes("PageCtlCaption")
                    If nodeList.Count > 0 Then
                        nodeList.Item(0).InnerText = DView(intCtXMLTag)("Value")
                    End If
                End If
            Next
        Catch Ex As Exception
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Fetches the child menu for a toolbar entry as a DataSet, turns it into nested XML and binds
    ''' it to Xml2. The first table becomes the menus level, and each later table becomes a deeper
    ''' items level linked to the one above. Xml2 is hidden when the service signals "Exit" or
    ''' returns no second-level rows.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim dsChildMnu As New DataSet
        Dim intCt As Integer
        Dim dsReltn As DataRelation
        Dim StrMID As String
        Dim Xmldoc As New XmlDocument
        Dim StrXML As String
        Dim ct1 As Integer
        Try
            ' A MID in the query string wins over the hidden field. In VB a missing query key
            ' (Nothing) compares equal to "", so an absent MID also falls back to
            ' FnRetPageHdnVal(..., 1).
            If Request.QueryString("MID") <> "" Then
                StrMID = Request.QueryString("MID")
            Else
                StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            dsChildMnu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMID, Session("evJobRole"))
            ' The dataset and table names become the element names in GetXml, producing a menubars
            ' root with menus elements inside.
            dsChildMnu.DataSetName = "menubars"
            If dsChildMnu.Tables.Count > 0 Then
                dsChildMnu.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" is the signal for no menu. Xml2
                ' is hidden and the menu XML is left unbuilt.
                If dsChildMnu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsChildMnu.Tables.Count > 1 Then
                If dsChildMnu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsChildMnu.Tables(1).TableName = "items"
                ' Links the menus table's first column to the first column of the second table.
                ' With createConstraints = True, duplicate parent keys or child keys without a
                ' parent make Relations.Add throw.
                dsReltn = New DataRelation("items", dsChildMnu.Tables(0).Columns(0), dsChildMnu.Tables(1).Columns(0), True)
                dsChildMnu.Relations.Add(dsReltn)
                ' Nested relations make GetXml write child rows inside their parent row's element
                ' instead of as flat siblings.
                dsReltn.Nested = True

            End If


            ' Renames each table after the first to items1, items2 and so on, and links table
            ' ct1's second column to table ct1+1's first column. That renames the table just named
            ' "items" to "items1"; the "items" relation still holds the table object, so it stays
            ' valid. The last table gets no outgoing relation.
            For ct1 = 1 To dsChildMnu.Tables.Count - 1
                dsChildMnu.Tables(ct1).TableName = "items" & ct1
                If ct1 + 1 <= dsChildMnu.Tables.Count - 1 Then
                    dsReltn = New DataRelation("items" & ct1, dsChildMnu.Tables(ct1).Columns(1), dsChildMnu.Tables(ct1 + 1).Columns(0), True)
                    dsChildMnu.Relations.Add(dsReltn)
                    dsReltn.Nested = True
                End If  'to set relation

            Next
            StrXML = dsChildMnu.GetXml()
            If dsChildMnu.Tables.Count > 1 Then
                For intCt = 1 To dsChildMnu.Tables.Count - 1
                    ' GetXml needs distinct table names, so the levels are written as items1,
                    ' items2 and so on, then collapsed to a single items tag. For example,
                    ' menubars/menus/items1/items2 becomes menubars/menus/items/items. Matching
                    ' the closing bracket keeps "<items1>" from touching "<items10>".
                    StrXML = Replace(StrXML, "<items" & intCt & ">", "<items>", 1, -1)
                    StrXML = Replace(StrXML, "</items" & intCt & ">", "</items>", 1, -1)
                Next
            End If
            ' With no tables, Xml2 is left exactly as it was, neither bound nor hidden.
            If dsChildMnu.Tables.Count > 0 Then
                Xmldoc.LoadXml(StrXML)
                Xml2.Document = Xmldoc
                Xml2.Visible = True
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Registers a script that opens the report path in a pop-up window named OpenReport. Later
    ''' calls reuse that same browser window.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' The path goes inside a single-quoted JavaScript string, where a backslash starts an
            ' escape. Doubling them keeps the path intact, so "\\srv\rpt" is emitted as
            ' "\\\\srv\\rpt" and the browser reads back "\\srv\rpt".
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strgScript As String
            strgScript = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strgScript)
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets every field label's text from FnAsgnCaptn. Each call passes the caption XML, a fallback
    ''' English caption, the field's caption key, and the resource text looked up under prefix + "_"
    ''' + key in the current language. The key, not the label's name, is what ties a label to its
    ''' XML and resource entries.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim StrPrefix As String
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' For example, with prefix "ABC" the page caption's resource key is "ABC_PGCaption",
            ' and "PGCaption" is the key passed to FnAsgnCaptn.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Customer Entity Details", "PGCaption", objTdll.FNReadResource(StrPrefix & "_PGCaption", strlang, "CAPTION"))
            LTXTBrId.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrId", objTdll.FNReadResource(StrPrefix & "_BrId", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(StrPrefix & "_CusID", strlang, "CAPTION"))
            ' Two labels share the fallback "Title" but use separate keys, TitleShrtDescr here and
            ' Title further down, so each can be captioned independently.
            LCBOTitleShrtDescr.Text = FnAsgnCaptn(xmlDoc, "Title", "TitleShrtDescr", objTdll.FNReadResource(StrPrefix & "_TitleShrtDescr", strlang, "CAPTION"))
            LTXTMemLName.Text = FnAsgnCaptn(xmlDoc, "Customer Name", "MemLName", objTdll.FNReadResource(StrPrefix & "_MemLName", strlang, "CAPTION"))
            LTXTConstCode.Text = FnAsgnCaptn(xmlDoc, "Constitution", "ConstCode", objTdll.FNReadResource(StrPrefix & "_ConstCode", strlang, "CAPTION"))
            LTTDDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth / Date of Incorporation", "DOB", objTdll.FNReadResource(StrPrefix & "_DOB", strlang, "CAPTION"))
            LTTDExpemFr_Text.Text = FnAsgnCaptn(xmlDoc, "ExemptedFrom", "ExemptedFrom", objTdll.FNReadResource(StrPrefix & "_ExemptedFrom", strlang, "CAPTION"))
            LTTDExpemto_Text.Text = FnAsgnCaptn(xmlDoc, "ExemptedTo", "ExemptedTo", objTdll.FNReadResource(StrPrefix & "_ExemptedTo", strlang, "CAPTION"))
            LCBOGender.Text = FnAsgnCaptn(xmlDoc, "Gender", "Gender", objTdll.FNReadResource(StrPrefix & "_Gender", strlang, "CAPTION"))
            LCBOMaritalStatus.Text = FnAsgnCaptn(xmlDoc, "Marital Status", "MaritalStatus", objTdll.FNReadResource(StrPrefix & "_MaritalStatus", strlang, "CAPTION"))
            LTXTMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "Father/ Spouse Name", "MemFatHusLName", objTdll.FNReadResource(StrPrefix & "_MemFatHusLName", strlang, "CAPTION"))
            LTXTDepndLName.Text = FnAsgnCaptn(xmlDoc, "Dependent Name", "DepndLName", objTdll.FNReadResource(StrPrefix & "_DepndLName", strlang, "CAPTION"))
            LCBODepndReln.Text = FnAsgnCaptn(xmlDoc, "Relation", "DepndReln", objTdll.FNReadResource(StrPrefix & "_DepndReln", strlang, "CAPTION"))
            LTTDDepndDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Birth", "DepndDOB", objTdll.FNReadResource(StrPrefix & "_DepndDOB", strlang, "CAPTION"))
            LCBOOccupation.Text = FnAsgnCaptn(xmlDoc, "Occupation", "Occupation", objTdll.FNReadResource(StrPrefix & "_Occupation", strlang, "CAPTION"))
            ' Keys are matched exactly as written, so "Proffession" must keep this spelling in the
            ' caption XML and the resources.
            LCBOProffession.Text = FnAsgnCaptn(xmlDoc, "Profession", "Proffession", objTdll.FNReadResource(StrPrefix & "_Proffession", strlang, "CAPTION"))
            LCBOEmployedIn.Text = FnAsgnCaptn(xmlDoc, "EmployedIn", "EmployedIn", objTdll.FNReadResource(StrPrefix & "_EmployedIn", strlang, "CAPTION"))
            LCBOGrade.Text = FnAsgnCaptn(xmlDoc, "Grade", "Grade", objTdll.FNReadResource(StrPrefix & "_Grade", strlang, "CAPTION"))
            LTTNYrsinService.Text = FnAsgnCaptn(xmlDoc, "Years In Service", "YrsinService", objTdll.FNReadResource(StrPrefix & "_YrsinService", strlang, "CAPTION"))
            LTXTEmployersName.Text = FnAsgnCaptn(xmlDoc, "Employer's Name", "EmployersName", objTdll.FNReadResource(StrPrefix & "_EmployersName", strlang, "CAPTION"))
            LCBOAnnualIncome.Text = FnAsgnCaptn(xmlDoc, "Annual Income", "AnnualIncome", objTdll.FNReadResource(StrPrefix & "_AnnualIncome", strlang, "CAPTION"))
            LCBOHeadofthefamily.Text = FnAsgnCaptn(xmlDoc, "Head of the family", "Headofthefamily", objTdll.FNReadResource(StrPrefix & "_Headofthefamily", strlang, "CAPTION"))
            LCBOWhetherStaff.Text = FnAsgnCaptn(xmlDoc, "Customer Category", "WhetherStaff", objTdll.FNReadResource(StrPrefix & "_WhetherStaff", strlang, "CAPTION"))
            LTXTEmpId.Text = FnAsgnCaptn(xmlDoc, "Employee ID", "EmpId", objTdll.FNReadResource(StrPrefix & "_EmpId", strlang, "CAPTION"))
            LCBOEducation.Text = FnAsgnCaptn(xmlDoc, "Education", "Education", objTdll.FNReadResource(StrPrefix & "_Education", strlang, "CAPTION"))
            LTXTIntroducerID.Text = FnAsgnCaptn(xmlDoc, "Introducer ID", "IntroducerID", objTdll.FNReadResource(StrPrefix & "_IntroducerID", strlang, "CAPTION"))
            LTXTIdShrtDescr.Text = FnAsgnCaptn(xmlDoc, "Id Proof", "IdShrtDescr", objTdll.FNReadResource(StrPrefix & "_IdShrtDescr", strlang, "CAPTION"))
            LTXTIdNo.Text = FnAsgnCaptn(xmlDoc, "Id Number", "IdNo", objTdll.FNReadResource(StrPrefix & "_IdNo", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(StrPrefix & "_Image", strlang, "CAPTION"))
            LTXTInitial.Text = FnAsgnCaptn(xmlDoc, "Initial", "Initial", objTdll.FNReadResource(StrPrefix & "_Initial", strlang, "CAPTION"))
            ' Here the key differs from the label's name: LTXTDisc is keyed "Discount", and
            ' LCBORelapar further down is keyed "RelatedPar". Renaming a label therefore does not
            ' change which caption it gets.
            LTXTDisc.Text = FnAsgnCaptn(xmlDoc, "Discount", "Discount", objTdll.FNReadResource(StrPrefix & "_Discount", strlang, "CAPTION"))
            LTXTGSTNo.Text = FnAsgnCaptn(xmlDoc, "GSTNo", "GSTNo", objTdll.FNReadResource(StrPrefix & "_GSTNo", strlang, "CAPTION"))
            LTXTPanNo.Text = FnAsgnCaptn(xmlDoc, "PAN", "PanNo", objTdll.FNReadResource(StrPrefix & "_PanNo", strlang, "CAPTION"))
            LCBOTitle.Text = FnAsgnCaptn(xmlDoc, "Title", "Title", objTdll.FNReadResource(StrPrefix & "_Title", strlang, "CAPTION"))
            ' Uses a separate key from the customer's Initial label, so the dependent's initial
            ' can carry its own caption.
            LTXTInitial_CUS_tDependentDetl.Text = FnAsgnCaptn(xmlDoc, "Initial", "Initial_CUS_tDependentDetl", objTdll.FNReadResource(StrPrefix & "_Initial_CUS_tDependentDetl", strlang, "CAPTION"))
            LCBOGSTFlag.Text = FnAsgnCaptn(xmlDoc, "GSTFlag", "GSTFlag", objTdll.FNReadResource(StrPrefix & "_GSTFlag", strlang, "CAPTION"))
            LCBORelapar.Text = FnAsgnCaptn(xmlDoc, "RelatedPar", "RelatedPar", objTdll.FNReadResource(StrPrefix & "_RelatedPar", strlang, "CAPTION"))
            LCBOIncTaxReq.Text = FnAsgnCaptn(xmlDoc, "IncTaxReq", "IncTaxReq", objTdll.FNReadResource(StrPrefix & "_IncTaxReq", strlang, "CAPTION"))
            LCBOSurType.Text = FnAsgnCaptn(xmlDoc, "Father/ Spouse", "SurType", objTdll.FNReadResource(StrPrefix & "_SurType", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(StrPrefix & "_Remarks", strlang, "CAPTION"))
            LADDAddress.Text = FnAsgnCaptn(xmlDoc, "Address", "Address", objTdll.FNReadResource(StrPrefix & "_Address", strlang, "CAPTION"))
            LCBOGradeLevel.Text = FnAsgnCaptn(xmlDoc, "GradeLevel", "GradeLevel", objTdll.FNReadResource(StrPrefix & "_GradeLevel", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Member Type", "PrdID", objTdll.FNReadResource(StrPrefix & "_PrdID", strlang, "CAPTION"))
            LCBOWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(StrPrefix & "_WhetherRepatriate", strlang, "CAPTION"))
            LTXTRepatriateCountry.Text = FnAsgnCaptn(xmlDoc, "Repatriate Country", "RepatriateCountry", objTdll.FNReadResource(StrPrefix & "_RepatriateCountry", strlang, "CAPTION"))
            LTTDDtOfLeaving_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Leaving", "DtOfLeaving", objTdll.FNReadResource(StrPrefix & "_DtOfLeaving", strlang, "CAPTION"))
            LTTDDtOfLandingIndia_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Landing", "DtOfLandingIndia", objTdll.FNReadResource(StrPrefix & "_DtOfLandingIndia", strlang, "CAPTION"))
            LTXTPlaceOfLanding.Text = FnAsgnCaptn(xmlDoc, "Place Of Landing", "PlaceOfLanding", objTdll.FNReadResource(StrPrefix & "_PlaceOfLanding", strlang, "CAPTION"))
            LCBOAcctCyID.Text = FnAsgnCaptn(xmlDoc, "Currency Id", "AcctCyID", objTdll.FNReadResource(StrPrefix & "_AcctCyID", strlang, "CAPTION"))
            LTXTConstituent.Text = FnAsgnCaptn(xmlDoc, "Constituent", "Constituent", objTdll.FNReadResource(StrPrefix & "_Constituent", strlang, "CAPTION"))
            LTXTAltID.Text = FnAsgnCaptn(xmlDoc, "Alternative ID", "AltID", objTdll.FNReadResource(StrPrefix & "_AltID", strlang, "CAPTION"))
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "Charges", "ChargeId", objTdll.FNReadResource(StrPrefix & "_ChargeId", strlang, "CAPTION"))
            LLBLAcctID.Text = FnAsgnCaptn(xmlDoc, "Member ID", "AcctID", objTdll.FNReadResource(StrPrefix & "_AcctID", strlang, "CAPTION"))
            LCBOCustomerType.Text = FnAsgnCaptn(xmlDoc, "CustomerType", "CustomerType", objTdll.FNReadResource(StrPrefix & "_CustomerType", strlang, "CAPTION"))
            LTXTIntroBrID.Text = FnAsgnCaptn(xmlDoc, "Introducer Branch ID", "IntroBrID", objTdll.FNReadResource(StrPrefix & "_IntroBrID", strlang, "CAPTION"))
            ' The group heading labels drop the "GN_" part of their names from the key, so
            ' LTXTGN_MemberDetails reads the caption stored under "MemberDetails".
            LTXTGN_MemberDetails.Text = FnAsgnCaptn(xmlDoc, "MemberDetails", "MemberDetails", objTdll.FNReadResource(StrPrefix & "_MemberDetails", strlang, "CAPTION"))
            LTXTGN_IntroducerDetails.Text = FnAsgnCaptn(xmlDoc, "IntroducerDetails", "IntroducerDetails", objTdll.FNReadResource(StrPrefix & "_IntroducerDetails", strlang, "CAPTION"))
            LTXTGN_ProofOfIdentity.Text = FnAsgnCaptn(xmlDoc, "ProofOfIdentity", "ProofOfIdentity", objTdll.FNReadResource(StrPrefix & "_ProofOfIdentity", strlang, "CAPTION"))
            LTXTGN_ITParticulars.Text = FnAsgnCaptn(xmlDoc, "ITParticulars", "ITParticulars", objTdll.FNReadResource(StrPrefix & "_ITParticulars", strlang, "CAPTION"))
            LTXTGN_EmploymentDetails.Text = FnAsgnCaptn(xmlDoc, "EmploymentDetails", "EmploymentDetails", objTdll.FNReadResource(StrPrefix & "_EmploymentDetails", strlang, "CAPTION"))
            LTXTGN_SpecialInformation.Text = FnAsgnCaptn(xmlDoc, "SpecialInformation", "SpecialInformation", objTdll.FNReadResource(StrPrefix & "_SpecialInformation", strlang, "CAPTION"))
            LTXTGN_PersonalDetails.Text = FnAsgnCaptn(xmlDoc, "PersonalDetails", "PersonalDetails", objTdll.FNReadResource(StrPrefix & "_PersonalDetails", strlang, "CAPTION"))
            LTXTGN_DependentDetails.Text = FnAsgnCaptn(xmlDoc, "DependentDetails", "DependentDetails", objTdll.FNReadResource(StrPrefix & "_DependentDetails", strlang, "CAPTION"))
            LTXTGN_Images.Text = FnAsgnCaptn(xmlDoc, "Images", "Images", objTdll.FNReadResource(StrPrefix & "_Images", strlang, "CAPTION"))
        Catch Ex As Exception
            Throw
        End Try
    End Sub

End Class
