''' <summary>
''' Records exceptions in the application log file and lets the user send that file to a server.
''' WriteErrorLog appends an entry, shows the notice and, if the user answers yes, calls
''' UploadErrorLog. UploadErrorLog posts the whole file and empties it only when the server replies
''' with exactly "ok".
''' </summary>
Module ModuleLog

    Sub WriteErrorLog(ByVal noticeMsg As String, ByVal exc As Exception)

        ' The True argument opens the file in append mode, so each call adds one timestamped entry
        ' that ends with a blank line.
        Dim strw As New IO.StreamWriter(AppLogFile, True)
        strw.WriteLine(Now & " " & noticeMsg & " " & exc.Message & vbNewLine & exc.StackTrace & vbNewLine)
        strw.Flush()
        strw.Close()

        MsgBox(noticeMsg)

        Dim result As MsgBoxResult = MsgBox("是否现在上传该错误日志文件到开发中心？", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            UploadErrorLog()
        End If


    End Sub

    Sub UploadErrorLog()

        If (IO.File.Exists(AppLogFile)) Then

            Try

                Dim obj As New ClassHttpPost(AppLogUploadURL)
                obj.AddFile(AppLogUploadFieldName, AppLogFile, "")
                Dim result As String = obj.Post()
                If result = "ok" Then
                    MsgBox("日志上传成功")

                    '清空日志
                    Dim strw As New IO.StreamWriter(AppLogFile)
                    strw.Write("")
                    strw.Flush()
                    strw.Close()

                Else
                    MsgBox(result)
                    MsgBox("日志上传失败 Error:1")
                End If

            Catch ex As Exception
                MsgBox("日志上传失败 Error:2")
            End Try

        Else
            MsgBox("不存在日志文件")
        End If

    End Sub
End Module
