' Builds parts of the reconciliation page: a nested child menu shown through the Xml2 control, a
' popup report window and the Branch ID caption. The menu id comes from the MID query string when
' present, otherwise from the first value packed into HdnPageQryStrVal, which ProcAsgnValToCaptn
' also reads. ProcChildMenu chains DataRelations across the returned tables, so table order and
' column positions matter.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports OM_CustInfo.SysCacheMgr
Imports OM_CustInfo.ProtoColMsg
Imports DAL_CustInfo.Func
Imports OM_CustInfo.ClsConnect


Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsXML As DataSet = New DataSet
            Dim drelation As DataRelation
            Dim mainMenuStr As String
            Dim i, ctr As Integer
            Dim strMenuXml As String
            Dim xmlDoc As XmlDocument = New XmlDocument()
            Dim MenuId, parentpgId As String

            If Request.QueryString("MID") <> "" Then
                MenuId = Request.QueryString("MID")
            Else
                MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            dsXML = ObjOmMgr.FnGetChildMnuDetl((Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, Session("evUsrId"), MenuId, Session("evJobRole"))
            dsXML.DataSetName = "menubars"
            If dsXML.Tables.Count > 0 Then
                dsXML.Tables(0).TableName = "menus"
                ' A first column named Exit means there is no menu, so the control is hidden and
                ' nothing else runs.
                If dsXML.Tables(0).Columns.Item(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Return
                End If
            End If
            If (dsXML.Tables.Count > 1) Then
                If (dsXML.Tables(1).Rows.Count = 0) Then
                    Xml2.Visible = False
                    Return
                End If
                dsXML.Tables(1).TableName = "items"
                ' Links menus to the first item level by column 0 on both sides; Nested makes
                ' GetXml write child rows inside their parent elements.
                drelation = New DataRelation("items", dsXML.Tables(0).Columns(0), dsXML.Tables(1).Columns(0), True)

                dsXML.Relations.Add(drelation)
                drelation.Nested = True

            End If
            ctr = dsXML.Tables.Count - 1
            ' Table 1 is renamed items1 here, so every level gets a distinct name, and level i
            ' links by its column 1 to column 0 of level i+1. With three tables this gives
            ' menus→items1→items2.
            For i = 1 To ctr
                dsXML.Tables(i).TableName = "items" & i
                If i + 1 <= dsXML.Tables.Count - 1 Then
                    drelation = New DataRelation("items" & i,
                    dsXML.Tables(i).Columns(1), dsXML.Tables(i + 1).Columns(0), True)
                    dsXML.Relations.Add(drelation)
                    drelation.Nested = True
                End If
            Next
            strMenuXml = dsXML.GetXml
            If dsXML.Tables.Count > 1 Then
                ctr = dsXML.Tables.Count - 1
                For i = 1 To ctr
                    ' The relations need distinct table names, but the output uses one element
                    ' name, so <items1> and <items2> both become <items>; the match is
                    ' case-sensitive.
                    strMenuXml = Replace(strMenuXml, "<items" & i & ">", "<items>", , , vbBinaryCompare)
                    strMenuXml = Replace(strMenuXml, "</items" & i & ">", "</items>", , , vbBinaryCompare)
                Next
            End If
            If dsXML.Tables.Count > 0 Then
                xmlDoc.LoadXml(strMenuXml)
                Xml2.Document = xmlDoc
                Xml2.Visible = True

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strScript As String
            ' Doubles backslashes so a Windows path stays intact inside the single-quoted
            ' JavaScript string.
            StrReportPath = StrReportPath.Replace("\", "\\")
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' Because the key OpenReport is fixed, only one such popup script is registered per
            ' request.
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            Dim strCaptnPath As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Captions are read under resource keys prefixed by the menu id, so a menu id of 12
            ' gives the key 12_BrId.
            strCaptnPath = strMenuId & "_"
            LTXTBrId.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrId", objTdll.FNReadResource(strCaptnPath & "BrId", strlang, "CAPTION"))
        Catch
            Throw
        End Try

    End Sub
End Class
