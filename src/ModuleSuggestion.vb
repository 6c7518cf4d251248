''' <summary>
''' Sends the title and content typed into the suggestion dialog to a server as form fields.
''' SuggestionSubmit returns True only when the reply text is exactly "ok", and False on any other
''' reply or any thrown exception.
''' </summary>
Module ModuleSuggestion

    Sub SuggestionBoxShow()
        SuggestionBox.ShowDialog()
    End Sub

    Function SuggestionSubmit() As Boolean
        Try

            Dim obj As New ClassHttpPost(AppSuggestionSubmitURL)
            obj.AddKeyValue("title", SuggestionBox.TextBoxTitle.Text)
            obj.AddKeyValue("content", SuggestionBox.TextBoxContent.Text)
            Dim result As String = obj.Post()

            If result = "ok" Then
                MsgBox("提交成功")
                Return True
            Else
                MsgBox(result)
                MsgBox("意见反馈提交失败 Error:1")
            End If

        Catch ex As Exception
            MsgBox("意见反馈提交失败 Error:2")
        End Try

        Return False

    End Function

End Module
