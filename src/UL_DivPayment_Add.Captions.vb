' Sets up the captions, child-window menu and report pop-up for the dividend payment add page.
' ProcAsgnCaptn copies caption values from a DataView into the page XML, and ProcAsgnValToCaptn
' sets each label's text through FnAsgnCaptn and resource lookups. ProcChildMenu turns a menu
' DataSet into nested XML for the Xml2 control. ProcGenerateRpt queues a startup script that opens
' a report window. ProcClearOMTaskDS blanks the per-control state columns of the task table. Each
' procedure rethrows any exception unchanged, so callers must handle failures.
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Services
Imports OM_CustInfo.OM.PageControl
Imports DAL_CustInfo.DAL.DALException

Partial Public Class UL_DivPayment_Add
    Inherits System.Web.UI.Page

#Region " CREATE TOOLBAR OBJECT "
    'Create a user define object for Common method
#End Region

#Region "PROCEDURES"

#Region "PROCEDURE CLEAR ROW HIDE,CLEARCTL,FOCUSTOCTRL AND CTLID,ENABLE"

    '**********************************************************************************
    'Procedure		: ProcClearOMTaskDS
    'Decription		: This will make ctlid null
    'Input Parameters: dsFlds   :Dataset having all estate of fields
    'Output Parameters: None
    'Change History	:
    '**********************************************************************************
#Region "PROCEDURE CHANGE ON 6-12-2011"
    ''' <summary>
    ''' Blanks seven state columns on every row of TBLOMTASK but keeps the rows themselves. An empty
    ''' table makes count -1, so the loop does not run. A missing table or column raises an
    ''' exception, which is rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intIndex As Integer
            Dim count As Integer
            Dim objRow As DataRow
            count = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intIndex = 0 To count
                objRow = dsFlds.Tables("TBLOMTASK").Rows(intIndex)
                objRow("CTLID") = ""
                objRow("ENABLE") = ""
                objRow("VISIBLE") = ""
                objRow("READONLY") = ""
                objRow("ROWHIDE") = ""
                objRow("CLEARCTL") = ""
                objRow("FOCUSTOCTRL") = ""
                ' Only releases the local reference; the row stays in the table with its blanked
                ' values.
                objRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region
#End Region

