Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports OMDAL
Imports TTSession

Partial Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

#Region "  Methods  "
    ''' <summary>
    ''' Supplies the display captions for the page's controls as a fixed XML document. The root is
    ''' DETAIL, and it holds one Table element per control, each with a PageCtlName and a
    ''' PageCtlCaption. Each PageCtlName appears only once here, although several captions are
    ''' shared, for example "Title" and "Initial".
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' The returned text is the same on every call and holds no per-request data, so a caption
        ' can change only by editing this literal. Entries mostly run in alphabetical order of
        ' PageCtlName, but GSTFlag, RelatedPar, ExemptedFrom, ExemptedTo and Initial come straight
        ' after IncTaxReq, and Discount and GSTNo come straight after PanNo. Anyone looking up a
        ' name should therefore search the whole document rather than rely on position. A name and
        ' its caption often match, as with AddressHdn, but some differ: CusID shows
        ' "Customer/Folio NO" and Proffession shows "Profession". The mixed casing of names such
        ' as BrId, IntroBrID and OprBrId must be matched as written unless the comparison ignores
        ' case.
        Try
            ' The XML is built by plain string concatenation, so nothing is escaped. Any caption
            ' added with an ampersand or a less-than sign must be written as an entity, or the
            ' result will not be well-formed XML. The varying leading spaces sit between elements,
            ' so they do not change any name or caption value.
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
        Catch
            ' The bare Throw passes on the original exception and its stack trace untouched. This
            ' function does no logging or wrapping of its own.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs a named server-side page task. No path reaches a Return statement, so the caller always
    ''' gets Nothing back, whether or not the name matched.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
        ' Select Case compares these strings under the project's Option Compare setting, which is
        ' Binary unless changed. Under that default the match is case-sensitive, so a name such as
        ' chklstboxload, or one with a trailing space, would match no case and do nothing. The Try
        ' covers only the Select, so the one statement that can raise anything here is the
        ' FnCtlSpecTasks call in the ChkLstBoxLoad case.
        Try
            ' Only the exact task names listed below do anything. Any other name, including
            ' Nothing or an empty string, matches no case and falls through without doing anything
            ' or raising an error.
            Select Case TaskName
                ' The argument is a fixed literal, so this task always targets the same control
                ' however it was requested. CKLChargeId is not among the PageCtlName values in
                ' FnXMLforCaption, whose nearest entry is ChargeId with the caption Charges. A
                ' caption lookup by this exact name would therefore find nothing in that document.
                Case "ChkLstBoxLoad"
                    ' Passes the control name "CKLChargeId" to FnCtlSpecTasks. Whatever it returns
                    ' is discarded, so this case contributes nothing to the function's result.
                    FnCtlSpecTasks("CKLChargeId")
                ' Visual Basic's Select Case never falls through. A match on EmpIdHide runs only
                ' its own empty body and does not reach the EmpIdVisible case below. The call then
                ' ends and returns Nothing, the same outcome as an unknown name.
                Case "EmpIdHide"
                ' A match on EmpIdVisible likewise runs no statement, so neither EmpId task name
                ' changes any control or state through this method. The name EmpId itself appears
                ' in FnXMLforCaption with the caption Employee ID.
                Case "EmpIdVisible"
            End Select
        Catch
            ' A bare Throw rethrows the same exception with its original stack trace. Any failure
            ' raised while running a task therefore reaches the caller unchanged.
            Throw
        End Try
    End Function
#End Region

End Class
