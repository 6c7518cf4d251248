<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test a folder of its own as the working directory, holding setting.ini and
''' help.txt, and starts the main window as the program does.
''' </summary>
Friend Module TestSupport
    Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "eSmartCarTest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        AppIniFile = Path.Combine(folder, "setting.ini")
        AppHelpFile = Path.Combine(folder, "help.txt")
        Return folder
    End Function

    ' Waits up to 8 s for the condition, handling the window's events meanwhile.
    Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(8)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condition())
    End Sub

    Function StartMain() As Main
        NewFolder()
        Dim form As New Main()
        form.Show()
        Return form
    End Function

    ' The main window on 4 x 2 frames, threshold 45, with COM1 in the working directory as a plain
    ' file: bytes appended to it are what the car sends.
    Function StartSmallFrames() As Main
        NewFolder()
        File.WriteAllText(AppIniFile, "[VIDEO]" & vbLf & "WIDTH=4" & vbLf & "HEIGHT=2" & vbLf & "MIDDLE=45" & vbLf)
        File.WriteAllBytes("COM1", {})
        Dim main As New Main()
        main.Show()
        Return main
    End Function
End Module

''' <summary>
''' Answers the program's message boxes while it lives: a WinForms timer on the test's thread
''' finds each open message box, notes its text and closes it with the next answer (OK when
''' none is left).
''' </summary>
Friend Class MessageBoxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of DialogResult)
    Private WithEvents Poll As New Timer With {.Interval = 50, .Enabled = True}

    Sub New(ParamArray answers() As DialogResult)
        Me.answers = New Queue(Of DialogResult)(answers)
    End Sub

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles Poll.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible AndAlso box.DialogResult = DialogResult.None Then
                Texts.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                box.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
    End Sub
End Class
