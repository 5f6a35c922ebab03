' Streams a PDF stored under the folder named by the SecurityValueDocPath app setting back to the
' browser, choosing the file by the filenamenew query value. Page_Load resolves the full path,
' refuses any path that leaves that folder, reads the bytes, and writes them with a PDF content
' type only when the extension is exactly ".pdf". Any exception ends the request with its message
' written as the response body.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTUtils
Imports WELNONO.UI_SecValPDV
Imports System.Web
Imports System.Net
Imports CKEDITOR
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.HttpUtility
Partial Class UI_OpenAttachmentRe_Val
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim filename As String = ""
            ' A missing key yields Nothing, so ToString throws and the catch writes the error
            ' message; an empty value ends the request with no output.
            If (Request.QueryString("filenamenew").ToString() = "") Then
                Exit Sub
            End If
            filename = Request.QueryString("filenamenew").ToString()
            Dim path As String = ""
            Dim buffer As Byte()
            Dim ofile As WebClient = New WebClient()
            ' Trimming and then adding one separator makes the root end in exactly one separator,
            ' so the prefix check below cannot match a sibling folder whose name starts with the
            ' same text.
            Dim filePath As String = IO.Path.GetFullPath(Server.MapPath(ConfigurationManager.AppSettings("SecurityValueDocPath"))).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            path = IO.Path.GetFullPath(filePath + filename)
            ' GetFullPath collapses "..", so a name such as "..\web.config" resolves outside the
            ' root and ends the request here.
            If Not path.StartsWith(filePath, StringComparison.OrdinalIgnoreCase) Then
                Exit Sub
            End If
            ' The bytes are read before the existence check, so a missing file throws here and
            ' reaches the catch rather than skipping the File.Exists branch.
            buffer = ofile.DownloadData(path)
            Dim Fi As New FileInfo(path)
            Dim FileExtension As String = Fi.Extension
            If IO.File.Exists(path) = True Then
                'checking extension of files 
                If FileExtension = ".pdf" Then
                    If (Not (buffer) Is Nothing) Then
                        Dim ext As String = FileExtension
                        Select Case ext
                            Case ".pdf"
                                Response.ContentType = "application/pdf"
                            Case ".swf"
                                Response.ContentType = "application/x-shockwave-flash"
                            Case ".gif"
                                Response.ContentType = "image/gif"
                            Case ".jpeg"
                                Response.ContentType = "image/jpg"
                            Case ".jpg"
                                Response.ContentType = "image/jpg"
                            Case ".png"
                                Response.ContentType = "image/png"
                            Case ".mp4"
                                Response.ContentType = "video/mp4"
                            Case ".mpeg"
                                Response.ContentType = "video/mpeg"
                            Case ".mov"
                                Response.ContentType = "video/quicktime"
                            Case ".wmv", ".avi"
                                Response.ContentType = "video/x-ms-wmv"
                            Case Else
                                Response.ContentType = "application/octet-stream"
                        End Select
                    End If
                    Response.AddHeader("content-length", buffer.Length.ToString())
                    Response.BinaryWrite(buffer)
                    Response.Flush()
                    ' SuppressContent after Flush keeps the page markup from being appended to the
                    ' PDF bytes, and CompleteRequest ends the pipeline without the
                    ' ThreadAbortException that Response.End raises.
                    Response.SuppressContent = True
                    Context.ApplicationInstance.CompleteRequest()
                Else
                    Response.Write("Only PDF Extension Files are Allowed")
                End If
            End If
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub
    Sub uploaddata()

    End Sub
   
End Class
