' Supplies the customer entity page with two pieces of server-side support. The first is a fixed
' XML string that pairs each page control name with the caption shown for it. The second is a
' dispatcher that runs a server task chosen by name. The caption string is built entirely from
' literals, so every call returns the same text, and nothing in it depends on page state or
' request data. The dispatcher keys on a task name string and hands its only real work, a
' checklist load, to FnCtlSpecTasks with a control identifier. Neither method reads or writes
' fields, so they can be called in any order.
Imports System.Xml
Imports TTDataAccess
Imports TTtext
Imports System.Web.Services
Imports WELNONO.DL_CustInfo.Customer_Entity

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

#Region "XML for Caption"
    ''' <summary>
    ''' Returns a DETAIL root holding one Table element per control, each with a PageCtlName key and
    ''' a PageCtlCaption text. For example, the control named CusID is captioned "Customer/Folio NO"
    ''' and PanNo is captioned "PAN". Many entries simply repeat the control name, such as
    ''' AddressHdn. Some captions are shared across names: Title and TitleShrtDescr both read
    ''' "Title", and Detail and DependentDetails both read "DependentDetails".
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' Nothing inside the Try reads input or shared state, so repeated calls yield identical
        ' text and have no side effects.
        Try
            ' Callers looking up a caption should search by PageCtlName rather than by position.
            ' The entries are mostly alphabetical but not entirely: GSTFlag, RelatedPar and the
            ' two Exempted entries sit after IncTaxReq, and Discount and GSTNo follow PanNo. When
            ' adding an entry, keep each Table element closed and inside DETAIL. Escape any
            ' ampersand or less-than sign in a caption, because the text is returned as-is and
            ' would otherwise not parse as XML. The apostrophe in "Employer's Name" is legal in
            ' element text and needs no escaping, and the spaces between elements are only layout.
            Return "<DETAIL>  " &
                "<Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AcctCyID</PageCtlName>    <PageCtlCaption>Currency Id</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Address</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AltID</PageCtlName>    <PageCtlCaption>Alternative ID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AnnualIncome</PageCtlName>    <PageCtlCaption>Annual Income</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>AutoNum</PageCtlName>    <PageCtlCaption>AutoNum</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>BrId</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>BusnsDate</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>Charges</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>CheckSum</PageCtlName>    <PageCtlCaption>CheckSum</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ConstCode</PageCtlName>    <PageCtlCaption>Constitution</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Constituent</PageCtlName>    <PageCtlCaption>Constituent</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ConstypeHdn</PageCtlName>    <PageCtlCaption>ConstypeHdn</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>CustomerType</PageCtlName>    <PageCtlCaption>CustomerType</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DependentDetails</PageCtlName>    <PageCtlCaption>DependentDetails</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DepndDOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DepndLName</PageCtlName>    <PageCtlCaption>Dependent Name</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DepndReln</PageCtlName>    <PageCtlCaption>Relation</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Description</PageCtlName>    <PageCtlCaption>Description</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Detail</PageCtlName>    <PageCtlCaption>DependentDetails</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date Of Birth / Date of Incorporation</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DtOfLandingIndia</PageCtlName>    <PageCtlCaption>Date Of Landing</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>DtOfLeaving</PageCtlName>    <PageCtlCaption>Date Of Leaving</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Education</PageCtlName>    <PageCtlCaption>Education</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>EmpId</PageCtlName>    <PageCtlCaption>Employee ID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>EmployedIn</PageCtlName>    <PageCtlCaption>EmployedIn</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>EmployersName</PageCtlName>    <PageCtlCaption>Employer's Name</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>EmploymentDetails</PageCtlName>    <PageCtlCaption>EmploymentDetails</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Gender</PageCtlName>    <PageCtlCaption>Gender</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Grade</PageCtlName>    <PageCtlCaption>Grade</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>GradeLevel</PageCtlName>    <PageCtlCaption>GradeLevel</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Headofthefamily</PageCtlName>    <PageCtlCaption>Head of the family</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>IdNo</PageCtlName>    <PageCtlCaption>Id Number</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>IdShrtDescr</PageCtlName>    <PageCtlCaption>Id Proof</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Image</PageCtlName>    <PageCtlCaption>Image</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ImageHdn</PageCtlName>    <PageCtlCaption>ImageHdn</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Images</PageCtlName>    <PageCtlCaption>Images</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>IncTaxReq</PageCtlName>    <PageCtlCaption>IncTaxReq</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>GSTFlag</PageCtlName>    <PageCtlCaption>GSTFlag</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>RelatedPar</PageCtlName>    <PageCtlCaption>RelatedPar</PageCtlCaption>  </Table>" &
                "<Table>    <PageCtlName>ExemptedFrom</PageCtlName>    <PageCtlCaption>ExemptedFrom</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>ExemptedTo</PageCtlName>    <PageCtlCaption>ExemptedTo</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Initial_CUS_tDependentDetl</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>IntroBrID</PageCtlName>    <PageCtlCaption>Introducer Branch ID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>IntroducerDetails</PageCtlName>    <PageCtlCaption>IntroducerDetails</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>IntroducerID</PageCtlName>    <PageCtlCaption>Introducer ID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ITParticulars</PageCtlName>    <PageCtlCaption>ITParticulars</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>MaritalStatus</PageCtlName>    <PageCtlCaption>Marital Status</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>MemberDetails</PageCtlName>    <PageCtlCaption>MemberDetails</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>Father/ Spouse Name</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Customer Name</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>NewCusID</PageCtlName>    <PageCtlCaption>NewCusID</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Occupation</PageCtlName>    <PageCtlCaption>Occupation</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>OprBrId</PageCtlName>    <PageCtlCaption>OprBrId</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>PanNo</PageCtlName>    <PageCtlCaption>PAN</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>Discount</PageCtlName>    <PageCtlCaption>Discount</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>GSTNo</PageCtlName>    <PageCtlCaption>GSTNo</PageCtlCaption>  </Table> " &
                "<Table>    <PageCtlName>PersonalDetails</PageCtlName>    <PageCtlCaption>PersonalDetails</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Customer Entity Details</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>PlaceOfLanding</PageCtlName>    <PageCtlCaption>Place Of Landing</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Member Type</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Proffession</PageCtlName>    <PageCtlCaption>Profession</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ProofOfIdentity</PageCtlName>    <PageCtlCaption>ProofOfIdentity</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>RepatriateCountry</PageCtlName>    <PageCtlCaption>Repatriate Country</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>ShrType</PageCtlName>    <PageCtlCaption>ShrType</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>SNo</PageCtlName>    <PageCtlCaption>SNo</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>SpecialInformation</PageCtlName>    <PageCtlCaption>SpecialInformation</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>Father/ Spouse</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>TitleShrtDescr</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>WhetherStaff</PageCtlName>    <PageCtlCaption>Customer Category</PageCtlCaption>  </Table>  " &
                "<Table>    <PageCtlName>YrsinService</PageCtlName>    <PageCtlCaption>Years In Service</PageCtlCaption>  </Table></DETAIL>"
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so this
            ' handler changes nothing for the caller.
            Throw
        End Try
    End Function
#End Region

#Region "Task Server Side"
    ''' <summary>
    ''' Runs server-side work selected by TaskName. No branch assigns a result, so the Object
    ''' returned is Nothing for every name, and callers should not rely on it. A name not listed
    ''' below matches no Case, and the call ends without doing anything.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
        Try
            ' Each Case compares TaskName with a string literal. Only the first matching Case
            ' runs, and control then leaves the Select.
            Select Case TaskName
                Case "ChkLstBoxLoad"
                    ' A "ChkLstBoxLoad" request passes the fixed identifier "CKLChargeId" to
                    ' FnCtlSpecTasks. That identifier ends with ChargeId, the same name as the
                    ' caption entry shown as "Charges".
                    FnCtlSpecTasks("CKLChargeId")
                Case "EmpIdHide"
                    ' Leaving the function here ends the call before the Select finishes. Because
                    ' no statements follow the Select, the outcome is the same as for an unmatched
                    ' name, and the return value is still Nothing.
                    Exit Function
                Case "EmpIdVisible"

            End Select
        Catch
            ' As in the caption method, the exception is rethrown unchanged, including any raised
            ' inside FnCtlSpecTasks, so error handling is left to whatever calls this method.
            Throw
        End Try
    End Function

#End Region

End Class
