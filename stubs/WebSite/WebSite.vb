' Stand-in for the maker's website: the version, suggestion and log-upload API that the program
' reaches through the http_proxy setting. A listener on http://*:PORT/ receives the proxied
' absolute URLs. Start: WebSite.exe PORT VERSION FOLDER
'   GET  api.php?lo=app_eSmartCameraCar_version            answers VERSION
'   POST api.php?lo=app_eSmartCameraCar_suggestion_submit  stores title and content in FOLDER, answers ok
'   POST api.php?lo=app_eSmartCameraCar_upload_log         stores the file of field ErorLogFile in FOLDER, answers ok
'   anything else: 404
Public Module Program
    ' One char a byte, so that a body's bytes come back intact.
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("iso-8859-1")

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As HttpListenerRequest = context.Request
            Dim stored As String = Path.Combine(args(2), Now.ToString("yyyyMMdd-HHmmss-fff-"))
            Dim answer As String = Nothing
            Select Case request.HttpMethod & " " & request.Url.AbsolutePath & "?lo=" & request.QueryString("lo")
                Case "GET /api.php?lo=app_eSmartCameraCar_version"
                    answer = args(1)
                Case "POST /api.php?lo=app_eSmartCameraCar_suggestion_submit"
                    Dim form As Dictionary(Of String, String()) = ReadForm(request)
                    answer = "缺少标题或内容"
                    If form.ContainsKey("title") AndAlso form.ContainsKey("content") Then
                        File.WriteAllBytes(stored & "suggestion.txt", Latin1.GetBytes(form("title")(1) & vbLf & form("content")(1)))
                        answer = "ok"
                    End If
                Case "POST /api.php?lo=app_eSmartCameraCar_upload_log"
                    Dim form As Dictionary(Of String, String()) = ReadForm(request)
                    answer = "缺少日志文件"
                    If form.ContainsKey("ErorLogFile") AndAlso form("ErorLogFile")(0) <> "" Then
                        File.WriteAllBytes(stored & Path.GetFileName(form("ErorLogFile")(0)), Latin1.GetBytes(form("ErorLogFile")(1)))
                        answer = "ok"
                    End If
            End Select
            If answer Is Nothing Then
                context.Response.StatusCode = 404
            Else
                Dim bytes() As Byte = Encoding.UTF8.GetBytes(answer)
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            End If
            context.Response.Close()
        Loop
    End Sub

    ' The fields of a multipart/form-data body by name: the file name ("" for a plain field) and
    ' the content, one char a byte.
    Function ReadForm(ByVal request As HttpListenerRequest) As Dictionary(Of String, String())
        Dim form As New Dictionary(Of String, String())
        Dim boundary As Match = Regex.Match(request.ContentType, "boundary=(.+)")
        If Not boundary.Success Then Return form
        Dim body As String
        Using reader As New StreamReader(request.InputStream, Latin1)
            body = vbCrLf & reader.ReadToEnd()
        End Using
        ' As a strict server does, a body without the closing delimiter gives no fields; what
        ' follows that delimiter is ignored.
        Dim delimiter As String = vbCrLf & "--" & boundary.Groups(1).Value
        Dim closing As Integer = body.IndexOf(delimiter & "--")
        If closing < 0 Then Return form
        For Each part As String In body.Substring(0, closing).Split({delimiter}, StringSplitOptions.None)
            Dim headEnd As Integer = part.IndexOf(vbCrLf & vbCrLf)
            If headEnd < 0 Then Continue For
            Dim head As String = part.Substring(0, headEnd)
            Dim name As Match = Regex.Match(head, "; name=""([^""]*)""")
            If name.Success Then form(name.Groups(1).Value) = {Regex.Match(head, "; filename=""([^""]*)""").Groups(1).Value, part.Substring(headEnd + 4)}
        Next
        Return form
    End Function
End Module
