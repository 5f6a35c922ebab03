' Fills the text of the purchase page's labels with captions, one label per statement. A single
' routine reads a menu id from a hidden field and builds a resource key from it for each label. It
' reads that key's text, in the language held in strlang, through objTdll. It then hands the XML
' document, an English default, the XML key and that text to FnAsgnCaptn, whose return value
' becomes the label text. The routine relies on the page fields objTdll and strlang holding values
' when it runs, and on the caller passing the XML document.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Math
Imports System.Web.HttpContext
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Xml
Imports TTDateWeb
Imports System.Web


#End Region

Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

#End Region

#Region " Page Variables/Class Objects Declaration "

#End Region

#Region " User Defined Functions/Sub-Routines "


    ''' <summary>
    ''' this procedure get the relevent caption value from xml file and assign it to labels
    ''' </summary>
    ''' <param name="xmlDoc">XmlDocument object</param>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        ' Each call passes the XML document, an English caption, the XML key, and the resource
        ' text read under the menu id, "_" and a suffix. The suffix equals the
        ' XML key. A new label should be added with the same four arguments.
        Try
            ' The value taken from the hidden field prefixes every resource key below. For a
            ' menu id P, this line reads "P_PGCaption" and the next reads "P_ClosureMode".
            ' An empty or wrong value changes every lookup at once.
            Dim strMenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            ' The resource read is an argument, so it runs before FnAsgnCaptn for every label,
            ' whatever the XML holds. Labels are set in sequence: if any statement throws, the
            ' labels above it keep their new text and those below keep whatever text they had
            ' before.
            Me.LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Purchase", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            Me.LTXTClosureMode.Text = FnAsgnCaptn(xmlDoc, "Closure Mode", "ClosureMode", objTdll.FNReadResource(strMenuId & "_ClosureMode", strlang, "CAPTION"))
            Me.LTXTProvForDepre.Text = FnAsgnCaptn(xmlDoc, "Provision For Depreciation", "ProvForDepre", objTdll.FNReadResource(strMenuId & "_ProvForDepre", strlang, "CAPTION"))
            Me.LMULSplRmk1.Text = FnAsgnCaptn(xmlDoc, "Special Remarks", "SplRmk1", objTdll.FNReadResource(strMenuId & "_SplRmk1", strlang, "CAPTION"))
            Me.LMULSplRmk2.Text = FnAsgnCaptn(xmlDoc, "Special Remarks2", "SplRmk2", objTdll.FNReadResource(strMenuId & "_SplRmk2", strlang, "CAPTION"))
            ' Date labels carry a _TEXT suffix in the control name, but their key is the bare
            ' field name, here ClosureDate rather than ClosureDate_TEXT, and the same holds for
            ' the other LTTD labels below.
            Me.LTTDClosureDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Closure Date", "ClosureDate", objTdll.FNReadResource(strMenuId & "_ClosureDate", strlang, "CAPTION"))
            Me.LTXTInvoiceNo.Text = FnAsgnCaptn(xmlDoc, "Invoice No/Transfer No", "InvoiceNo", objTdll.FNReadResource(strMenuId & "_InvoiceNo", strlang, "CAPTION"))
            Me.LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "PrdID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            Me.LTXTAssetDesc.Text = FnAsgnCaptn(xmlDoc, "AssetDesc", "AssetDesc", objTdll.FNReadResource(strMenuId & "_AssetDesc", strlang, "CAPTION"))
            Me.LTXTServiceProvider.Text = FnAsgnCaptn(xmlDoc, "Service Provider", "ServiceProvider", objTdll.FNReadResource(strMenuId & "_ServiceProvider", strlang, "CAPTION"))
            Me.LCBOAssetType.Text = FnAsgnCaptn(xmlDoc, "Asset Type", "AssetType", objTdll.FNReadResource(strMenuId & "_AssetType", strlang, "CAPTION"))
            Me.LTTDDateOfPurchase_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Purchase", "DateOfPurchase", objTdll.FNReadResource(strMenuId & "_DateOfPurchase", strlang, "CAPTION"))
            Me.LTXTTotalPrice.Text = FnAsgnCaptn(xmlDoc, "TotalPrice", "TotalPrice", objTdll.FNReadResource(strMenuId & "_TotalPrice", strlang, "CAPTION"))
            Me.LTXTBasePrice.Text = FnAsgnCaptn(xmlDoc, "Base Price", "BasePrice", objTdll.FNReadResource(strMenuId & "_BasePrice", strlang, "CAPTION"))
            ' For the tax fields the control name and the key differ: LTXTCGST reads CGSTAmount
            ' and LTXTCGSTPer reads CGSTpercentage. Renaming a control therefore leaves its key
            ' untouched, and the key strings, not the control names, tie a label to its entries.
            Me.LTXTCGST.Text = FnAsgnCaptn(xmlDoc, "CGST Amount", "CGSTAmount", objTdll.FNReadResource(strMenuId & "_CGSTAmount", strlang, "CAPTION"))
            Me.LTXTCGSTPer.Text = FnAsgnCaptn(xmlDoc, "CGST percentage", "CGSTpercentage", objTdll.FNReadResource(strMenuId & "_CGSTpercentage", strlang, "CAPTION"))
            Me.LTXTSGST.Text = FnAsgnCaptn(xmlDoc, "SGST Amount", "SGSTAmount", objTdll.FNReadResource(strMenuId & "_SGSTAmount", strlang, "CAPTION"))
            Me.LTXTSGSTPer.Text = FnAsgnCaptn(xmlDoc, "SGST percentage", "SGSTpercentage", objTdll.FNReadResource(strMenuId & "_SGSTpercentage", strlang, "CAPTION"))
            Me.LTXTUTGST.Text = FnAsgnCaptn(xmlDoc, "UTGST Amount", "UTGSTAmount", objTdll.FNReadResource(strMenuId & "_UTGSTAmount", strlang, "CAPTION"))
            Me.LTXTUTGSTPer.Text = FnAsgnCaptn(xmlDoc, "UTGST percentage", "UTGSTpercentage", objTdll.FNReadResource(strMenuId & "_UTGSTpercentage", strlang, "CAPTION"))
            Me.LTXTIGST.Text = FnAsgnCaptn(xmlDoc, "IGST Amount", "IGSTAmount", objTdll.FNReadResource(strMenuId & "_IGSTAmount", strlang, "CAPTION"))
            Me.LTXTIGSTPer.Text = FnAsgnCaptn(xmlDoc, "IGST percentage", "IGSTpercentage", objTdll.FNReadResource(strMenuId & "_IGSTpercentage", strlang, "CAPTION"))
            Me.LTXTTDS.Text = FnAsgnCaptn(xmlDoc, "TDS Amount", "TDSAmount", objTdll.FNReadResource(strMenuId & "_TDSAmount", strlang, "CAPTION"))
            ' LTXTTDSTPer reads TDSpercentage; the extra T in the control name is not part of the
            ' key.
            Me.LTXTTDSTPer.Text = FnAsgnCaptn(xmlDoc, "TDS percentage", "TDSpercentage", objTdll.FNReadResource(strMenuId & "_TDSpercentage", strlang, "CAPTION"))
            ' LTXTNumber is fed by the key OnNumberOf, with the English text "On Number Of", so
            ' the control name gives no hint of the key.
            Me.LTXTNumber.Text = FnAsgnCaptn(xmlDoc, "On Number Of", "OnNumberOf", objTdll.FNReadResource(strMenuId & "_OnNumberOf", strlang, "CAPTION"))
            ' The keys here and on the next line use the spelling Gurantee as written, so any XML
            ' or resource entry meant for these labels has to be spelled the same way to share the
            ' key.
            Me.LTXTGuranteePeriod.Text = FnAsgnCaptn(xmlDoc, "Gurantee Period(Months)", "GuranteePeriod", objTdll.FNReadResource(strMenuId & "_GuranteePeriod", strlang, "CAPTION"))
            Me.LTTDGuranteeExpDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Gurantee Expiry Date", "GuranteeExpDate", objTdll.FNReadResource(strMenuId & "_GuranteeExpDate", strlang, "CAPTION"))
            Me.LTTDDateOfInstall_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Install", "DateOfInstall", objTdll.FNReadResource(strMenuId & "_DateOfInstall", strlang, "CAPTION"))
            Me.LTXTQty.Text = FnAsgnCaptn(xmlDoc, "Qty", "Qty", objTdll.FNReadResource(strMenuId & "_Qty", strlang, "CAPTION"))
            Me.LTXTPriceForQty.Text = FnAsgnCaptn(xmlDoc, "PriceFor 1 Qty", "PriceForQty", objTdll.FNReadResource(strMenuId & "_PriceForQty", strlang, "CAPTION"))
            Me.LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            Me.LTXTSellerCode.Text = FnAsgnCaptn(xmlDoc, "Seller Code", "SellerCode", objTdll.FNReadResource(strMenuId & "_SellerCode", strlang, "CAPTION"))
            Me.LTXTAccountID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AccountID", objTdll.FNReadResource(strMenuId & "_AccountID", strlang, "CAPTION"))
            ' The GN_ labels, here and for GuranteeDetails two lines below, drop the GN_ prefix
            ' from their key and read AssetDetails and GuranteeDetails.
            Me.LTXTGN_AssetDetails.Text = FnAsgnCaptn(xmlDoc, "AssetDetails", "AssetDetails", objTdll.FNReadResource(strMenuId & "_AssetDetails", strlang, "CAPTION"))
            ' The English text "Branch Asset Id" does not match the key AssetSubCategory. The key,
            ' not the English text, decides which XML and resource entries feed this label.
            Me.LTXTAssetSubCategory.Text = FnAsgnCaptn(xmlDoc, "Branch Asset Id", "AssetSubCategory", objTdll.FNReadResource(strMenuId & "_AssetSubCategory", strlang, "CAPTION"))
            Me.LTXTGN_GuranteeDetails.Text = FnAsgnCaptn(xmlDoc, "GuranteeDetails", "GuranteeDetails", objTdll.FNReadResource(strMenuId & "_GuranteeDetails", strlang, "CAPTION"))

        Catch ex As Exception
            ' Throw with no operand rethrows the same exception with its original stack trace, so
            ' a failure in any lookup reaches the caller unchanged and no later label in the list
            ' is assigned.
            Throw
        End Try
    End Sub

#End Region

#Region " User Defined Variables "

#End Region

#Region " Header Controls Declaration "

#End Region

End Class
