''' <summary>
''' Settings dialog and helpers for the VIDEO section of the ini file: width, height and a middle
''' color value. CreateSetting writes default values, and InitSetting loads them into the shared
''' Video variables. SetColorMiddle updates the middle value both in memory and in the file, and the
''' dialog edits width and height.
''' </summary>
Public NotInheritable Class SettingBox

    Private Sub SettingBox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "设置"
        ' Read when shown, not when the default instance is made: AppInit makes it before it
        ' creates setting.ini.
        Me.TextBoxVideoWidth.Text = GetIni("VIDEO", "WIDTH", "", "")
        Me.TextBoxVideoHeight.Text = GetIni("VIDEO", "HEIGHT", "", "")
    End Sub


    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    '初始化设置
    Sub InitSetting()
        Dim iniString As String

        iniString = GetIni("VIDEO", "WIDTH", "", "")
        ' Integer.Parse and Byte.Parse throw when a stored value is not a number, and Byte.Parse
        ' also throws when the value is outside 0 to 255.
        VideoWidth = Integer.Parse(iniString)

        iniString = GetIni("VIDEO", "HEIGHT", "", "")
        VideoHeight = Integer.Parse(iniString)

        iniString = GetIni("VIDEO", "MIDDLE", "", "")
        VideoColorMiddle = Byte.Parse(iniString)
    End Sub

    '创建设置
    Sub CreateSetting()
        WriteIni("VIDEO", "WIDTH", "200", "")
        WriteIni("VIDEO", "HEIGHT", "100", "")
        WriteIni("VIDEO", "MIDDLE", "100", "")
    End Sub

    '自定义设置命令
    Sub SetColorMiddle(s As String)
        s = Trim(s)

        Dim middleInt As Integer

        If s = "" Then
            Return
        End If

        ' Text that is not an integer leaves middleInt at 0. Numbers out of range are clamped, so
        ' 300 becomes 255 and -5 becomes 0, which keeps the stored value readable by Byte.Parse in
        ' InitSetting.
        Integer.TryParse(s, middleInt)

        If middleInt > 255 Then
            middleInt = 255
        End If

        If middleInt < 0 Then
            middleInt = 0
        End If

        VideoColorMiddle = middleInt
        WriteIni("VIDEO", "MIDDLE", Trim(middleInt.ToString()), "")

    End Sub

    Private Sub ButtonClose_Click(sender As System.Object, e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonSave_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSave.Click

        WriteIni("VIDEO", "WIDTH", Me.TextBoxVideoWidth.Text, "")
        WriteIni("VIDEO", "HEIGHT", Me.TextBoxVideoHeight.Text, "")
        AppInit()

        Me.Close()
    End Sub
End Class
