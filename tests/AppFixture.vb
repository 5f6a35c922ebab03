''' <summary>
''' Starts the program as README says (./start on a free loopback port) with a fresh database of its
''' own, and stops it when the tests of the "app" collection are done.
''' </summary>
<CollectionDefinition("app")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class

Public Class AppFixture
    Implements IDisposable

    Private ReadOnly objStart As Process
    Private ReadOnly StrTempDir As String

    Public ReadOnly Property BaseUrl As String
    Public ReadOnly Property DbPath As String

    Public Sub New()
        Dim StrRoot As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(StrRoot, "start"))
            StrRoot = Path.GetDirectoryName(StrRoot.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        StrTempDir = Path.Combine(Path.GetTempPath(), "welnono-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(StrTempDir)
        DbPath = Path.Combine(StrTempDir, "test.db")

        Dim objListener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        objListener.Start()
        Dim IntPort As Integer = CType(objListener.LocalEndpoint, IPEndPoint).Port
        objListener.Stop()
        BaseUrl = "http://127.0.0.1:" & IntPort

        Dim objInfo As New ProcessStartInfo("bash", Path.Combine(StrRoot, "start") & " " & IntPort)
        objInfo.UseShellExecute = False
        objInfo.RedirectStandardOutput = True
        objInfo.EnvironmentVariables("WELNONO_DB") = DbPath
        objStart = Process.Start(objInfo)
        Dim StrLine As String = objStart.StandardOutput.ReadLine()
        If StrLine Is Nothing OrElse Not StrLine.Contains(BaseUrl) Then
            Throw New InvalidOperationException("./start did not start the program")
        End If
    End Sub

    Public Function NewSession() As WebSession
        Return New WebSession(BaseUrl)
    End Function

    Public Function SignIn(usr As String, pwd As String) As WebSession
        Dim objSession As WebSession = NewSession()
        objSession.Get("/UI_login.aspx")
        objSession.PostBack(New Dictionary(Of String, String) From {
            {"txtUsrId", usr}, {"txtPwd", pwd}, {"btnLogin", "Sign in"}})
        Return objSession
    End Function

    ''' <summary>Signs in and opens the screen from its menu link.</summary>
    Public Function OpenScreen(usr As String, pwd As String, page As String) As WebSession
        Dim objSession As WebSession = SignIn(usr, pwd)
        Dim StrLink As String = Regex.Match(objSession.Html, "href=""(/" & page & "\.aspx[^""]*)""").Groups(1).Value
        objSession.Get(WebUtility.HtmlDecode(StrLink))
        Return objSession
    End Function

    Public Function Query(sql As String, ParamArray args() As Object) As DataTable
        Using objCon As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbPath)
            objCon.Open()
            Using objCmd As New Mono.Data.Sqlite.SqliteCommand(sql, objCon)
                For i As Integer = 0 To args.Length - 1
                    objCmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
                Dim dtResult As New DataTable
                dtResult.Load(objCmd.ExecuteReader())
                Return dtResult
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", "-TERM " & objStart.Id).WaitForExit()
        objStart.WaitForExit(20000)
        Directory.Delete(StrTempDir, True)
    End Sub

End Class

''' <summary>
''' One browser: keeps its cookies, follows redirects, and posts a page's form back as the page's
''' script would.
''' </summary>
Public Class WebSession

    Private ReadOnly StrBaseUrl As String
    Private ReadOnly objCookies As New CookieContainer

    Public ReadOnly Property Html As String
    Public ReadOnly Property Url As String

    Public Sub New(baseUrl As String)
        StrBaseUrl = baseUrl
    End Sub

    Public Function [Get](pathAndQuery As String) As String
        Return Send(New Uri(New Uri(StrBaseUrl), pathAndQuery), Nothing)
    End Function

    ''' <summary>
    ''' Posts the last page's form as a browser does: every enabled input (but buttons), select and
    ''' textarea with its current value, then the changes over them. A change to a disabled control
    ''' fails, as nobody can type into one.
    ''' </summary>
    Public Function PostBack(changes As Dictionary(Of String, String)) As String
        Dim objFields As New Dictionary(Of String, String)
        Dim objDisabled As New HashSet(Of String)
        Dim objForm As Match = Regex.Match(Html, "<form[^>]*>(.*?)</form>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        Dim StrForm As String = objForm.Groups(1).Value
        For Each objInput As Match In Regex.Matches(StrForm, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim StrType As String = Attr(objInput.Value, "type").ToLower()
            If StrType = "button" OrElse StrType = "submit" OrElse StrType = "image" Then Continue For
            If IsDisabled(objInput.Value, objDisabled) Then Continue For
            If (StrType = "checkbox" OrElse StrType = "radio") AndAlso Not objInput.Value.Contains("checked") Then Continue For
            If Attr(objInput.Value, "name") <> "" Then objFields(Attr(objInput.Value, "name")) = Attr(objInput.Value, "value")
        Next
        For Each objSelect As Match In Regex.Matches(StrForm, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            If IsDisabled(objSelect.Groups(1).Value, objDisabled) Then Continue For
            Dim objSelected As Match = Regex.Match(objSelect.Groups(2).Value, "<option[^>]*selected[^>]*>", RegexOptions.IgnoreCase)
            If Not objSelected.Success Then objSelected = Regex.Match(objSelect.Groups(2).Value, "<option[^>]*>", RegexOptions.IgnoreCase)
            ' A list without items posts nothing, as in a browser.
            If objSelected.Success Then objFields(Attr(objSelect.Groups(1).Value, "name")) = Attr(objSelected.Value, "value")
        Next
        For Each objArea As Match In Regex.Matches(StrForm, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            If IsDisabled(objArea.Groups(1).Value, objDisabled) Then Continue For
            objFields(Attr(objArea.Groups(1).Value, "name")) = WebUtility.HtmlDecode(objArea.Groups(2).Value).TrimStart(ControlChars.Cr, ControlChars.Lf)
        Next
        For Each objChange In changes
            If objDisabled.Contains(objChange.Key) Then Throw New InvalidOperationException("The control " & objChange.Key & " is disabled: nothing can be typed into it")
            objFields(objChange.Key) = objChange.Value
        Next
        Dim StrAction As String = WebUtility.HtmlDecode(Attr(objForm.Value.Substring(0, objForm.Value.IndexOf(">"c) + 1), "action"))
        If Attach IsNot Nothing Then Return Send(New Uri(New Uri(Url), StrAction), FnMultipart(objFields), "multipart/form-data; boundary=" & StrBoundary)
        Dim StrBody As String = String.Join("&", objFields.Select(Function(f) Uri.EscapeDataString(f.Key) & "=" & Uri.EscapeDataString(If(f.Value, ""))))
        Return Send(New Uri(New Uri(Url), StrAction), Encoding.UTF8.GetBytes(StrBody))
    End Function

    ''' <summary>A toolbar button: the letter in ToolTxt, the page's hidden button posts, with the fields typed (name, value, ...).</summary>
    Public Sub Toolbar(letter As String, button As String, ParamArray fields() As String)
        Dim objChanges As New Dictionary(Of String, String) From {{"ToolTxt", letter}, {"__EVENTTARGET", button}, {"__EVENTARGUMENT", ""}}
        For IntI As Integer = 0 To fields.Length - 1 Step 2
            objChanges(fields(IntI)) = fields(IntI + 1)
        Next
        PostBack(objChanges)
    End Sub

    ''' <summary>
    ''' The file every post carries in a file input (input name, file name, content), as a browser sends the
    ''' file chosen on a form; the form then goes as multipart/form-data. Nothing: no file.
    ''' </summary>
    Public Property Attach As Tuple(Of String, String, Byte())

    Private Const StrBoundary As String = "----WelnonoTestBoundary"

    Private Function FnMultipart(objFields As Dictionary(Of String, String)) As Byte()
        Using objBody As New MemoryStream
            Dim FnWrite As Action(Of String) = Sub(StrText) objBody.Write(Encoding.UTF8.GetBytes(StrText), 0, Encoding.UTF8.GetByteCount(StrText))
            For Each objField In objFields
                FnWrite("--" & StrBoundary & vbCrLf & "Content-Disposition: form-data; name=""" & objField.Key & """" & vbCrLf & vbCrLf & objField.Value & vbCrLf)
            Next
            FnWrite("--" & StrBoundary & vbCrLf & "Content-Disposition: form-data; name=""" & Attach.Item1 & """; filename=""" & Attach.Item2 & """" & vbCrLf &
                    "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
            objBody.Write(Attach.Item3, 0, Attach.Item3.Length)
            FnWrite(vbCrLf & "--" & StrBoundary & "--" & vbCrLf)
            Return objBody.ToArray()
        End Using
    End Function

    Private Function Send(objUri As Uri, BytBody() As Byte, Optional StrContentType As String = "application/x-www-form-urlencoded") As String
        Dim objRequest As HttpWebRequest = CType(WebRequest.Create(objUri), HttpWebRequest)
        objRequest.CookieContainer = objCookies
        If BytBody IsNot Nothing Then
            objRequest.Method = "POST"
            objRequest.ContentType = StrContentType
            Using objStream As Stream = objRequest.GetRequestStream()
                objStream.Write(BytBody, 0, BytBody.Length)
            End Using
        End If
        Dim objResponse As HttpWebResponse
        Try
            objResponse = CType(objRequest.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            objResponse = CType(ex.Response, HttpWebResponse)
        End Try
        Using objResponse
            Using objReader As New StreamReader(objResponse.GetResponseStream())
                _Html = objReader.ReadToEnd()
            End Using
            _Url = objResponse.ResponseUri.ToString()
        End Using
        Return Html
    End Function

    ''' <summary>Whether the tag has the disabled attribute; notes a disabled control's name.</summary>
    Private Shared Function IsDisabled(StrTag As String, objDisabled As HashSet(Of String)) As Boolean
        If Not Regex.IsMatch(Regex.Replace(StrTag, "=\s*(""[^""]*""|'[^']*')", ""), "\sdisabled\b", RegexOptions.IgnoreCase) Then Return False
        objDisabled.Add(Attr(StrTag, "name"))
        Return True
    End Function

    Private Shared Function Attr(StrTag As String, StrName As String) As String
        Dim objMatch As Match = Regex.Match(StrTag, "\b" & StrName & "\s*=\s*(""([^""]*)""|'([^']*)')", RegexOptions.IgnoreCase)
        Return WebUtility.HtmlDecode(objMatch.Groups(2).Value & objMatch.Groups(3).Value)
    End Function

End Class
