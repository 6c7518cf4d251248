''' <summary>
''' Lets the user pick and open a serial port, then shows data from it in picture boxes. While the
''' port is open, DataReceived copies each batch of incoming bytes into the shared PortDataLooper.
''' The system button starts and stops the data-processing thread and the picture refresh timer.
''' That timer paints whichever of VideoDataBuffer0 or VideoDataBuffer1 is flagged complete. The
''' port is closed in step with DataReceived through SerialPortIsReciving and SerialPortWillClose,
''' both read and written under a lock on SerialPort.
''' </summary>
Public Class Main
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The button's own caption is the start/stop state. While running, the port button is disabled
    ''' so the port cannot be closed under the processing thread; stopping re-enables it.
    ''' </summary>
    Private Sub ButtonTriggerSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTriggerSystem.Click
        If ButtonTriggerSystem.Text = "开始" Then

            TimerPicRefresh.Enabled = True
            ButtonTriggerSerialPort.Enabled = False

            DataProcessThreadStart()

            ButtonTriggerSystem.Text = "停止"
        Else
            TimerPicRefresh.Enabled = False
            ButtonTriggerSerialPort.Enabled = True

            DataProcessThreadStop()

            ButtonTriggerSystem.Text = "开始"
        End If
    End Sub


    Private Sub Main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        TableLayoutPanelMain.Location = New Point(5, 40)
        ' Fixed margins keep the panel below the top 40 pixels. For example, a 1000x700 form gives
        ' a 975x610 panel.
        TableLayoutPanelMain.Size = New Size(Me.Width - 25, Me.Height - 90)
    End Sub

    Private Sub Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only the shared thread flag is lowered here; DataProcessThreadStop is not called on
        ' close.
        DataProcessThreadFlag = False
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title comes from AppName and AppVersion, and the form fills the primary screen's
        ' working area.
        Me.Text = AppName & " V" & AppVersion
        Me.Left = 0
        Me.Top = 0
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height

        ' The looper must exist before the port can be opened, because DataReceived writes into it
        ' and TimerStatus reads its Length.
        ' InitSerialPort opens each port to probe it, so it comes after.
        PortDataLooper = New ClassByteLooper(PortDataLooperBuffer)

        InitSerialPort()

        PicObj1 = New ClassPictureBoxMatrix(PictureBox1)
        PicObj2 = New ClassPictureBoxMatrix(PictureBox2)
        PicObj3 = New ClassPictureBoxMatrix(PictureBox3)

        AppInit()
        ' Assigning Text raises TextChanged when the value differs, so the threshold is also
        ' passed to SettingBox.SetColorMiddle.
        TextBoxColorMiddle.Text = Trim(VideoColorMiddle.ToString)

    End Sub

    Private Sub ButtonTriggerSerialPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTriggerSerialPort.Click
        ' Because errors are resumed and Err is cleared just before configuring, the Err.Number
        ' check after Open catches a failure in any of the property sets as well as in Open
        ' itself.
        On Error Resume Next

        With SerialPort

            If ButtonTriggerSerialPort.Text = "打开" Then

                Err.Clear()

                ' The number is taken from the fourth character on, so a probed entry such as
                ' "COM3 Used" still maps to COM3: Mid gives "3 Used", Val gives 3, and Str/Trim
                ' give "3".
                .PortName = "COM" & Trim(Str(Val(Mid(ComboBoxSerialPort.Text, 4))))
                .BaudRate = Val(ComboBoxSerialRate.Text)
                .DataBits = Val(ComboBoxSerialBits.Text)


                ' The list offers only One, Two and OnePointFive, so the None branch is reached
                ' only if the text is typed in.
                Select Case ComboBoxSerialStopBit.Text
                    Case "None"
                        .StopBits = IO.Ports.StopBits.None
                    Case "One"
                        .StopBits = IO.Ports.StopBits.One
                    Case "OnePointFive"
                        .StopBits = IO.Ports.StopBits.OnePointFive
                    Case "Two"
                        .StopBits = IO.Ports.StopBits.Two
                    Case Else
                        MsgBox("无效停止位")
                        Exit Sub
                End Select

                Select Case ComboBoxSerialCheckBit.Text
                    Case "None"
                        .Parity = IO.Ports.Parity.None
                    Case "Odd"
                        .Parity = IO.Ports.Parity.Odd
                    Case "Even"
                        .Parity = IO.Ports.Parity.Even
                    Case "Mark"
                        .Parity = IO.Ports.Parity.Mark
                    Case "Space"
                        .Parity = IO.Ports.Parity.Space
                    Case Else
                        MsgBox("无效校验位")
                        Exit Sub
                End Select

                ' TimerStatus uses ReadBufferSize as its denominator. ReceivedBytesThreshold makes
                ' DataReceived fire once at least 100 bytes are waiting.
                .ReadBufferSize = 50000
                .WriteBufferSize = 10
                .ReceivedBytesThreshold = 100

                .Open()

                If Err.Number = 0 Then
                    ' The bar is locked, and the status timer and system button enabled, only when
                    ' the port opened without error.
                    LockSerialPortBar()
                Else
                    MsgBox(Err.Description)
                    Exit Sub
                End If


            Else
                UnLockSerialPortBar()
                ' A DataReceived handler may still be reading, so closing is deferred: the flag
                ' makes that handler close the port after it has buffered its data. The lock keeps
                ' the handler from clearing its flag between this test and the request.
                SyncLock SerialPort
                    If SerialPortIsReciving Then
                        SerialPortWillClose = True
                    Else
                        Err.Clear()
                        .Dispose()
                        .Close()
                    End If
                End SyncLock
            End If

        End With

    End Sub
    ''' <summary>
    ''' This runs on a worker thread, not the UI thread. It drains the bytes available at entry into
    ''' PortDataLooper, then performs any close that the port button deferred.
    ''' </summary>
    Private Sub SerialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort.DataReceived
        SerialPortIsReciving = True

        Dim ReciveLength As Long = SerialPort.BytesToRead

        Dim ReciveData(0 To ReciveLength - 1) As Byte

        ReciveLength = SerialPort.Read(ReciveData, 0, ReciveLength)
        ' Read can return fewer bytes than requested. For example, if 120 were reported but 100
        ' were read, the array is cut to 100 so no zero padding reaches the looper.
        ReDim Preserve ReciveData(0 To ReciveLength - 1)


        PortDataLooper.WriteBlock(ReciveData)


        ' The deferred close and the clearing of SerialPortIsReciving share one lock with the port
        ' button, so that button never sees the flag cleared while the close request is still
        ' pending.
        SyncLock SerialPort
            If SerialPortWillClose Then
                Err.Clear()
                SerialPort.Dispose()
                SerialPort.Close()
                SerialPortWillClose = False
            End If


            SerialPortIsReciving = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' This sets the UI for an open port. Port settings, refresh, settings and help are disabled,
    ''' status polling starts, the system button becomes usable and the light turns green.
    ''' </summary>
    Public Sub LockSerialPortBar()
        ComboBoxSerialPort.Enabled = False
        ButtonSerialPortRefresh.Enabled = False
        ComboBoxSerialRate.Enabled = False
        ComboBoxSerialBits.Enabled = False
        ComboBoxSerialStopBit.Enabled = False
        ComboBoxSerialCheckBit.Enabled = False
        ButtonSetting.Enabled = False
        ButtonHelp.Enabled = False

        TimerStatus.Enabled = True

        ButtonTriggerSystem.Enabled = True

        LabelSerialPortLight.BackColor = Color.Lime
        ButtonTriggerSerialPort.Text = "关闭"
    End Sub
    ''' <summary>
    ''' This mirrors LockSerialPortBar for a closed port and stops status polling.
    ''' </summary>
    Public Sub UnLockSerialPortBar()
        ComboBoxSerialPort.Enabled = True
        ButtonSerialPortRefresh.Enabled = True
        ComboBoxSerialRate.Enabled = True
        ComboBoxSerialBits.Enabled = True
        ComboBoxSerialStopBit.Enabled = True
        ComboBoxSerialCheckBit.Enabled = True
        ButtonSetting.Enabled = True
        ButtonHelp.Enabled = True

        TimerStatus.Enabled = False
        ButtonTriggerSystem.Enabled = False
        LabelSerialPortLight.BackColor = Color.Gray
        ButtonTriggerSerialPort.Text = "打开"
    End Sub
    Private Sub ButtonSerialPortRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSerialPortRefresh.Click
        RefreshSerialPortList()
    End Sub

    ''' <summary>
    ''' COM1 through COM20 are probed by opening each one on the shared SerialPort. A port that
    ''' opens is listed, error 5 is listed with a " Used" suffix, and any other error leaves the
    ''' port out. Because the form's own port is reused, this must not run while that port is open,
    ''' which is why LockSerialPortBar disables the refresh button.
    ''' </summary>
    Public Sub RefreshSerialPortList()
        With ComboBoxSerialPort.Items
            .Clear()

            On Error Resume Next
            Dim iter As Integer

            For iter = 1 To 20
                Err.Clear()
                SerialPort.PortName = "COM" & Trim(Str(iter))
                SerialPort.Open()
                If Err.Number = 0 Then
                    .Add("COM" & Trim(Str(iter)))
                Else
                    If Err.Number = 5 Then
                        .Add("COM" & Trim(Str(iter)) & " Used")
                    End If
                End If
                SerialPort.Close()

            Next iter

            ' The first found port is preselected only when at least one was found, so an empty
            ' list is left without a selection.
            If .Count > 0 Then
                ComboBoxSerialPort.SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each list is refilled and its first item chosen, so the defaults are 2400 baud, 8 data bits,
    ''' one stop bit and no parity.
    ''' </summary>
    Public Sub InitSerialPort()
        RefreshSerialPortList()

        With ComboBoxSerialRate.Items
            .Clear()
            .Add("2400")
            .Add("4800")
            .Add("9600")
            .Add("14400")
            .Add("19200")
            .Add("38400")
            .Add("56000")
            .Add("57600")
            .Add("115200")
            .Add("128000")
            .Add("256000")
        End With
        ComboBoxSerialRate.SelectedIndex = 0

        With ComboBoxSerialBits.Items
            .Clear()
            .Add("8")
            .Add("7")
            .Add("6")
            .Add("5")
        End With
        ComboBoxSerialBits.SelectedIndex = 0

        With ComboBoxSerialStopBit.Items
            .Clear()
            .Add("One")
            .Add("Two")
            .Add("OnePointFive")
        End With
        ComboBoxSerialStopBit.SelectedIndex = 0

        With ComboBoxSerialCheckBit.Items
            .Clear()
            .Add("None")
            .Add("Odd")
            .Add("Even")
            .Add("Mark")
            .Add("Space")
        End With
        ComboBoxSerialCheckBit.SelectedIndex = 0

    End Sub

    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        Dim ProgressData As Integer
        Dim ProgressBuffer As Integer

        ' "/" divides in floating point and the result is rounded into the Integer. For example,
        ' 40000 of 50000 bytes gives 80, which stays green because red needs more than 80.
        ProgressData = SerialPort.BytesToRead / SerialPort.ReadBufferSize * 100
        LabelSerialPortData.Text = ProgressData.ToString + "%"

        If ProgressData > 80 Then
            LabelSerialPortData.BackColor = Color.Red
        Else
            LabelSerialPortData.BackColor = Color.Lime
        End If


        ' This applies the same percentage and 80 threshold to how full the looper is.
        ProgressBuffer = PortDataLooper.Length / PortDataLooper.BufferSize * 100
        LabelSerialPortBuffer.Text = ProgressBuffer.ToString + "%"


        If ProgressBuffer > 80 Then
            LabelSerialPortBuffer.BackColor = Color.Red
        Else
            LabelSerialPortBuffer.BackColor = Color.Lime
        End If
    End Sub

    Private Sub TimerCheckUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCheckUpdate.Tick
        ' The timer disables itself first, so CheckVersion runs only once per enable.
        TimerCheckUpdate.Enabled = False

        CheckVersion(False)


    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        HelpBox.ShowDialog()
    End Sub

    Private Sub ButtonSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetting.Click
        SettingBox.ShowDialog()
    End Sub

    Private Sub TimerPicRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPicRefresh.Tick
        UpdatePictureBox()
    End Sub
    ''' <summary>
    ''' VideoDataBuffer0 wins when both are complete. PicObj1 gets every cell, while PicObj2 is
    ''' cleared and gridded, then only cells at or below VideoColorMiddle are set to 0. Buffers are
    ''' indexed (row, column) but drawn as (x = column, y = row). Both flags are cleared after
    ''' either is painted.
    ''' </summary>
    Public Sub UpdatePictureBox()
        If VideoDataBuffer0Complete Then
            PicObj2.ClearDrawRect()
            PicObj2.DrawGrid()

            For i As Integer = 0 To VideoHeight - 1
                For j As Integer = 0 To VideoWidth - 1
                    PicObj1.SetMatrixBlock(j, i, VideoDataBuffer0(i, j))
                    If VideoDataBuffer0(i, j) <= VideoColorMiddle Then
                        PicObj2.SetMatrixBlock(j, i, 0)
                    End If
                Next j
            Next i

            PicObj1.Refresh()
            PicObj2.Refresh()

            VideoDataBuffer0Complete = False
            VideoDataBuffer1Complete = False
        ElseIf VideoDataBuffer1Complete Then
            PicObj2.ClearDrawRect()
            PicObj2.DrawGrid()

            For i As Integer = 0 To VideoHeight - 1
                For j As Integer = 0 To VideoWidth - 1
                    PicObj1.SetMatrixBlock(j, i, VideoDataBuffer1(i, j))
                    If VideoDataBuffer1(i, j) <= VideoColorMiddle Then
                        PicObj2.SetMatrixBlock(j, i, 0)
                    End If
                Next j
            Next i

            PicObj1.Refresh()
            PicObj2.Refresh()

            VideoDataBuffer0Complete = False
            VideoDataBuffer1Complete = False
        End If

    End Sub
    ''' <summary>
    ''' Both buffers are zeroed and flagged complete so UpdatePictureBox redraws immediately from
    ''' the zeroed VideoDataBuffer0.
    ''' </summary>
    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        For i As Integer = 0 To VideoHeight - 1
            For j As Integer = 0 To VideoWidth - 1
                VideoDataBuffer0(i, j) = 0
                VideoDataBuffer1(i, j) = 0
                VideoDataBuffer0Complete = True
                VideoDataBuffer1Complete = True
            Next j
        Next i

        UpdatePictureBox()
    End Sub

    ''' <summary>
    ''' Every edit, including the assignment in Main_Load, forwards the raw text to SettingBox.
    ''' </summary>
    Private Sub TextBoxColorMiddle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxColorMiddle.TextChanged
        SettingBox.SetColorMiddle(TextBoxColorMiddle.Text)
    End Sub
End Class
