' Builds a nested XML child menu for the Xml2 control from a DataSet returned by the menu manager,
' and opens reports in a pop-up window through a startup script. ProcChildMenu takes the menu id
' from the MID query string or from the hidden page value, then renames tables and links them with
' nested relations so the serialized XML forms a menubars/menus/items tree. It hides Xml2 when the
' result marks an exit or has no items. Each method rethrows any exception to its caller.
Imports System.Data
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.DBNull
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.Image
Imports System.Web.SessionState
Imports WELNONO.Global_asax
Imports System.Net.Mail
Imports WELNONO.OM_MainPage

Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim DsChildMnu As New DataSet
            Dim DrrelLst As DataRelation
            Dim i As Integer
            Dim strMenuId As String
            Dim strMenuXml As String
            Dim xmlChildMnu As New XmlDocument

            ' A non-empty MID query string wins; otherwise the first field of the hidden page
            ' value supplies the menu id.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            DsChildMnu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))

            DsChildMnu.DataSetName = "menubars"

            If DsChildMnu.Tables.Count > 0 Then
                DsChildMnu.Tables(0).TableName = "menus"
                ' A first column named "Exit" in the first table stops the build and leaves the
                ' menu hidden.
                If DsChildMnu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If DsChildMnu.Tables.Count > 1 Then

                If DsChildMnu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If

                DsChildMnu.Tables(1).TableName = "items"
                ' Nested relations make GetXml write each item inside its parent menu row; the
                ' True argument adds constraints, so item keys must match a menu key.
                DrrelLst = New DataRelation("items", DsChildMnu.Tables(0).Columns(0), DsChildMnu.Tables(1).Columns(0), True)
                DsChildMnu.Relations.Add(DrrelLst)
                DrrelLst.Nested = True
            End If

            ' Deeper tables are renamed items1, items2 and so on, because table names must be
            ' unique. Column 1 of each level links to column 0 of the next, so with three tables
            ' items1 links to items2.
            For i = 1 To DsChildMnu.Tables.Count - 1 Step 1
                DrrelLst.Nested = False
                DsChildMnu.Tables(i).TableName = "items" + i.ToString
                DrrelLst.Nested = True
                If i + 1 <= DsChildMnu.Tables.Count - 1 Then
                    DrrelLst = New DataRelation("items" + CStr(i), DsChildMnu.Tables(i).Columns(1), DsChildMnu.Tables(i + 1).Columns(0), True)
                    DsChildMnu.Relations.Add(DrrelLst)
                    DrrelLst.Nested = True
                End If
            Next

            strMenuXml = DsChildMnu.GetXml()

            If DsChildMnu.Tables.Count > 1 Then
                For i = 1 To DsChildMnu.Tables.Count - 1 Step 1
                    ' This collapses the numbered tags back to one name, so <items2> becomes
                    ' <items> and every level shares the element name.
                    strMenuXml = Replace(strMenuXml, "<items" + CStr(i) + ">", "<items>")
                    strMenuXml = Replace(strMenuXml, "</items" + CStr(i) + ">", "</items>")
                Next
            End If

            If DsChildMnu.Tables.Count > 0 Then
                xmlChildMnu.LoadXml(strMenuXml)
                Xml2.Document = xmlChildMnu
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim Str_Redirect As String
            ' Doubling backslashes keeps the path intact inside the JavaScript string literal, so
            ' a\b is written as a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Str_Redirect = "<script language='javascript'>window.open('" & StrReportPath & _
                           "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", Str_Redirect)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Catch
            Throw
        End Try
    End Sub

End Class
