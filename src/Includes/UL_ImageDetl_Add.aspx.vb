''' <summary>
''' The account's image window, opened by the Image button of the share and dividend screens after they
''' put the account's keys into the session (Img_Purpose, Img_BrID, Img_PrdID, Img_AcctID, Img_CusID):
''' shows the images kept for those keys and uploads one more. A file that is not an image is refused.
''' </summary>
Public Class UL_ImageDetl_Add
    Inherits System.Web.UI.Page

    Protected WithEvents FILImage As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents btnUpload As System.Web.UI.WebControls.Button
    Protected WithEvents LBLMsg As System.Web.UI.WebControls.Label
    Protected WithEvents LITImages As System.Web.UI.WebControls.Literal

    ''' <summary>Purpose, branch, product, account and customer of the images shown.</summary>
    Protected Overridable Function FnImgKeys() As String()
        Return New String() {CStr(Session("Img_Purpose")), CStr(Session("Img_BrID")), CStr(Session("Img_PrdID")), CStr(Session("Img_AcctID")), CStr(Session("Img_CusID"))}
    End Function

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrKeys() As String = FnImgKeys()
            Dim dtImg As DataTable = OMCore.OMDatabase.FnQuery("SELECT FileName, ContentType, ImgData FROM IMG_DETL WHERE Purpose = @p0 AND BrID = @p1 " &
                "AND PrdID = @p2 AND AcctID = @p3 AND CusID = @p4 ORDER BY ImgId", StrKeys(0), StrKeys(1), StrKeys(2), StrKeys(3), StrKeys(4))
            Dim StrHtml As New System.Text.StringBuilder
            For Each DrImg As DataRow In dtImg.Rows
                StrHtml.Append("<div><img alt=""" & HttpUtility.HtmlAttributeEncode(CStr(DrImg("FileName"))) & """ src=""data:" & CStr(DrImg("ContentType")) &
                    ";base64," & Convert.ToBase64String(CType(DrImg("ImgData"), Byte())) & """ /> " & HttpUtility.HtmlEncode(CStr(DrImg("FileName"))) & "</div>")
            Next
            If dtImg.Rows.Count = 0 Then StrHtml.Append("<div>No image is kept.</div>")
            LITImages.Text = StrHtml.ToString
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, "", ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnUpload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Try
            Dim StrKeys() As String = FnImgKeys()
            If Trim(StrKeys(1)) = "" Or Trim(StrKeys(4)) = "" Then
                LBLMsg.Text = "Open the record on its screen first: its keys are missing."
                Exit Sub
            End If
            If FILImage.PostedFile Is Nothing OrElse FILImage.PostedFile.ContentLength = 0 Then
                LBLMsg.Text = "Choose an image file."
                Exit Sub
            End If
            Dim BytImg() As Byte = New IO.BinaryReader(FILImage.PostedFile.InputStream).ReadBytes(FILImage.PostedFile.ContentLength)
            Dim StrType As String = FnImageType(BytImg)
            If StrType = "" Then
                LBLMsg.Text = "The file is not an image (PNG, JPEG, GIF or BMP)."
                Exit Sub
            End If
            OMCore.OMDatabase.FnQuery("INSERT INTO IMG_DETL (Purpose, BrID, PrdID, AcctID, CusID, FileName, ContentType, ImgData, UsrId, LoadedAt) " &
                "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", StrKeys(0), StrKeys(1), StrKeys(2), StrKeys(3), StrKeys(4),
                IO.Path.GetFileName(FILImage.PostedFile.FileName), StrType, BytImg, CStr(Session("evUsrId")), Now.ToString("yyyy-MM-dd HH:mm:ss"))
            LBLMsg.Text = "Image saved."
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, "", ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>The content type the file's first bytes show, "" for a file that is not an image.</summary>
    Private Function FnImageType(ByVal BytImg() As Byte) As String
        Dim StrHead As String = BitConverter.ToString(BytImg, 0, Math.Min(8, BytImg.Length))
        If StrHead.StartsWith("89-50-4E-47") Then Return "image/png"
        If StrHead.StartsWith("FF-D8-FF") Then Return "image/jpeg"
        If StrHead.StartsWith("47-49-46-38") Then Return "image/gif"
        If StrHead.StartsWith("42-4D") Then Return "image/bmp"
        Return ""
    End Function

End Class
