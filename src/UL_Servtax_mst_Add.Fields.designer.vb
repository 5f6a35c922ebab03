Option Strict On
Option Explicit On


Partial Public Class UL_Servtax_mst_Add
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''LTXTDOB_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDOB_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDOB As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''LTXTPANNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPANNO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGSTNO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTCGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCGSTNO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSGSTNO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTIGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTIGSTNO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBLTXTsac control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTXTsac As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTUTGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTUTGSTNO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTtdssec control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTtdssec As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSTPERCEN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSTPERCEN As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSTELPERGOV control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSTELPERGOV As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTRegno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTRegno As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSTEPER control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSTEPER As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTTLimit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTTLimit As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTPANNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPANNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTGSTNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTCGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCGSTNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTSGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSGSTNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTIGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTIGSTNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTsac control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTsac As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTUTGSTNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTUTGSTNO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTCommisnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCommisnAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTCommisnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCommisnAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTLimitBRID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTLimitBRID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTLimitBRID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTLimitBRID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''btnAddToGRDDSADet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddToGRDDSADet As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''hdnGrdRecStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''CHKPrimary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CHKPrimary As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''LCHKPrimary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKPrimary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAddress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAddress1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTAddress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAddress1 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTAddress2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAddress2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTAddress2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAddress2 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTAddress3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAddress3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTAddress3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAddress3 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFY1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFY1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFY1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFY1 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFY2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFY2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFY2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFY2 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFY3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFY3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFY3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFY3 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFY4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFY4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFY4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFY4 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFY5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFY5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFY5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFY5 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFY6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFY6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFY6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFY6 As Global.TTtext.FRW.TTtext

    '''<summary>
    '''GRDDSADet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDDSADet As Global.Grid

    '''<summary>
    '''LTXTConstCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTConstCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTConstCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTConstCode As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTProof control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTProof As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTProof control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTProof As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LTXTFatherName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFatherName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTState As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPincode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPincode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTResidential control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTResidential As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTMobile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTMobile As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFax control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTEmail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTEmail As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBank As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBranch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBranch As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAcctno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAcctno As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTFatherName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFatherName As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCity As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPincode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPincode As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTMobile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTMobile As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTFax control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTFax As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTEmail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTEmail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTTDSSECTION control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTTDSSECTION As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTELIPERC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTELIPERC As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTELIGOV control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTELIGOV As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTPERC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPERC As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTREGNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTREGNO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTLIMIT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTLIMIT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBank As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTBranch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBranch As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTAcctno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAcctno As Global.TTtext.FRW.TTtext
End Class
