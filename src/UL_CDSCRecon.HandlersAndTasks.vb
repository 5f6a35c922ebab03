' Supplies a page's caption text and runs a paged grid whose per-row dropdowns are switched on or
' off by branch. FnXMLforCaption returns a fixed XML document that pairs each page control name
' with the caption shown for it. FnExeCuteServerTasks turns a task name into a call on
' FnCtlSpecTasks. Clicking upt rebinds grid1 through GridBind, enables save, and then enables or
' disables every row's ddlcdsc dropdown according to the branch id held in the session under
' evBrId. Paging sets grid1's new page index and rebinds through the same GridBind, so both
' handlers share the grid's binding logic and rely on it running before any row is touched.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports TDALModule.TDAL
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports TTUtils.UtilsFunc
Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the caption map as one string: a DETAIL root holding one Table element per control,
    ''' each with a PageCtlName (the control key) and a PageCtlCaption (the display text). Captions
    ''' can repeat across keys: Detail and DependentDetails both read DependentDetails, Title and
    ''' TitleShrtDescr both read Title, and Initial and Initial_CUS_tDependentDetl both read
    ''' Initial. A lookup from caption back to name can therefore return more than one match. Where
    ''' no friendlier text is given, the caption equals the name, as with AcctCharge or CheckSum.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' The body only joins string literals, so almost nothing here can fail; the handler simply
        ' passes any exception on.
        Try
            ' The number of spaces before some Table tags varies between two, one and none. That
            ' whitespace sits between elements, so an XML reader treats all entries alike. To add
            ' a control, insert another Table block with both child elements inside DETAIL. Each
            ' literal is joined with & and a line continuation, so a missing & or underscore
            ' breaks the whole expression.
            Return "<DETAIL>" & _
                    "  <Table>" & _
                     "    <PageCtlName>AcctCharge</PageCtlName>" & _
                     "    <PageCtlCaption>AcctCharge</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AcctCyID</PageCtlName>" & _
                     "    <PageCtlCaption>Currency Id</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AcctID</PageCtlName>" & _
                     "    <PageCtlCaption>Member ID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Address</PageCtlName>" & _
                     "    <PageCtlCaption>Address</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AddressHdn</PageCtlName>" & _
                     "    <PageCtlCaption>AddressHdn</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AddressRdOnly</PageCtlName>" & _
                     "    <PageCtlCaption>AddressRdOnly</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AltID</PageCtlName>" & _
                     "    <PageCtlCaption>Alternative ID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AnnualIncome</PageCtlName>" & _
                     "    <PageCtlCaption>Annual Income</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>AutoNum</PageCtlName>" & _
                     "    <PageCtlCaption>AutoNum</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>BrId</PageCtlName>" & _
                     "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>BusnsDate</PageCtlName>" & _
                     "    <PageCtlCaption>BusnsDate</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ChargeId</PageCtlName>" & _
                     "    <PageCtlCaption>Charges</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>CheckSum</PageCtlName>" & _
                     "    <PageCtlCaption>CheckSum</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ConstCode</PageCtlName>" & _
                     "    <PageCtlCaption>Constitution</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Constituent</PageCtlName>" & _
                     "    <PageCtlCaption>Constituent</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ConstypeHdn</PageCtlName>" & _
                     "    <PageCtlCaption>ConstypeHdn</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>CusID</PageCtlName>" & _
                     "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>CustomerType</PageCtlName>" & _
                     "    <PageCtlCaption>CustomerType</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>DependentDetails</PageCtlName>" & _
                     "    <PageCtlCaption>DependentDetails</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>DepndDOB</PageCtlName>" & _
                     "    <PageCtlCaption>Date of Birth</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>DepndLName</PageCtlName>" & _
                     "    <PageCtlCaption>Dependent Name</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>DepndReln</PageCtlName>" & _
                     "    <PageCtlCaption>Relation</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Description</PageCtlName>" & _
                     "    <PageCtlCaption>Description</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Detail</PageCtlName>" & _
                     "    <PageCtlCaption>DependentDetails</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>DOB</PageCtlName>" & _
                     "    <PageCtlCaption>Date Of Birth / Date of Incorporation</PageCtlCaption>" & _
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
                     "    <PageCtlName>Education</PageCtlName>" & _
                     "    <PageCtlCaption>Education</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>EmpId</PageCtlName>" & _
                     "    <PageCtlCaption>Employee ID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>EmployedIn</PageCtlName>" & _
                     "    <PageCtlCaption>EmployedIn</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>EmployersName</PageCtlName>" & _
                     "    <PageCtlCaption>Employer's Name</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>EmploymentDetails</PageCtlName>" & _
                     "    <PageCtlCaption>EmploymentDetails</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Gender</PageCtlName>" & _
                     "    <PageCtlCaption>Gender</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Grade</PageCtlName>" & _
                     "    <PageCtlCaption>Grade</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>GradeLevel</PageCtlName>" & _
                     "    <PageCtlCaption>GradeLevel</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Headofthefamily</PageCtlName>" & _
                     "    <PageCtlCaption>Head of the family</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>IdNo</PageCtlName>" & _
                     "    <PageCtlCaption>Id Number</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>IdShrtDescr</PageCtlName>" & _
                     "    <PageCtlCaption>Id Proof</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Image</PageCtlName>" & _
                     "    <PageCtlCaption>Image</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ImageHdn</PageCtlName>" & _
                     "    <PageCtlCaption>ImageHdn</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Images</PageCtlName>" & _
                     "    <PageCtlCaption>Images</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>IncTaxReq</PageCtlName>" & _
                     "    <PageCtlCaption>IncTaxReq</PageCtlCaption>" & _
                     "  </Table>" & _
                       " <Table>" & _
                     "    <PageCtlName>GSTFlag</PageCtlName>" & _
                     "    <PageCtlCaption>GSTFlag</PageCtlCaption>" & _
                     "  </Table>" & _
                     " <Table>" & _
                     "    <PageCtlName>RelatedPar</PageCtlName>" & _
                     "    <PageCtlCaption>RelatedPar</PageCtlCaption>" & _
                     "  </Table>" & _
                       "<Table>" & _
                     "    <PageCtlName>ExemptedFrom</PageCtlName>" & _
                     "    <PageCtlCaption>ExemptedFrom</PageCtlCaption>" & _
                     "  </Table>" & _
                       " <Table>" & _
                     "    <PageCtlName>ExemptedTo</PageCtlName>" & _
                     "    <PageCtlCaption>ExemptedTo</PageCtlCaption>" & _
                     "  </Table>" & _
                     " <Table>" & _
                     "    <PageCtlName>Initial</PageCtlName>" & _
                     "    <PageCtlCaption>Initial</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Initial_CUS_tDependentDetl</PageCtlName>" & _
                     "    <PageCtlCaption>Initial</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>IntroBrID</PageCtlName>" & _
                     "    <PageCtlCaption>Introducer Branch ID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>IntroducerDetails</PageCtlName>" & _
                     "    <PageCtlCaption>IntroducerDetails</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>IntroducerID</PageCtlName>" & _
                     "    <PageCtlCaption>Introducer ID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ITParticulars</PageCtlName>" & _
                     "    <PageCtlCaption>ITParticulars</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>MaritalStatus</PageCtlName>" & _
                     "    <PageCtlCaption>Marital Status</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>MemberDetails</PageCtlName>" & _
                     "    <PageCtlCaption>MemberDetails</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>MemFatHusLName</PageCtlName>" & _
                     "    <PageCtlCaption>Father/ Spouse Name</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>MemLName</PageCtlName>" & _
                     "    <PageCtlCaption>Customer Name</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>MnuID</PageCtlName>" & _
                     "    <PageCtlCaption>MnuID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>NewCusID</PageCtlName>" & _
                     "    <PageCtlCaption>NewCusID</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Occupation</PageCtlName>" & _
                     "    <PageCtlCaption>Occupation</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>OprBrId</PageCtlName>" & _
                     "    <PageCtlCaption>OprBrId</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>PanNo</PageCtlName>" & _
                     "    <PageCtlCaption>PAN</PageCtlCaption>" & _
                     "  </Table>" & _
                        " <Table>" & _
                     "    <PageCtlName>Discount</PageCtlName>" & _
                     "    <PageCtlCaption>Discount</PageCtlCaption>" & _
                     "  </Table>" & _
                        " <Table>" & _
                     "    <PageCtlName>GSTNo</PageCtlName>" & _
                     "    <PageCtlCaption>GSTNo</PageCtlCaption>" & _
                     "  </Table>" & _
                     " <Table>" & _
                     "    <PageCtlName>PersonalDetails</PageCtlName>" & _
                     "    <PageCtlCaption>PersonalDetails</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>PGCaption</PageCtlName>" & _
                     "    <PageCtlCaption>Customer Entity Details</PageCtlCaption>" & _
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
                     "    <PageCtlName>Proffession</PageCtlName>" & _
                     "    <PageCtlCaption>Profession</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ProofOfIdentity</PageCtlName>" & _
                     "    <PageCtlCaption>ProofOfIdentity</PageCtlCaption>" & _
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
                     "    <PageCtlName>ScrMVal</PageCtlName>" & _
                     "    <PageCtlCaption>ScrMVal</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>ShrType</PageCtlName>" & _
                     "    <PageCtlCaption>ShrType</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>SNo</PageCtlName>" & _
                     "    <PageCtlCaption>SNo</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>SpecialInformation</PageCtlName>" & _
                     "    <PageCtlCaption>SpecialInformation</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>SurType</PageCtlName>" & _
                     "    <PageCtlCaption>Father/ Spouse</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>Title</PageCtlName>" & _
                     "    <PageCtlCaption>Title</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>TitleShrtDescr</PageCtlName>" & _
                     "    <PageCtlCaption>Title</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>WhetherRepatriate</PageCtlName>" & _
                     "    <PageCtlCaption>Whether Repatriate</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>WhetherStaff</PageCtlName>" & _
                     "    <PageCtlCaption>Customer Category</PageCtlCaption>" & _
                     "  </Table>" & _
                     "  <Table>" & _
                     "    <PageCtlName>YrsinService</PageCtlName>" & _
                     "    <PageCtlCaption>Years In Service</PageCtlCaption>" & _
                     "  </Table>" & _
                     "</DETAIL>"
        Catch ex As Exception
            ' Throw without an operand rethrows the caught exception with its original stack
            ' trace, so callers see exactly the failure that occurred here.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Declared without an As clause, so the return type is Object. No path assigns a result, so
    ''' every call returns Nothing, and callers can rely on it only for its side effects.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            ' Matches TaskName against fixed literals. A name that matches none of the cases falls
            ' through without doing anything and without raising an error.
            Select Case TaskName
                Case "ChkLstBoxLoad"
                    ' Forwards to FnCtlSpecTasks with the fixed key CKLChargeId. The task name
                    ' itself is not passed on, so that routine sees only the control key.
                    FnCtlSpecTasks("CKLChargeId")

                ' EmpIdHide and EmpIdVisible are accepted names whose branches leave the Select at
                ' once, so calling with either one changes nothing on the page.
                Case "EmpIdHide"

                    Exit Select
                Case "EmpIdVisible"

                    Exit Select
            End Select
        Catch ex As Exception
            ' Rethrows in the same way as the end of FnXMLforCaption, including any exception
            ' raised inside FnCtlSpecTasks.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the grid and applies the per-branch edit rule: branches 135, 142 and 184 may
    ''' change each row's ddlcdsc selection, and every other branch sees it disabled.
    ''' </summary>
    Protected Sub upt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt.Click
        ' GridBind must run first because binding rebuilds grid1's rows. The dropdown loops below
        ' have to act on the rows this bind produces; run earlier, their Enabled settings would
        ' land on controls that binding then replaces.
        GridBind()
        ' Enabled on every click, whatever the branch and whether or not the grid has any rows.
        save.Enabled = True
        ' The session value is converted to String implicitly. If evBrId was never stored, BrId is
        ' Nothing, and VB's = compares Nothing as an empty string. None of the three tests then
        ' match, and the dropdowns end up disabled.
        Dim BrId As String = Session.Item("evBrId")
        ' Exact string comparison: a stored "142" makes the second test true and enables the rows,
        ' while " 142" with a space matches nothing. Or evaluates all three comparisons even after
        ' one succeeds, which costs only two extra string tests.
        If BrId = "135" Or BrId = "142" Or BrId = "184" Then
            ' Each branch declares its own index because the two blocks are separate scopes.
            Dim index As Integer
            ' GridView.Rows holds only the data rows of the page currently shown, so with paging
            ' only that page's dropdowns are touched. With 4 rows on the page, index runs 0 to 3;
            ' an empty grid gives Count - 1 = -1 and the loop body is skipped.
            For index = 0 To grid1.Rows.Count - 1
                ' TryCast yields Nothing when a row has no control with ID ddlcdsc or when that
                ' control is not a DropDownList. The next line would then throw a
                ' NullReferenceException, so every data row's template must carry that dropdown.
                Dim dr As DropDownList = TryCast(grid1.Rows(index).FindControl("ddlcdsc"), DropDownList)
                ' Allows the user to change the row's selection for branches in the permitted set.
                dr.Enabled = True
            Next
        Else
            ' The same walk over the rows as the branch above, with the opposite setting. If the
            ' dropdown ID or the grid changes, both loops must be updated together.
            Dim index As Integer
            For index = 0 To grid1.Rows.Count - 1
                ' The same precondition applies: a row without a DropDownList named ddlcdsc makes
                ' dr Nothing and the next line throws.
                Dim dr As DropDownList = TryCast(grid1.Rows(index).FindControl("ddlcdsc"), DropDownList)
                ' Disabled for every branch outside the three listed ids, including the case where
                ' the session value is missing.
                dr.Enabled = False
            Next
        End If
    End Sub
    ''' <summary>
    ''' Takes GridViewPageEventArgs and has no Handles clause, so it runs only where the page's
    ''' markup or other code attaches it to grid1's paging event. NewPageIndex carries the
    ''' zero-based page the user picked.
    ''' </summary>
    Protected Sub gridview_PageIndexChange(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        ' PageIndex must be set before GridBind so the rebind renders the requested page; in the
        ' reverse order the old page would be bound and shown again. For example, choosing the
        ' third page gives NewPageIndex 2, and the rows for that page appear after the bind.
        grid1.PageIndex = e.NewPageIndex
        ' This path does not run the ddlcdsc loops or touch save. The dropdowns on the newly shown
        ' page take whatever Enabled state the row template and GridBind give them.
        GridBind()
    End Sub

End Class
