' Stands in for the grid control library: a grid whose whole state is four values (its data as
' XML, the totals, the deleted rows and the row count). They go to the browser in four hidden
' inputs (<id>_GrdXml, <id>_TotXml, <id>_DelRows, <id>_GridRecCnt), come back with the post
' and are kept in ViewState; the grid data is shown as a plain table.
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

    Protected Overrides Sub RenderContents(ByVal writer As System.Web.UI.HtmlTextWriter)
        ProcRenderHidden(writer, UniqueID, "GrdXml", GetGridXml)
        ProcRenderHidden(writer, UniqueID & IdSeparator & "TotXml", "TotXml", GetTotXml)
        ProcRenderHidden(writer, UniqueID & IdSeparator & "DelRows", "DelRows", GetDelRows)
        ProcRenderHidden(writer, UniqueID & IdSeparator & "GridRecCnt", "GridRecCnt", CStr(GetRecCnt))

        Dim dtRows As DataTable = FnGridTable()
        If dtRows Is Nothing Then Exit Sub
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Table)
        writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
        For Each dcCol As DataColumn In dtRows.Columns
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Th)
            writer.WriteEncodedText(dcCol.ColumnName)
            writer.RenderEndTag()
        Next
        writer.RenderEndTag()
        For Each drRow As DataRow In dtRows.Rows
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Tr)
            For Each dcCol As DataColumn In dtRows.Columns
                writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Td)
                writer.WriteEncodedText(Convert.ToString(drRow(dcCol)))
                writer.RenderEndTag()
            Next
            writer.RenderEndTag()
        Next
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
