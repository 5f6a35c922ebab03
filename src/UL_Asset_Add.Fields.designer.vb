Option Strict On
Option Explicit On


Partial Public Class UL_Asset_Add
    Inherits Global.System.Web.UI.Page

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

    '''<summary>
    '''LTXTDateOfExpiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDateOfExpiry As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDDateOfExpiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDateOfExpiry As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDDateOfExpiry_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDateOfExpiry_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTInsuranceCompanyValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTInsuranceCompanyValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTInsuranceValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTInsuranceValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPremiumPaid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPremiumPaid As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTProvForDepre control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTProvForDepre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTProvForDepre control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTProvForDepre As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTClosureMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTClosureMode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTClosureMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTClosureMode As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTTDClosureDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDClosureDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDClosureDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDClosureDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''VTTDClosureDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDClosureDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTOldAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTOldAcctLink As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTOldAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTOldAcctLink As Global.TTtext.FRW.TTtext

    '''<summary>
    '''DTXTOldAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTOldAcctLink As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTOldAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTOldAcctLink As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULSplRmk1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULSplRmk1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''MULSplRmk1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULSplRmk1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LMULSplRmk2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULSplRmk2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''MULSplRmk2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULSplRmk2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTFTXTAssetSubCategory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAssetSubCategory As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTSellerCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTSellerCode As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTServiceProvider As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTOldAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTOldAcctLink As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''LTXTHardDiskCapacity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTHardDiskCapacity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTRamCapacity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTRamCapacity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSpeed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSpeed As Global.System.Web.UI.WebControls.Label
End Class
