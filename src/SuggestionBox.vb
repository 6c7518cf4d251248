''' <summary>
''' Feedback dialog: loading sets the window title, Submit closes the window only when
''' SuggestionSubmit returns True, and Close shuts it at once, so a failed submission leaves the
''' dialog open with what was typed.
''' </summary>
Public NotInheritable Class SuggestionBox

    Private Sub SuggestionBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 窗口标题
        Me.Text = "意见反馈"
    End Sub

    Private Sub ButtonSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSubmit.Click
        ' 提交成功后关闭窗口
        If SuggestionSubmit() Then
            Me.Close()
        End If
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
