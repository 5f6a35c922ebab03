' Builds a fixed XML document that pairs page control names with caption strings for this partial
' page class, and declares a server-task function keyed by a task name. The caption function takes
' no arguments and reads no page, session or connection state. Because of that, it can be called
' at any point in the page lifecycle, in any order relative to the task function, and it returns
' identical text on every call. The XML has a single DETAIL root. Its Table children each hold a
' PageCtlName element, and a PageCtlCaption element giving the text for that name.
Imports WELNONO.WELNONOClass
Imports TTS.TSession
Imports TTS.TConnection
Imports TTS.TTool
Imports TTS.Report
Imports PARENTPAGELib
Imports System.Data.SqlClient
Imports OM_CustInfo

Partial Class UL_Purchase_Add
    Inherits System.Web.UI.Page

    ''--------Caption=PGCaption

    Function FnXMLforCaption() As String
        ' The Try block only rethrows whatever it catches, so it adds no handling of its own. Any
        ' error raised while building the string reaches the caller exactly as if the block were
        ' absent.
        Try

            Return "<DETAIL>" & _
  "  <Table>" & _
  "    <PageCtlName>AccountID</PageCtlName>" & _
  "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>AssetDesc</PageCtlName>" & _
  "    <PageCtlCaption>AssetDesc</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>AssetDetails</PageCtlName>" & _
  "    <PageCtlCaption>AssetDetails</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>AssetType</PageCtlName>" & _
  "    <PageCtlCaption>Asset Type</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>BrID</PageCtlName>" & _
  "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
  "  </Table>" & _
 "<Table>" & _
  "    <PageCtlName>AssetSubcategory</PageCtlName>" & _
  "    <PageCtlCaption>AssetSubCategory</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>HardDiskCapacity</PageCtlName>" & _
  "    <PageCtlCaption>HardDiskCapacity</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>RamCapacity</PageCtlName>" & _
  "    <PageCtlCaption>RamCapacity</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Speed</PageCtlName>" & _
  "    <PageCtlCaption>Speed</PageCtlCaption>" & _
  "  </Table>" & _
 "<Table>" & _
  "    <PageCtlName>InvoiceDate</PageCtlName>" & _
  "    <PageCtlCaption>InvoiceDate</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>OldAcctLink</PageCtlName>" & _
  "    <PageCtlCaption>OldAcctLink</PageCtlCaption>" & _
  "  </Table>" & _
  "   <Table>" & _
  "    <PageCtlName>ClosureDate</PageCtlName>" & _
  "    <PageCtlCaption>Closure Date</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>ClosureMode</PageCtlName>" & _
  "    <PageCtlCaption>Closure Mode</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DateOfInstall</PageCtlName>" & _
  "    <PageCtlCaption>Date Of Install</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DateOfPurchase</PageCtlName>" & _
  "    <PageCtlCaption>Date Of Purchase/Transfer</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>GuranteeDetails</PageCtlName>" & _
  "    <PageCtlCaption>GuranteeDetails</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PolicyNo</PageCtlName>" & _
  "    <PageCtlCaption>PolicyNo</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DateOfInsurance</PageCtlName>" & _
  "    <PageCtlCaption>DateOfInsurance</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>DateOfExpiry</PageCtlName>" & _
  "    <PageCtlCaption>DateOfExpiry</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>InsuranceCompanyValue</PageCtlName>" & _
  "    <PageCtlCaption>InsuranceCompanyValue</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>InsuranceValue</PageCtlName>" & _
  "    <PageCtlCaption>InsuranceValue</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>PremiumPaid</PageCtlName>" & _
  "    <PageCtlCaption>PremiumPaid</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>GuranteeExpDate</PageCtlName>" & _
  "    <PageCtlCaption>Gurantee Expiry Date</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>GuranteePeriod</PageCtlName>" & _
  "    <PageCtlCaption>Gurantee Period(Months)</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>InvoiceNo</PageCtlName>" & _
  "    <PageCtlCaption>Invoice No/Transfer No</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>OprBrId</PageCtlName>" & _
  "    <PageCtlCaption>OprBrId</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PGCaption</PageCtlName>" & _
  "    <PageCtlCaption>Purchase</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PrdID</PageCtlName>" & _
  "    <PageCtlCaption>PrdID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PriceForQty</PageCtlName>" & _
  "    <PageCtlCaption>PriceForQty</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>ProvForDepre</PageCtlName>" & _
  "    <PageCtlCaption>Provision For Depreciation</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>Qty</PageCtlName>" & _
  "    <PageCtlCaption>Qty</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>TotalPrice</PageCtlName>" & _
  "    <PageCtlCaption>TotalPrice</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>BasePrice</PageCtlName>" & _
  "    <PageCtlCaption>BasePrice</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>CGSTAmount</PageCtlName>" & _
  "    <PageCtlCaption>CGSTAmount</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>CGSTpercentage</PageCtlName>" & _
  "    <PageCtlCaption>CGSTpercentage</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>SGSTAmount</PageCtlName>" & _
  "    <PageCtlCaption>SGSTAmount</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>SGSTpercentage</PageCtlName>" & _
  "    <PageCtlCaption>SGSTpercentage</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>UTGSTAmount</PageCtlName>" & _
  "    <PageCtlCaption>UTGSTAmount</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>UTGSTpercentage</PageCtlName>" & _
  "    <PageCtlCaption>UTGSTpercentage</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>IGSTAmount</PageCtlName>" & _
  "    <PageCtlCaption>IGSTAmount</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>IGSTpercentage</PageCtlName>" & _
  "    <PageCtlCaption>IGSTpercentage</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>TDSAmount</PageCtlName>" & _
  "    <PageCtlCaption>TDSAmount</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>TDSpercentage</PageCtlName>" & _
  "    <PageCtlCaption>TDSpercentage</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>OnNumberOf</PageCtlName>" & _
  "    <PageCtlCaption>OnNumberOf</PageCtlCaption>" & _
  "  </Table>" & _
  "   <Table>" & _
  "    <PageCtlName>SellerCode</PageCtlName>" & _
  "    <PageCtlCaption>Seller Code</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>ServiceProvider</PageCtlName>" & _
  "    <PageCtlCaption>Service Provider</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>SplRmk1</PageCtlName>" & _
  "    <PageCtlCaption>Special Remarks1</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>SplRmk2</PageCtlName>" & _
  "    <PageCtlCaption>Special Remarks2</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>TotalPrice</PageCtlName>" & _
  "    <PageCtlCaption>TotalPrice</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>TotalPrice</PageCtlName>" & _
  "    </Table>" & _
"</DETAIL>"

        Catch
            ' A bare Throw rethrows the original exception object with its stack trace intact, so
            ' the failure still points at its source. Writing Throw with a variable here would
            ' restart the trace at this line and hide where the error began.
            Throw
        End Try

    End Function

#Region "ServerDataFill"
    ''' <summary>
    ''' TaskName is the only input, and the return type is Object, so a caller must cast the result
    ''' to whatever type it expects. As written, the function contains no statements. In Visual
    ''' Basic such a function returns the default value for Object, which is Nothing. That default
    ''' is returned for every TaskName, including an empty or null one, and a caller reading the
    ''' result must allow for it.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
    End Function

#End Region

End Class
