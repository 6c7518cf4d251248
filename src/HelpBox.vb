Imports System.IO

Public NotInheritable Class HelpBox


    Private Sub HelpBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 窗口标题
        Me.Text = "帮助"
        ' 读取帮助文件
        Try
            ' Checks existence first so that a missing file shows a readable message in the text
            ' box instead of raising an exception.
            If (File.Exists(AppHelpFile)) Then
                Dim hFile As StreamReader = New StreamReader(AppHelpFile)
                TextBoxContent.Text = hFile.ReadToEnd()
                hFile.Close()
            Else
                TextBoxContent.Text = "读取帮助文件出错"
            End If
        Catch ex As Exception
            ' Any failure while reading leaves the text box unchanged and is only written to the
            ' error log, so the form still opens.
            WriteErrorLog("读取帮助文件错误", ex)
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 关闭窗口
        Me.Close()
    End Sub

    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        ' 检测更新
        CheckVersion(True)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' ButtonClose and OKButton_Click both close the dialog, but only ButtonClose is bound by a
        ' Handles clause.
        Me.Close()
    End Sub

    Private Sub ButtonSuggestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSuggestion.Click
        ' 意见反馈
        SuggestionBoxShow()
    End Sub
End Class
