''' <summary>
''' Tests the main window's start-up and its settings: with no setting.ini, start-up writes defaults
''' of 200 x 100 with threshold 100, and an existing file is read instead; saving sizes in the
''' settings dialog rewrites the file and resizes buffers and panel. Also covers the threshold box,
''' the help dialog and closing, each test starting in a fresh folder.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartCreatesSettingsAndShowsThreshold()
        Using main As Main = StartMain()
            Assert.Equal("eSmartCameraCar V1.0", main.Text)
            ' Trim drops the trailing line break; the keys are expected on LF-separated lines
            ' under the VIDEO section.
            Assert.Equal("[VIDEO]" & vbLf & "WIDTH=200" & vbLf & "HEIGHT=100" & vbLf & "MIDDLE=100", File.ReadAllText(AppIniFile).Trim())
            Assert.Equal({200, 100, 100}, {VideoWidth, VideoHeight, CInt(VideoColorMiddle)})
            Assert.Equal("100", main.TextBoxColorMiddle.Text)
        End Using
    End Sub

    <Fact>
    Sub StartReadsExistingSettings()
        Using main As Main = StartSmallFrames()
            Assert.Equal({4, 2, 45}, {VideoWidth, VideoHeight, CInt(VideoColorMiddle)})
            Assert.Equal("45", main.TextBoxColorMiddle.Text)
        End Using
    End Sub

    <Fact>
    Sub SettingsShowAndSaveSizeThenRerunAppInit()
        ' The default instance, as 设置 shows it: AppInit made it before setting.ini existed.
        Using main As Main = StartMain(), box As SettingBox = eSmartCar.My.Forms.SettingBox
            box.Show()
            Assert.Equal({"200", "100"}, {box.TextBoxVideoWidth.Text, box.TextBoxVideoHeight.Text})
            box.TextBoxVideoWidth.Text = "80"
            box.TextBoxVideoHeight.Text = "60"
            box.ButtonSave.PerformClick()
            Assert.Contains("WIDTH=80" & vbLf & "HEIGHT=60", File.ReadAllText(AppIniFile))
            Assert.Equal({80, 60}, {VideoWidth, VideoHeight})
            ' The buffers are sized height by width, 60 x 80, the reverse of the panel's
            ' width-then-height order.
            Assert.Equal({60, 80}, {VideoDataBuffer0.GetLength(0), VideoDataBuffer0.GetLength(1)})
            Assert.Equal({60, 80}, {VideoDataBuffer1.GetLength(0), VideoDataBuffer1.GetLength(1)})
            Assert.Equal({80, 60}, {PicObj2.MatrixWidth, PicObj2.MatrixHeight})
            ' The dialog hides itself once the save is done.
            Assert.False(box.Visible)
        End Using
    End Sub

    <Fact>
    Sub ThresholdIsClampedStoredAndEmptyLeavesIt()
        Using main As Main = StartMain()
            ' A value over 255 is clamped to 255 and written to setting.ini at once.
            main.TextBoxColorMiddle.Text = "300"
            Assert.Equal(255, VideoColorMiddle)
            Assert.Contains("MIDDLE=255", File.ReadAllText(AppIniFile))
            main.TextBoxColorMiddle.Text = "42"
            Assert.Equal(42, VideoColorMiddle)
            ' An empty box leaves the last value, 42, in place and in the file.
            main.TextBoxColorMiddle.Text = ""
            Assert.Equal(42, VideoColorMiddle)
            Assert.Contains("MIDDLE=42", File.ReadAllText(AppIniFile))
            ' Text that is not a number gives 0, and so does a negative value, which is saved as
            ' MIDDLE=0.
            main.TextBoxColorMiddle.Text = "abc"
            Assert.Equal(0, VideoColorMiddle)
            main.TextBoxColorMiddle.Text = "-5"
            Assert.Equal(0, VideoColorMiddle)
            Assert.Contains("MIDDLE=0", File.ReadAllText(AppIniFile))
        End Using
    End Sub

    <Fact>
    Sub HelpShowsHelpFileOrTheError()
        NewFolder()
        File.WriteAllText(AppHelpFile, "帮助内容")
        Using box As New HelpBox()
            box.Show()
            Assert.Equal("帮助内容", box.TextBoxContent.Text)
        End Using
        ' With help.txt gone, the dialog shows an error text in place of the content.
        File.Delete(AppHelpFile)
        Using box As New HelpBox()
            box.Show()
            Assert.Equal("读取帮助文件出错", box.TextBoxContent.Text)
        End Using
    End Sub

    <Fact>
    Sub ClosingStopsTheProcessingThread()
        Dim main As Main = StartMain()
        ' The processing thread is started without a port; closing the window alone must end it
        ' within 2 s.
        DataProcessThreadStart()
        main.Close()
        Assert.True(DataProcessThread.Join(2000))
    End Sub
End Class
