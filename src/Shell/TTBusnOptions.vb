''' <summary>
''' The business options of an account transaction: the option rows (GetXML, rows with CyID, TxnAmount,
''' Option) travel to the browser in a hidden input named after the control and come back with the post;
''' the rest of its state is kept in ViewState and round-trips through the page's TBLCONTROL. Its entry
''' (currency, amount, option and Add, FnBusnOptAdd in TTScript.js) adds one row at a time in the browser.
''' </summary>
Public Class TTBusnOptions
    Inherits System.Web.UI.WebControls.WebControl
    Implements System.Web.UI.IPostBackDataHandler

    Public Enum TTYesNo
        No
        Yes
        tYes = Yes
        tyesno_Yes = Yes
    End Enum

    'Set by the page before FnCreateCtrls.
    Public Property Currency As String
    Public Property Operation As String
    Public Property GetAcctID As String
    Public Property GetPrdID As String
    Public Property BrID As String
    Public Property GetBusnsDt As String
    Public Property GetOprBrID As String
    Public Property GetMnuID As String
    Public Property ScreenID As String
    Public Property Language As String

    Public Property GetXML As String
        Get
            Return FnState("GetXML")
        End Get
        Set(ByVal value As String)
            ViewState("GetXML") = value
        End Set
    End Property

    Public Property GetTotalXML As String
        Get
            Return FnState("GetTotalXML")
        End Get
        Set(ByVal value As String)
            ViewState("GetTotalXML") = value
        End Set
    End Property

    Public Property GetPendingApp As String
        Get
            Return FnState("GetPendingApp")
        End Get
        Set(ByVal value As String)
            ViewState("GetPendingApp") = value
        End Set
    End Property

    Public Property GetActualApp As String
        Get
            Return FnState("GetActualApp")
        End Get
        Set(ByVal value As String)
            ViewState("GetActualApp") = value
        End Set
    End Property

    Public Property GetDeletedRec As String
        Get
            Return FnState("GetDeletedRec")
        End Get
        Set(ByVal value As String)
            ViewState("GetDeletedRec") = value
        End Set
    End Property

    Public Property BusnColumns As String
        Get
            Return FnState("BusnColumns")
        End Get
        Set(ByVal value As String)
            ViewState("BusnColumns") = value
        End Set
    End Property

    Public Property BusnHdnColumns As String
        Get
            Return FnState("BusnHdnColumns")
        End Get
        Set(ByVal value As String)
            ViewState("BusnHdnColumns") = value
        End Set
    End Property

    '"Y" when the pending appropriations are to be shown.
    Public Property ShowPending As String
        Get
            Return FnState("ShowPending")
        End Get
        Set(ByVal value As String)
            ViewState("ShowPending") = value
        End Set
    End Property

    Public Property GetHdrCnt As Integer
        Get
            Return CInt(If(ViewState("GetHdrCnt"), 0))
        End Get
        Set(ByVal value As Integer)
            ViewState("GetHdrCnt") = value
        End Set
    End Property

    Public Property GetGridRowsCnt As Integer
        Get
            Return CInt(If(ViewState("GetGridRowsCnt"), 0))
        End Get
        Set(ByVal value As Integer)
            ViewState("GetGridRowsCnt") = value
        End Set
    End Property

    Public Property IsDenomReq As TTYesNo
        Get
            Return CType(If(ViewState("IsDenomReq"), TTYesNo.No), TTYesNo)
        End Get
        Set(ByVal value As TTYesNo)
            ViewState("IsDenomReq") = value
        End Set
    End Property

    Public Property EnableGrid As Boolean
        Get
            Return CBool(If(ViewState("EnableGrid"), True))
        End Get
        Set(ByVal value As Boolean)
            ViewState("EnableGrid") = value
        End Set
    End Property

    'The columns of an option row, in the order of the grid and its entry.
    Private Shared ReadOnly StrOptCols() As String = {"CyID", "TxnAmount", "Option"}
    Private Shared ReadOnly StrOptCaptions() As String = {"Currency", "Amount", "Option"}
    'The entry's lists (text, value), from the list table; Nothing until FnCreateCtrls.
    Private dtCyItems As DataTable
    Private dtOptItems As DataTable

    Public Sub New()
        MyBase.New(System.Web.UI.HtmlTextWriterTag.Div)
    End Sub

    'The heading: the account, operation, branch and currency the options are for; the entry's lists.
    Public Sub FnCreateCtrls()
        Controls.Clear()
        Controls.Add(New System.Web.UI.LiteralControl("<div>" & System.Web.HttpUtility.HtmlEncode(
            "Account " & GetAcctID & " / Operation " & Operation & " / Branch " & BrID & " / " & Currency) & "</div>"))
        dtCyItems = FnListItems("CY")
        dtOptItems = FnListItems("BusnOpt")
    End Sub

    'The columns and the row count of the option rows.
    Public Sub FnBuildGrdProp()
        Dim dtOpt As DataTable = FnOptionRows()
        If dtOpt Is Nothing Then
            BusnColumns = ""
            GetGridRowsCnt = 0
        Else
            BusnColumns = String.Join(",", dtOpt.Columns.Cast(Of DataColumn).Select(Function(Col) Col.ColumnName))
            GetGridRowsCnt = dtOpt.Rows.Count
        End If
    End Sub

    Public Sub Clear()
        For Each StrKey As String In New String() {"GetXML", "GetTotalXML", "GetPendingApp", "GetActualApp", "GetDeletedRec", "BusnColumns", "BusnHdnColumns", "ShowPending", "GetHdrCnt", "GetGridRowsCnt"}
            ViewState.Remove(StrKey)
        Next
    End Sub

    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements System.Web.UI.IPostBackDataHandler.LoadPostData
        GetXML = postCollection(postDataKey)
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements System.Web.UI.IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As System.Web.UI.HtmlTextWriter)
        MyBase.RenderContents(writer)
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Type, "hidden")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Name, UniqueID)
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_XML")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Value, GetXML)
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Input)
        writer.RenderEndTag()
        Dim dtOpt As DataTable = FnOptionRows()
        If dtOpt IsNot Nothing OrElse dtOptItems IsNot Nothing Then
            If Not EnableGrid Then writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Disabled, "disabled")
            writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_Grid")
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Table)
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
            For Each StrCaption As String In StrOptCaptions
                writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Th)
                writer.WriteEncodedText(StrCaption)
                writer.RenderEndTag()
            Next
            writer.RenderEndTag()
            For Each DrOpt As DataRow In If(dtOpt Is Nothing, New DataTable, dtOpt).Rows
                writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
                For Each StrCol As String In StrOptCols
                    writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Td)
                    If dtOpt.Columns.Contains(StrCol) Then writer.WriteEncodedText(CStr(If(IsDBNull(DrOpt(StrCol)), "", DrOpt(StrCol))))
                    writer.RenderEndTag()
                Next
                writer.RenderEndTag()
            Next
            If dtOptItems IsNot Nothing Then ProcRenderEntry(writer)
            writer.RenderEndTag()
        End If
        'Shown by FnShowPendingDet('<id>').
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_Pending")
        writer.AddStyleAttribute(System.Web.UI.HtmlTextWriterStyle.Display, "none")
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Div)
        writer.WriteEncodedText(GetPendingApp)
        writer.RenderEndTag()
    End Sub

    'The entry row: currency (the page's by default), amount, option and the Add button; disabled with the control.
    Private Sub ProcRenderEntry(ByVal writer As System.Web.UI.HtmlTextWriter)
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_Entry")
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
        For Each StrCol As String In StrOptCols
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Td)
            If Not IsEnabled Then writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Disabled, "disabled")
            writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_" & StrCol)
            If StrCol = "TxnAmount" Then
                writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Type, "text")
                writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Input)
            Else
                writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Select)
                For Each DrItem As DataRow In If(StrCol = "CyID", dtCyItems, dtOptItems).Rows
                    writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Value, CStr(DrItem("Value")))
                    If StrCol = "CyID" AndAlso CStr(DrItem("Value")) = Currency Then writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Selected, "selected")
                    writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Option)
                    writer.WriteEncodedText(CStr(DrItem("Text")))
                    writer.RenderEndTag()
                Next
            End If
            writer.RenderEndTag()
            writer.RenderEndTag()
        Next
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Td)
        If Not IsEnabled Then writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Disabled, "disabled")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_Add")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Type, "button")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Value, "Add")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Onclick, "FnBusnOptAdd('" & ClientID & "')")
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Input)
        writer.RenderEndTag()
        writer.RenderEndTag()
        writer.RenderEndTag()
    End Sub

    Private Shared Function FnListItems(ByVal StrPurpose As String) As DataTable
        Return OMCore.OMDatabase.FnQuery("SELECT Text, Value FROM OM_LIST WHERE Purpose = @p0 ORDER BY Seq", StrPurpose)
    End Function

    Private Function FnState(ByVal StrKey As String) As String
        Return CStr(ViewState(StrKey))
    End Function

    'The option rows of GetXML (its first table), or Nothing when there are none.
    Private Function FnOptionRows() As DataTable
        If String.IsNullOrEmpty(GetXML) Then Return Nothing
        Dim dsOpt As New DataSet
        dsOpt.ReadXml(New System.IO.StringReader(GetXML))
        If dsOpt.Tables.Count = 0 Then Return Nothing
        Return dsOpt.Tables(0)
    End Function

End Class