#Region "PROCEDURE ASSIGN CCAPTION TO XML FROM LANG XML"

    '******************************************************************************
    'Procedure Name	 : ProcAsgnCaptn
    'Parameters		 : Xml Document and Dataview
    'Purpose		 : To assign caption & Validation Message To Main xml  from Language xml 
    'Return			 : 
    'Date			 : 14/11/2005
    'Change History  :1/21/08 Changing the table name from Table to PageCtl
    '******************************************************************************

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String
        Try
            ' The screen prefix comes from position 1 of the hidden query-string value and is used
            ' to strip control names below.
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim i As Integer
            Dim XmlNodes As XmlNodeList
            Dim XmlNode As XmlNode
            Dim Name As String
            Dim StrXmlPth As String
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at prefix length + 2 skips the prefix and one
                ' separator character: with prefix "ABC", the name "ABC_CertNo" becomes "CertNo".
                Name = Mid(CStr(DView(i).Item("Name")), StrPrefix.Length + 2)
                ' Selects the PageCtlName element whose text equals the stripped name under
                ' DETAIL/Table; only the first match is used.
                StrXmlPth = "DETAIL/Table[PageCtlName='" & Name & "']" & "/PageCtlName"
                XmlNode = xmlDoc.SelectSingleNode(StrXmlPth)
                If Not IsNothing(XmlNode) Then
                    ' Moves to the owning Table element and overwrites only its first
                    ' PageCtlCaption child. Names with no matching node, or nodes with no caption
                    ' element, are skipped without error.
                    XmlNodes = XmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNodes.Count > 0 Then
                        XmlNodes.Item(0).InnerText = CStr(DView(i).Item("Value"))
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "PROCEDURE POPULATE DROPMENUS FOR CHILD WINDOW"

    '*****************************************************************************
    'Purpose : Procedure to Populates the Tool Bar menu		
    'Input   : TooBar 
    'Return	 :					
    'Date	 : 25_Nov_2005
    ' Change History :
    ''*****************************************************************************
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim DsMenuData As New Data.DataSet
            Dim rowCount As Integer
            Dim rowIndex As Integer
            Dim Rel As DataRelation
            Dim StrMenuid As String
            Dim XmlSubMenu As String
            Dim XmlDom As New XmlDocument
            ' A non-empty MID query-string value wins. An absent value compares equal to "" in VB,
            ' so it falls through to the hidden-field prefix.
            If Request.QueryString.Item("MID") <> "" Then
                StrMenuid = Request.QueryString.Item("MID")
            Else
                StrMenuid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            DsMenuData = ObjOmMgr.FnGetChildMnuDetl(CStr(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, CStr(Session("evUsrId")), StrMenuid, CStr(Session("evJobRole")))
            ' GetXml uses the DataSet and table names as element names, so these names give the
            ' root element menubars and the top-level element menus.
            DsMenuData.DataSetName = "menubars"
            If DsMenuData.Tables.Count > 0 Then
                DsMenuData.Tables(0).TableName = "menus"
                ' A first column named Exit means there is no menu, so the control is hidden and
                ' no XML is built.
                If DsMenuData.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' An empty second table also hides the menu. Otherwise the relation links column 0 of
            ' menus to column 0 of the second table and is nested, so GetXml writes child rows
            ' inside their parent. Because constraints are created, duplicate values in the parent
            ' column raise an exception.
            If DsMenuData.Tables.Count > 1 Then
                If DsMenuData.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    DsMenuData.Tables(1).TableName = "items"
                    Rel = New DataRelation("items", DsMenuData.Tables(0).Columns(0), DsMenuData.Tables(1).Columns(0), True)
                    DsMenuData.Relations.Add(Rel)
                    Rel.Nested = True
                End If
            End If
            rowCount = DsMenuData.Tables.Count - 1

            ' Renames every table after the first to items1, items2, and so on, which overrides
            ' the name items just set for table 1. Each level is chained by linking column 1 of
            ' table k to column 0 of table k+1, so the hierarchy can be any depth.
            For rowIndex = 1 To rowCount
                DsMenuData.Tables(rowIndex).TableName = "items" & rowIndex
                If rowIndex + 1 <= DsMenuData.Tables.Count - 1 Then
                    Rel = New DataRelation("items" & rowIndex, DsMenuData.Tables(rowIndex).Columns(1), DsMenuData.Tables(rowIndex + 1).Columns(0), True)
                    DsMenuData.Relations.Add(Rel)
                    Rel.Nested = True
                End If
            Next
            ' The DataSet needs distinct table names, but the XML must use one element name at
            ' every level. So items1..itemsN tags are rewritten to items; with four tables, items1
            ' to items3 all become items. The closing bracket in each pattern keeps items1 from
            ' matching items10.
            XmlSubMenu = DsMenuData.GetXml()
            If DsMenuData.Tables.Count > 1 Then
                rowCount = DsMenuData.Tables.Count - 1
                For rowIndex = 1 To rowCount
                    XmlSubMenu = Replace(XmlSubMenu, "<items" & rowIndex & ">", "<items>")
                    XmlSubMenu = Replace(XmlSubMenu, "</items" & rowIndex & ">", "</items>")
                Next
            End If
            ' With no tables at all, nothing is loaded and Xml2 keeps its current visibility.
            If DsMenuData.Tables.Count > 0 Then
                XmlDom.LoadXml(XmlSubMenu)
                Xml2.Document = XmlDom
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub


#End Region

#Region "Procedure to Populates the Report Path"
    'Purpose : Procedure to Populates the Report Path		
    'Input   : Report Name and the Report Type 
    'Return	 :					
    'Date	 :  20_Dec_2005

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrScriptToReport As String
        Try
            ' Doubles backslashes so they survive inside the JavaScript string literal: a\b
            ' becomes a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScriptToReport = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' Startup scripts are keyed, so a second registration under OpenReport in the same
            ' request is ignored and only the first report opens.
            RegisterStartupScript("OpenReport", StrScriptToReport)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "SET CAPTIONS FOR CONTROLS"

    '******************************************************************************
    'Procedure Name	: ProcAsgnValtoCaptn
    'Parameters	    : XmlDocument
    'Purpose		: To Assign the Caption and the Validation Messages from the Resource 
    '					  and Populate to the Main Xml
    'Return			: 
    'Date			: 20/Dec/2005
    ' Change History :
    ' Dec 20 2006     - Changed LblMsg.Text to ErrMsgLit
    '******************************************************************************

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrScrCd As String
            StrScrCd = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets its text from FnAsgnCaptn. The call passes the page XML, a default
            ' English caption, the control key, and a resource read under the screen code, an
            ' underscore, and a key in the current language.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Share Sales", "PGCaption", objTdll.FNReadResource(StrScrCd & "_PGCaption", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(StrScrCd & "_Image", strlang, "CAPTION"))
            LLBLShareAmount.Text = FnAsgnCaptn(xmlDoc, "ShareAmount", "ShareAmount", objTdll.FNReadResource(StrScrCd & "_ShareAmount", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Busns. Operation", "OprID", objTdll.FNReadResource(StrScrCd & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(StrScrCd & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(StrScrCd & "_CHKForIDH", strlang, "CAPTION"))
            LTXTCertNo.Text = FnAsgnCaptn(xmlDoc, "Certificate No.", "CertNo", objTdll.FNReadResource(StrScrCd & "_CertNo", strlang, "CAPTION"))
            LTXTDistFrom.Text = FnAsgnCaptn(xmlDoc, "DividendRate", "DividendRate", objTdll.FNReadResource(StrScrCd & "_DividendRate", strlang, "CAPTION"))
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "DividendAmount", "DividendAmount", objTdll.FNReadResource(StrScrCd & "_DistTo", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(StrScrCd & "_AcctID", strlang, "CAPTION"))
            LTTNNoOfShr.Text = FnAsgnCaptn(xmlDoc, "No. Of Shares", "NoOfShr", objTdll.FNReadResource(StrScrCd & "_NoOfShr", strlang, "CAPTION"))
            LLBLShrAmt.Text = FnAsgnCaptn(xmlDoc, "Per Share Amount", "ShrAmt", objTdll.FNReadResource(StrScrCd & "_ShrAmt", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(StrScrCd & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(StrScrCd & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transaction ID", "InsGrpID", objTdll.FNReadResource(StrScrCd & "_InsGrpID", strlang, "CAPTION"))
            LTXTBRSPrdId.Text = FnAsgnCaptn(xmlDoc, "Customer ProductID", "BRSPrdId", objTdll.FNReadResource(StrScrCd & "_BRSPrdId", strlang, "CAPTION"))
            LTXTBRSAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "BRSAcctID", objTdll.FNReadResource(StrScrCd & "_BRSAcctID", strlang, "CAPTION"))
            LTXTProdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "ProdID", objTdll.FNReadResource(StrScrCd & "_ProdID", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region

End Class
