''' <summary>
''' The program reaches the website stand-in through its proxy setting; each test starts a stand-in
''' of its own. The browser is a script that notes the URL it was given.
''' </summary>
Public Class WebSiteTests
    ' Returns the folder that the stand-in stores into.
    Private Shared Function StartWebSite(version As String) As String
        ' Each version gets its own folder, so a test that starts two servers can tell their
        ' stored files apart.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Environment.CurrentDirectory, "site" & version)).FullName
        ' Binding port 0 lets the system choose a free port, which is read back from the endpoint
        ' and released for the server to use.
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        ' Main loops forever, so it runs on a background thread that does not keep the test
        ' process alive.
        Dim server As New Threading.Thread(Sub() WebSite.Program.Main({port.ToString(), version, folder})) With {.IsBackground = True}
        server.Start()
        ' The program's requests go through this proxy, so the server receives them as absolute
        ' URLs.
        WebRequest.DefaultWebProxy = New WebProxy("http://localhost:" & port)
        ' A matching version answer shows this server is listening and that requests no longer
        ' reach an earlier one.
        WaitFor(Function() GetLatestVersion() = version)
        File.WriteAllText("browser.sh", "echo ""$1"" > " & Path.GetFullPath("opened.txt"))
        ' BROWSER is process-wide, so the script also serves later tests in the same run.
        Environment.SetEnvironmentVariable("BROWSER", "sh " & Path.GetFullPath("browser.sh"))
        Return folder
    End Function

    ' A proxy where no server listens.
    Private Shared Sub StopWebSite()
        WebRequest.DefaultWebProxy = New WebProxy("http://localhost:1")
    End Sub

    <Fact>
    Sub VersionsCompareAsNumbers()
        ' 1.10 and 2.0 give High while 1.0 and 0.9 give Low, so the second part of 1.10 is read as
        ' ten, not as one after a point.
        Assert.Equal("High High Low Low", String.Join(" ", {"1.10", "2.0", "1.0", "0.9"}.Select(Function(v) VersionCompare(v))))
    End Sub

    <Fact>
    Sub AutomaticCheckOffersANewerVersionAndOpensTheDownloadPage()
        ' Yes answers the offer of the newer version, which leads the program to open
        ' AppVersionUpdateURL through the BROWSER script.
        Using boxes As New MessageBoxes(DialogResult.Yes), main As Main = StartMain()
            StartWebSite("1.1")
            WaitFor(Function() File.Exists("opened.txt"))
            Assert.Equal({"发现最新版本 1.1，立即打开官网下载？"}, boxes.Texts)
            Assert.Equal(AppVersionUpdateURL, File.ReadAllText("opened.txt").Trim())
        End Using
    End Sub

    <Fact>
    Sub ManualCheckSaysLatestMalformedOrNoServerAndAutomaticStaysSilent()
        NewFolder()
        Using boxes As New MessageBoxes(), box As New HelpBox()
            box.Show()
            ' 1.0 is reported as the latest; the next server answers 1.1 beta, which cannot be
            ' read as a version.
            StartWebSite("1.0")
            box.ButtonUpdate.PerformClick()
            StartWebSite("1.1 beta")
            box.ButtonUpdate.PerformClick()
            StopWebSite()
            box.ButtonUpdate.PerformClick()
            ' The automatic check also fails to connect but shows nothing, so only the three
            ' manual checks add boxes.
            CheckVersion(False)
            Assert.Equal({"当前使用为最新版本", "获取最新版本号失败", "连接服务器失败"}, boxes.Texts)
        End Using
    End Sub

    <Fact>
    Sub SuggestionIsStoredByTheWebSiteAndTheDialogCloses()
        NewFolder()
        Dim folder As String = StartWebSite("1.0")
        Using boxes As New MessageBoxes(), box As SuggestionBox = eSmartCar.My.Forms.SuggestionBox
            box.Show()
            box.TextBoxTitle.Text = "标题"
            box.TextBoxContent.Text = "第一行" & vbCrLf & "第二行"
            ' Success shows 提交成功 and closes the dialog, which is why it is no longer visible.
            box.ButtonSubmit.PerformClick()
            Assert.Equal({"提交成功"}, boxes.Texts)
            Assert.False(box.Visible)
            ' ClassHttpPost ends its last field with a line break of its own.
            Assert.Equal("标题" & vbLf & "第一行" & vbCrLf & "第二行" & vbCrLf, File.ReadAllText(Directory.GetFiles(folder, "*suggestion.txt").Single()))
        End Using
    End Sub

    <Fact>
    Sub FailedPostIsLoggedAndTheLogUploadedLater()
        NewFolder()
        Dim folder As String = StartWebSite("1.0")
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.No), box As SuggestionBox = eSmartCar.My.Forms.SuggestionBox
            ' Uploading before anything has been logged reports that no log file exists.
            UploadErrorLog()
            StopWebSite()
            box.Show()
            ' With no server the POST fails: the failure is written to the log, an upload of that
            ' log is offered, and the dialog stays open with a submit error.
            box.ButtonSubmit.PerformClick()
            Assert.True(box.Visible)
            Assert.Equal({"不存在日志文件", "POST请求失败", "是否现在上传该错误日志文件到开发中心？", "", "意见反馈提交失败 Error:1"}, boxes.Texts)
            Dim log As String = File.ReadAllText(AppLogFile)
            Assert.Contains("POST请求失败", log)
            StartWebSite("1.0")
            ' With a server answering again, the log is stored as error.log, byte for byte, and
            ' the local log is emptied.
            UploadErrorLog()
            Assert.Equal("日志上传成功", boxes.Texts.Last())
            Assert.Equal(log, File.ReadAllText(Directory.GetFiles(folder, "*error.log").Single()))
            Assert.Equal("", File.ReadAllText(AppLogFile))
        End Using
    End Sub

    <Fact>
    Sub PostedFileArrivesIntact()
        NewFolder()
        Dim folder As String = StartWebSite("1.0")
        ' All 256 byte values, highest first, so any change made by text encoding on the way would
        ' show in the stored file.
        Dim bytes() As Byte = Enumerable.Range(0, 256).Select(Function(b) CByte(b)).Reverse().ToArray()
        File.WriteAllBytes("data.bin", bytes)
        Dim post As New ClassHttpPost(AppLogUploadURL)
        ' A plain field precedes the file, so the body carries two parts to split.
        post.AddKeyValue("note", "x")
        post.AddFile(AppLogUploadFieldName, "data.bin")
        ' The server answers ok only when the log field carries a non-empty file name.
        Assert.Equal("ok", post.Post())
        Assert.Equal(bytes, File.ReadAllBytes(Directory.GetFiles(folder, "*data.bin").Single()))
    End Sub
End Class
