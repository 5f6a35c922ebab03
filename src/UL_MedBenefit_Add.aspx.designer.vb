Partial Public Class UL_MedBenefit_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''HdnErrMsgTxt control.
    '''</summary>
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HdnMenuID control.
    '''</summary>
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HdnScreenID control.
    '''</summary>
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Hdnxml control.
    '''</summary>
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdndt control.
    '''</summary>
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LBLCmpName control.
    '''</summary>
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tdMenuPath control.
    '''</summary>
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tdBankName control.
    '''</summary>
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tdPrdDesc control.
    '''</summary>
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tdBusDt control.
    '''</summary>
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbModifiedBy control.
    '''</summary>
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbModifiedDate control.
    '''</summary>
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbRecStatus control.
    '''</summary>
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbRecModifiedStatus control.
    '''</summary>
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbUsrPnl control.
    '''</summary>
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbDatePnl control.
    '''</summary>
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbOprTag control.
    '''</summary>
    Protected WithEvents sbOprTag As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''sbProcess control.
    '''</summary>
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HdnStrTag control.
    '''</summary>
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDN_HDU_PK_ID control.
    '''</summary>
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HdnDynTlBrChange control.
    '''</summary>
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDN_URL control.
    '''</summary>
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNDisableAll control.
    '''</summary>
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''CBOEmpRel control.
    '''</summary>
    Protected WithEvents CBOEmpRel As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOEmpTyp control.
    '''</summary>
    Protected WithEvents CBOEmpTyp As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOPatType control.
    '''</summary>
    Protected WithEvents CBOPatType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''DTXTBranchID control.
    '''</summary>
    Protected WithEvents DTXTBranchID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTEmpNo control.
    '''</summary>
    Protected WithEvents DTXTEmpNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LCBOEmpRel control.
    '''</summary>
    Protected WithEvents LCBOEmpRel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpTyp control.
    '''</summary>
    Protected WithEvents LCBOEmpTyp As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOPatType control.
    '''</summary>
    Protected WithEvents LCBOPatType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCAmtClm control.
    '''</summary>
    Protected WithEvents LTTCAmtClm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCAmtDisb control.
    '''</summary>
    Protected WithEvents LTTCAmtDisb As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCAmtSanc control.
    '''</summary>
    Protected WithEvents LTTCAmtSanc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCBalAmt control.
    '''</summary>
    Protected WithEvents LTTCBalAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCSacFrYr control.
    '''</summary>
    Protected WithEvents LTTCSacFrYr As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCTotElg control.
    '''</summary>
    Protected WithEvents LTTCTotElg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDisbDt_TEXT control.
    '''</summary>
    Protected WithEvents LTTDDisbDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDFrmDt_TEXT control.
    '''</summary>
    Protected WithEvents LTTDFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDMedSancDt_TEXT control.
    '''</summary>
    Protected WithEvents LTTDMedSancDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDSancDt_TEXT control.
    '''</summary>
    Protected WithEvents LTTDSancDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDToDt_TEXT control.
    '''</summary>
    Protected WithEvents LTTDToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBranchID control.
    '''</summary>
    Protected WithEvents LTXTBranchID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTEmpNo control.
    '''</summary>
    Protected WithEvents LTXTEmpNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTHosAdd control.
    '''</summary>
    Protected WithEvents LTXTHosAdd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTHosNme control.
    '''</summary>
    Protected WithEvents LTXTHosNme As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSancRefNo control.
    '''</summary>
    Protected WithEvents LTXTSancRefNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTCAmtClm control.
    '''</summary>
    Protected WithEvents TTCAmtClm As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCAmtDisb control.
    '''</summary>
    Protected WithEvents TTCAmtDisb As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCAmtSanc control.
    '''</summary>
    Protected WithEvents TTCAmtSanc As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCBalAmt control.
    '''</summary>
    Protected WithEvents TTCBalAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCSacFrYr control.
    '''</summary>
    Protected WithEvents TTCSacFrYr As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCTotElg control.
    '''</summary>
    Protected WithEvents TTCTotElg As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTDDisbDt control.
    '''</summary>
    Protected WithEvents TTDDisbDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFrmDt control.
    '''</summary>
    Protected WithEvents TTDFrmDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDMedSancDt control.
    '''</summary>
    Protected WithEvents TTDMedSancDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSancDt control.
    '''</summary>
    Protected WithEvents TTDSancDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDToDt control.
    '''</summary>
    Protected WithEvents TTDToDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTFTXTBranchID control.
    '''</summary>
    Protected WithEvents TTFTXTBranchID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTEmpNo control.
    '''</summary>
    Protected WithEvents TTFTXTEmpNo As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TXTBranchID control.
    '''</summary>
    Protected WithEvents TXTBranchID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTEmpNo control.
    '''</summary>
    Protected WithEvents TXTEmpNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTHosAdd control.
    '''</summary>
    Protected WithEvents TXTHosAdd As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTHosNme control.
    '''</summary>
    Protected WithEvents TXTHosNme As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTSancRefNo control.
    '''</summary>
    Protected WithEvents TXTSancRefNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VCBOEmpTyp control.
    '''</summary>
    Protected WithEvents VCBOEmpTyp As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDisbDt_TEXT control.
    '''</summary>
    Protected WithEvents VTTDDisbDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDFrmDt_TEXT control.
    '''</summary>
    Protected WithEvents VTTDFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDMedSancDt_TEXT control.
    '''</summary>
    Protected WithEvents VTTDMedSancDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDSancDt_TEXT control.
    '''</summary>
    Protected WithEvents VTTDSancDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDToDt_TEXT control.
    '''</summary>
    Protected WithEvents VTTDToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTBranchID control.
    '''</summary>
    Protected WithEvents VTXTBranchID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTEmpNo control.
    '''</summary>
    Protected WithEvents VTXTEmpNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPGCaption control.
    '''</summary>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_MedicalAid control.
    '''</summary>
    Protected WithEvents LTXTGN_MedicalAid As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_Hospitalisation control.
    '''</summary>
    Protected WithEvents LTXTGN_Hospitalisation As Global.System.Web.UI.WebControls.Label

End Class
