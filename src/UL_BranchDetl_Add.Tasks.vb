' Emits client-side task scripts for this page and supplies the fixed captions shown beside its
' controls. FnExecuteTask reads a task name through FnRtnColValue and keeps it in ViewState under
' "ScrTaskName". It turns that name, via FnSplitTaskGrp, into a script block that the browser runs
' once the page loads. After registering the block it calls FnSplitTaskGrp again and then
' AsgnEntColintoStorage, so both run on the server in the same request and in that order.
' FnXMLforCaption returns a constant XML document pairing each control name with its caption.
Imports System.Web.Services
Imports DAL_CustInfo

Partial Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Both branches register the same script, and the flag only picks the key it is registered
    ''' under. A call with IsFromPB True and one with False in the same request therefore each emit
    ''' their block. A repeated call with the same flag adds nothing, because the page ignores a
    ''' second startup script registered under an existing key.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim lvStrScript As String = ""
            ' Storing the name in ViewState keeps it with the page across postbacks, so later
            ' requests can read "ScrTaskName" without calling FnRtnColValue again.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task name skips the whole block, so no script is registered and neither
            ' FnSplitTaskGrp nor AsgnEntColintoStorage runs.
            If Me.ViewState("ScrTaskName") <> "" Then
                ' The string FnSplitTaskGrp returns for the "FnExecuteTasks" argument is placed as
                ' is between the opening and closing SCRIPT tags, so it must already be valid
                ' JavaScript for the browser to run it.
                lvStrScript = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                If (Not IsFromPB) Then
                    RegisterStartupScript("ExecuteTask", lvStrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", lvStrScript)
                End If
                ' This second call passes an empty second argument and discards the result, so it
                ' is made only for its effect on the server. It comes after the script is built
                ' and before AsgnEntColintoStorage.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace,
            ' so callers see the failure from whichever helper raised it.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each Table element maps a PageCtlName to the PageCtlCaption text shown for it, and many
    ''' captions simply repeat the control name. The string is a literal, so every call returns the
    ''' same document.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AccountID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetDesc</PageCtlName>    <PageCtlCaption>AssetDesc</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetDetails</PageCtlName>    <PageCtlCaption>AssetDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetType</PageCtlName>    <PageCtlCaption>Asset Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table><Table>    <PageCtlName>AssetSubcategory</PageCtlName>    <PageCtlCaption>AssetSubCategory</PageCtlCaption>  </Table><Table>    <PageCtlName>HardDiskCapacity</PageCtlName>    <PageCtlCaption>HardDiskCapacity</PageCtlCaption>  </Table> <Table>    <PageCtlName>RamCapacity</PageCtlName>    <PageCtlCaption>RamCapacity</PageCtlCaption>  </Table><Table>    <PageCtlName>Speed</PageCtlName>    <PageCtlCaption>Speed</PageCtlCaption>  </Table><Table>    <PageCtlName>InvoiceDate</PageCtlName>    <PageCtlCaption>InvoiceDate</PageCtlCaption>  </Table> <Table>    <PageCtlName>OldAcctLink</PageCtlName>    <PageCtlCaption>OldAcctLink</PageCtlCaption>  </Table>   <Table>    <PageCtlName>ClosureDate</PageCtlName>    <PageCtlCaption>Closure Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ClosureMode</PageCtlName>    <PageCtlCaption>Closure Mode</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DateOfInstall</PageCtlName>    <PageCtlCaption>Date Of Install</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DateOfPurchase</PageCtlName>    <PageCtlCaption>Date Of Purchase/Transfer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GuranteeDetails</PageCtlName>    <PageCtlCaption>GuranteeDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PolicyNo</PageCtlName>    <PageCtlCaption>PolicyNo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DateOfInsurance</PageCtlName>    <PageCtlCaption>DateOfInsurance</PageCtlCaption>  </Table> <Table>    <PageCtlName>DateOfExpiry</PageCtlName>    <PageCtlCaption>DateOfExpiry</PageCtlCaption>  </Table> <Table>    <PageCtlName>InsuranceCompanyValue</PageCtlName>    <PageCtlCaption>InsuranceCompanyValue</PageCtlCaption>  </Table> <Table>    <PageCtlName>InsuranceValue</PageCtlName>    <PageCtlCaption>InsuranceValue</PageCtlCaption>  </Table> <Table>    <PageCtlName>PremiumPaid</PageCtlName>    <PageCtlCaption>PremiumPaid</PageCtlCaption>  </Table><Table>    <PageCtlName>GuranteeExpDate</PageCtlName>    <PageCtlCaption>Gurantee Expiry Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GuranteePeriod</PageCtlName>    <PageCtlCaption>Gurantee Period(Months)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InvoiceNo</PageCtlName>    <PageCtlCaption>Invoice No/Transfer No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrId</PageCtlName>    <PageCtlCaption>OprBrId</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Purchase</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>PrdID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PriceForQty</PageCtlName>    <PageCtlCaption>PriceForQty</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProvForDepre</PageCtlName>    <PageCtlCaption>Provision For Depreciation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Qty</PageCtlName>    <PageCtlCaption>Qty</PageCtlCaption>  </Table> <Table>    <PageCtlName>TotalPrice</PageCtlName>    <PageCtlCaption>TotalPrice</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BasePrice</PageCtlName>    <PageCtlCaption>BasePrice</PageCtlCaption>  </Table> <Table>    <PageCtlName>CGSTAmount</PageCtlName>    <PageCtlCaption>CGSTAmount</PageCtlCaption>  </Table> <Table>    <PageCtlName>CGSTpercentage</PageCtlName>    <PageCtlCaption>CGSTpercentage</PageCtlCaption>  </Table> <Table>    <PageCtlName>SGSTAmount</PageCtlName>    <PageCtlCaption>SGSTAmount</PageCtlCaption>  </Table> <Table>    <PageCtlName>SGSTpercentage</PageCtlName>    <PageCtlCaption>SGSTpercentage</PageCtlCaption>  </Table> <Table>    <PageCtlName>UTGSTAmount</PageCtlName>    <PageCtlCaption>UTGSTAmount</PageCtlCaption>  </Table> <Table>    <PageCtlName>UTGSTpercentage</PageCtlName>    <PageCtlCaption>UTGSTpercentage</PageCtlCaption>  </Table> <Table>    <PageCtlName>IGSTAmount</PageCtlName>    <PageCtlCaption>IGSTAmount</PageCtlCaption>  </Table> <Table>    <PageCtlName>IGSTpercentage</PageCtlName>    <PageCtlCaption>IGSTpercentage</PageCtlCaption>  </Table> <Table>    <PageCtlName>TDSAmount</PageCtlName>    <PageCtlCaption>TDSAmount</PageCtlCaption>  </Table> <Table>    <PageCtlName>TDSpercentage</PageCtlName>    <PageCtlCaption>TDSpercentage</PageCtlCaption>  </Table> <Table>    <PageCtlName>OnNumberOf</PageCtlName>    <PageCtlCaption>OnNumberOf</PageCtlCaption>  </Table>   <Table>    <PageCtlName>SellerCode</PageCtlName>    <PageCtlCaption>Seller Code</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ServiceProvider</PageCtlName>    <PageCtlCaption>Service Provider</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRmk1</PageCtlName>    <PageCtlCaption>Special Remarks1</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRmk2</PageCtlName>    <PageCtlCaption>Special Remarks2</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotalPrice</PageCtlName>    <PageCtlCaption>TotalPrice</PageCtlCaption>  </Table> <Table>    <PageCtlName>TotalPrice</PageCtlName>    </Table></DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object

    End Function

End Class
