' Stands in for the grid control library: a grid whose whole state is four values (its data as
' XML, the totals, the deleted rows and the row count). They go to the browser in four hidden
' inputs (<id>_GrdXml, <id>_TotXml, <id>_DelRows, <id>_GridRecCnt), come back with the post
' and are kept in ViewState; the grid data is shown as a plain table. A grid whose markup names
' the controls of its columns (ColumnControls) has the row entry of the library's client part
' (/Includes/TTGrid.js): the page's button btnAddTo<grid ID> adds one row of those controls' values
' to the grid XML and the row count, and shows it in the table at once.
Public Class Grid
    Inherits System.Web.UI.WebControls.WebControl
    Implements System.Web.UI.IPostBackDataHandler

    Public Sub New()
        MyBase.New(System.Web.UI.HtmlTextWriterTag.Div)
    End Sub

    Public Property GetGridXml As String
        Get
            Return If(CStr(ViewState("GrdXml")), "")
        End Get
        Set(ByVal value As String)
            ViewState("GrdXml") = value
        End Set
    End Property

    Public Property GetTotXml As String
        Get
            Return If(CStr(ViewState("TotXml")), "")
        End Get
        Set(ByVal value As String)
            ViewState("TotXml") = value
        End Set
    End Property

    Public Property GetDelRows As String
        Get
            Return If(CStr(ViewState("DelRows")), "")
        End Get
        Set(ByVal value As String)
            ViewState("DelRows") = value
        End Set
    End Property

    Public Property GetRecCnt As Integer
        Get
            If ViewState("GridRecCnt") Is Nothing Then Return 0
            Return CInt(ViewState("GridRecCnt"))
        End Get
        Set(ByVal value As Integer)
            ViewState("GridRecCnt") = value
        End Set
    End Property

    'The IDs of the page's controls whose values make a row (comma separated, in column order); the
    'column of each is its ID without the three-letter type prefix (TXTDirLName: DirLName).
    Public Property ColumnControls As String
        Get
            Return If(CStr(ViewState("ColumnControls")), "")
        End Get
        Set(ByVal value As String)
            ViewState("ColumnControls") = value
        End Set
    End Property

    Public Sub ClearGrid()
        GetGridXml = ""
        GetTotXml = ""
        GetDelRows = ""
        GetRecCnt = 0
    End Sub

    'The input named UniqueID carries the grid XML; the other three are named from it.
    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements System.Web.UI.IPostBackDataHandler.LoadPostData
        GetGridXml = postCollection(UniqueID)
        GetTotXml = postCollection(UniqueID & IdSeparator & "TotXml")
        GetDelRows = postCollection(UniqueID & IdSeparator & "DelRows")
        Dim IntRecCnt As Integer
        Integer.TryParse(postCollection(UniqueID & IdSeparator & "GridRecCnt"), IntRecCnt)
        GetRecCnt = IntRecCnt
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements System.Web.UI.IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If ColumnControls <> "" Then Page.ClientScript.RegisterClientScriptInclude(GetType(Grid), "TTGrid", ResolveUrl("~/Includes/TTGrid.js"))
    End Sub

    'The entry's columns and the browser IDs of their controls, for the client part.
    Protected Overrides Sub AddAttributesToRender(ByVal writer As System.Web.UI.HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        If ColumnControls = "" Then Exit Sub
        Dim ArrClientIds As New List(Of String)
        For Each StrCtl As String In FnColumnCtls()
            Dim objCtl As System.Web.UI.Control = NamingContainer.FindControl(StrCtl)
            ArrClientIds.Add(If(objCtl Is Nothing, StrCtl, objCtl.ClientID))
        Next
        writer.AddAttribute("data-cols", String.Join(",", FnColumnNames()))
        writer.AddAttribute("data-ctls", String.Join(",", ArrClientIds))
    End Sub

    Private Function FnColumnCtls() As String()
        Return Array.ConvertAll(ColumnControls.Split(","c), Function(StrCtl As String) Trim(StrCtl))
    End Function

    Private Function FnColumnNames() As String()
        Return Array.ConvertAll(FnColumnCtls(), Function(StrCtl As String) Mid(StrCtl, 4))
    End Function

    Protected Overrides Sub RenderContents(ByVal writer As System.Web.UI.HtmlTextWriter)
        ProcRenderHidden(writer, UniqueID, "GrdXml", GetGridXml)
        ProcRenderHidden(writer, UniqueID & IdSeparator & "TotXml", "TotXml", GetTotXml)
        ProcRenderHidden(writer, UniqueID & IdSeparator & "DelRows", "DelRows", GetDelRows)
        ProcRenderHidden(writer, UniqueID & IdSeparator & "GridRecCnt", "GridRecCnt", CStr(GetRecCnt))

        Dim dtRows As DataTable = FnGridTable()
        Dim ArrCols As New List(Of String)
        If ColumnControls <> "" Then
            ArrCols.AddRange(FnColumnNames())
        ElseIf dtRows IsNot Nothing Then
            For Each dcCol As DataColumn In dtRows.Columns
                ArrCols.Add(dcCol.ColumnName)
            Next
        Else
            Exit Sub
        End If
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_Table")
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Table)
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
        For Each StrCol As String In ArrCols
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Th)
            writer.WriteEncodedText(StrCol)
            writer.RenderEndTag()
        Next
        writer.RenderEndTag()
        If dtRows IsNot Nothing Then
            For Each drRow As DataRow In dtRows.Rows
                writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
                For Each StrCol As String In ArrCols
                    writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Td)
                    If dtRows.Columns.Contains(StrCol) Then writer.WriteEncodedText(Convert.ToString(drRow(StrCol)))
                    writer.RenderEndTag()
                Next
                writer.RenderEndTag()
            Next
        End If
        writer.RenderEndTag()
    End Sub

    Private Sub ProcRenderHidden(ByVal writer As System.Web.UI.HtmlTextWriter, ByVal StrName As String, ByVal StrPart As String, ByVal StrValue As String)
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Type, "hidden")
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Name, StrName)
        writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID & "_" & StrPart)
        If StrValue <> "" Then writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Value, StrValue)
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Input)
        writer.RenderEndTag()
    End Sub

    'The first table of the grid XML; Nothing when there is none.
    Private Function FnGridTable() As DataTable
        If Trim(GetGridXml) = "" Then Return Nothing
        Dim dsGrid As New DataSet
        Try
            dsGrid.ReadXml(New IO.StringReader(GetGridXml))
        Catch ex As XmlException
            Return Nothing
        End Try
        If dsGrid.Tables.Count = 0 Then Return Nothing
        Return dsGrid.Tables(0)
    End Function
End Class
