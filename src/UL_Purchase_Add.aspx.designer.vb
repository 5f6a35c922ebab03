Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''TxtPremiumPaid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPremiumPaid As Global.TTtext.FRW.TTtext

    '''<summary>
    '''HDNDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LTXTGN_AssetDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_AssetDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAssetSubCategory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAssetSubCategory As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTAssetSubCategory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAssetSubCategory As Global.TTtext.FRW.TTtext

    '''<summary>
    '''DTXTAssetSubCategory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTAssetSubCategory As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTAssetSubCategory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTAssetSubCategory As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAssetDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAssetDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTAssetDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAssetDesc As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VTXTAssetDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTAssetDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSellerCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSellerCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTSellerCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSellerCode As Global.TTtext.FRW.TTtext

    '''<summary>
    '''DTXTSellerCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSellerCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTSellerCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTSellerCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOAssetType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CBOAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOAssetType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''VCBOAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOAssetType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTInvoiceNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTInvoiceNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTInvoiceNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTInvoiceNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VTXTInvoiceNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTInvoiceNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDInvoiceDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDInvoiceDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDInvoiceDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDInvoiceDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDateOfPurchase_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDateOfPurchase_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDDateOfPurchase control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDateOfPurchase As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDDateOfPurchase_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDateOfPurchase_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDateOfInstall_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDateOfInstall_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDDateOfInstall control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDateOfInstall As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDDateOfInstall_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDateOfInstall_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTQty As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTQty As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VTXTQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTQty As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPriceForQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPriceForQty As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTPriceForQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPriceForQty As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VTXTPriceForQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTPriceForQty As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTTotalPrice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTTotalPrice As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTTotalPrice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTTotalPrice As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTBasePrice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBasePrice As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTBasePrice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBasePrice As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTCGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCGST As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTCGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCGST As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTCGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCGSTPer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTCGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCGSTPer As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTSGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSGST As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTSGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSGST As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTSGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSGSTPer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTSGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSGSTPer As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTUTGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTUTGST As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTUTGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTUTGST As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTUTGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTUTGSTPer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTUTGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTUTGSTPer As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTIGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTIGST As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTIGST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTIGST As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTIGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTIGSTPer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTIGSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTIGSTPer As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTTDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTTDS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTTDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTTDS As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTTDSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTTDSTPer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTTDSTPer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTTDSTPer As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTNumber As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTGN_GuranteeDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_GuranteeDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTServiceProvider As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTServiceProvider As Global.TTtext.FRW.TTtext

    '''<summary>
    '''DTXTServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTServiceProvider As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTServiceProvider As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGuranteePeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGuranteePeriod As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTGuranteePeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTGuranteePeriod As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VTXTGuranteePeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTGuranteePeriod As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDGuranteeExpDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDGuranteeExpDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDGuranteeExpDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDGuranteeExpDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDGuranteeExpDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDGuranteeExpDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPolicyNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPolicyNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPolicyNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPolicyNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTDateOfInsurance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDateOfInsurance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDDateOfInsurance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDateOfInsurance As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDDateOfInsurance_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDateOfInsurance_TEXT As Global.System.Web.UI.WebControls.Label
End Class
