Option Strict On
Option Explicit On

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''CBOLang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOLang As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOLangRd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOLangRd As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOLangsp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOLangsp As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOLangWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOLangWt As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBONation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBONation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBORelaBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBORelaBank As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOWheMarr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOWheMarr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CBOWheRep control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOWheRep As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''DTXTBranchID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTBranchID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''GRDGrdFamily control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDGrdFamily As Global.WELNONO.Grid

    '''<summary>
    '''GRDGrdLang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDGrdLang As Global.WELNONO.Grid

    '''<summary>
    '''GRDGrdQulification control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDGrdQulification As Global.WELNONO.Grid

    '''<summary>
    '''HDNADDHDN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNADDHDN As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNADDREADHDN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNADDREADHDN As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNAutonum control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAutonum As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LADDEmpResadd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LADDEmpResadd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOBnkGen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOBnkGen As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOBnkSplCat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOBnkSplCat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpBld control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOEmpBld As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpCast control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOEmpCast As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpDesig control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOEmpDesig As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpRelign control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOEmpRelign As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpSex control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOEmpSex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOEmpType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOEmpType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOFamIsEmp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFamIsEmp As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOFamRelation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFamRelation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOFamSex control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFamSex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOFamSpouse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFamSpouse As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOFamWheTrans control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFamWheTrans As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOIsProf control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOIsProf As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOIsTech control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOIsTech As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOLang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOLang As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOLangRd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOLangRd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOLangsp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOLangsp As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOLangWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOLangWt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBONation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBONation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBORelaBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBORelaBank As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOWheMarr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOWheMarr As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOWheRep control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOWheRep As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDTMarr_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDTMarr_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDTPromtion_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDTPromtion_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEmpDOB_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEmpDOB_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEmpDOJ_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEmpDOJ_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDFamDOB_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDFamDOB_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDFamDOJOrg_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDFamDOJOrg_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDFrmDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDFrmDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDToDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDToDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBnkRelNme control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBnkRelNme As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBranchID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBranchID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTClsObt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTClsObt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTCourDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCourDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTCourse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCourse As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDomisalPla control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDomisalPla As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTEmpName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTEmpName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTEmpNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTEmpNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFamAnnuInc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFamAnnuInc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFamComAdd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFamComAdd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFamComNam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFamComNam As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFamDesig control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFamDesig As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFamNam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFamNam As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTFamOccu control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTFamOccu As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPlace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPlace As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTUnversty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTUnversty As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTYrPass control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTYrPass As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDDTMarr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDTMarr As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDTPromtion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDTPromtion As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEmpDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEmpDOB As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEmpDOJ control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEmpDOJ As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFamDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDFamDOB As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFamDOJOrg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDFamDOJOrg As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFrmDT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDFrmDT As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDToDT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDToDT As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTFTXTBranchID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTBranchID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTCourse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTCourse As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTEmpNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTEmpNo As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TXTBnkRelNme control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBnkRelNme As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTBranchID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBranchID As Global.TTtext.FRW.TTtext

End Class
