''' <summary>
''' Tests the serial side of the main window against a plain file named COM1 in each test's working
''' directory: opening and closing the port with its settings, received bytes reaching the looper
''' and the status labels, frames split on the 0 255 1 0 header into the two video buffers, drawing
''' those buffers as grey and thresholded panels, and the looper's wrap-around on its own. Send
''' appends to COM1 and the port's reading thread picks the bytes up, so receiving tests poll with
''' WaitFor while the window's events are handled.
''' </summary>
Public Class SerialTests
    ' Frames of 4 x 2 pixels: the header, then 8 gray bytes row by row.
    Private Shared ReadOnly Header() As Byte = {0, 255, 1, 0}

    ''' <summary>
    ''' Each call opens COM1 in append mode, so the chunks go after anything written by earlier
    ''' calls and back to back with each other, letting a test build one stream from header and
    ''' frame arrays.
    ''' </summary>
    Private Shared Sub Send(ParamArray chunks()() As Byte)
        Using port As New FileStream("COM1", FileMode.Append)
            For Each chunk In chunks
                port.Write(chunk, 0, chunk.Length)
            Next
        End Using
    End Sub

    <Fact>
    Sub RefreshListsPortsThatOpenAndMarksTakenOnes()
        NewFolder()
        ' COM2 is an empty file and opens, so it is listed plain; this fresh folder has no COM1,
        ' so COM1 is not listed at all.
        File.WriteAllBytes("COM2", {})
        ' A folder cannot be opened as a port: access denied, error 5.
        Directory.CreateDirectory("COM7")
        Using main As New Main()
            main.Show()
            ' A port that fails with access denied stays in the list with the suffix Used, while
            ' one that opens is listed bare, and the first entry is selected.
            Assert.Equal({"COM2", "COM7 Used"}, main.ComboBoxSerialPort.Items.Cast(Of String))
            Assert.Equal(0, main.ComboBoxSerialPort.SelectedIndex)
            File.Delete("COM2")
            ' With COM2 deleted, the refresh rebuilds the list, so the missing port drops out
            ' instead of staying from the earlier scan.
            main.ButtonSerialPortRefresh.PerformClick()
            Assert.Equal({"COM7 Used"}, main.ComboBoxSerialPort.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Sub OpenAppliesSettingsAndLocksCloseUnlocks()
        Using main As Main = StartSmallFrames()
            main.ComboBoxSerialRate.SelectedItem = "115200"
            main.ComboBoxSerialBits.SelectedItem = "7"
            main.ComboBoxSerialStopBit.SelectedItem = "Two"
            main.ComboBoxSerialCheckBit.SelectedItem = "Even"
            ' The four picked values are copied onto SerialPort when it opens; the expected 50000,
            ' 10 and 100 are not set by the test, so they come from the window itself.
            main.ButtonTriggerSerialPort.PerformClick()
            With main.SerialPort
                Assert.Equal("COM1 115200 7 Two Even 50000 10 100", String.Join(" ", .PortName, .BaudRate, .DataBits, .StopBits, .Parity, .ReadBufferSize, .WriteBufferSize, .ReceivedBytesThreshold))
            End With
            Assert.Equal(Color.Lime, main.LabelSerialPortLight.BackColor)
            Assert.True(main.ButtonTriggerSystem.Enabled)
            Assert.False(main.ButtonSetting.Enabled)
            Assert.True(main.TimerStatus.Enabled)
            ' A second click closes the port and reverses the bar: grey light, button text 打开,
            ' settings usable and the system button locked again.
            main.ButtonTriggerSerialPort.PerformClick()
            Assert.Equal(Color.Gray, main.LabelSerialPortLight.BackColor)
            Assert.Equal("打开", main.ButtonTriggerSerialPort.Text)
            Assert.False(main.ButtonTriggerSystem.Enabled)
            Assert.True(main.ButtonSetting.Enabled)
        End Using
    End Sub

    <Fact>
    Sub OpenErrorIsShownAndLeavesTheBarUnlocked()
        Using main As Main = StartSmallFrames(), boxes As New MessageBoxes()
            ' With COM1 deleted the open fails; exactly one message box must name the port, and
            ' the bar must stay in its closed state.
            File.Delete("COM1")
            main.ButtonTriggerSerialPort.PerformClick()
            Assert.Contains("COM1", Assert.Single(boxes.Texts))
            Assert.Equal("打开", main.ButtonTriggerSerialPort.Text)
            Assert.True(main.ButtonSetting.Enabled)
        End Using
    End Sub

    <Fact>
    Sub ReceivedBytesReachTheLooperAndTheStatusShowsItsFill()
        ' A 200-byte looper makes the fill easy to read; Finally restores 500000 so that tests run
        ' after this one see the usual size even when an assertion fails.
        PortDataLooperBuffer = 200
        Try
            Using main As Main = StartSmallFrames()
                main.ButtonTriggerSerialPort.PerformClick()
                ' 180 bytes pass the port's threshold of 100, so DataReceived fires and all 180
                ' land in the looper.
                Send(New Byte(179) {})
                ' 180 of 200.
                WaitFor(Function() main.LabelSerialPortBuffer.Text = "90%")
                Assert.Equal(180UL, PortDataLooper.Length)
                ' At 90 percent the buffer label turns red; with the system never started here,
                ' the data label stays at 0%.
                Assert.Equal(Color.Red, main.LabelSerialPortBuffer.BackColor)
                Assert.Equal("0%", main.LabelSerialPortData.Text)
                ' Closing the port lets its reading thread stop after its next read rather than
                ' keep feeding a window that is being disposed.
                main.ButtonTriggerSerialPort.PerformClick()
            End Using
        Finally
            PortDataLooperBuffer = 500000
        End Try
    End Sub

    <Fact>
    Sub CloseWhileReceivingIsDoneByTheHandlerAndThePortOpensAgain()
        Using main As Main = StartSmallFrames(), boxes As New MessageBoxes()
            main.ButtonTriggerSerialPort.PerformClick()
            ' Simulates a close requested while a receive is in progress; the button must still
            ' read 打开 once the flag is cleared.
            SerialPortIsReciving = True
            main.ButtonTriggerSerialPort.PerformClick()
            SerialPortIsReciving = False
            Assert.Equal("打开", main.ButtonTriggerSerialPort.Text)
            ' These bytes still reach the looper after the close click, so the port was left open
            ' until a later DataReceived finished closing it.
            Send(New Byte(99) {})
            WaitFor(Function() PortDataLooper.Length = 100)
            ' COM1 is emptied so the reopened port does not read the first 100 bytes again; the
            ' reopen must raise no message box, showing the earlier close was completed.
            File.WriteAllBytes("COM1", {})
            main.ButtonTriggerSerialPort.PerformClick()
            Assert.Empty(boxes.Texts)
            ' Two more sends of 100 each must take the looper to 200 and then 300, showing the
            ' reopened port keeps receiving.
            Send(New Byte(99) {})
            WaitFor(Function() PortDataLooper.Length = 200)
            Send(New Byte(99) {})
            WaitFor(Function() PortDataLooper.Length = 300)
            main.ButtonTriggerSerialPort.PerformClick()
        End Using
    End Sub

    <Fact>
    Sub FramesFillBufferZeroThenOneAndStopEndsTheThread()
        Using main As Main = StartSmallFrames()
            main.ButtonTriggerSerialPort.PerformClick()
            ' The system button is only enabled while the port is open, hence the order of the two
            ' clicks.
            main.ButtonTriggerSystem.PerformClick()
            Assert.Equal("停止", main.ButtonTriggerSystem.Text)
            ' Stops the picture refresh timer for the rest of the test, so the complete flags stay
            ' as the processing thread left them while they are checked.
            main.TimerPicRefresh.Enabled = False
            ' A 0 255 pair not followed by 1 0 is picture data, not a header.
            Dim first() As Byte = {10, 0, 255, 40, 50, 60, 70, 80}
            Dim second() As Byte = {11, 21, 31, 41, 51, 61, 71, 81}
            ' The port raises DataReceived once 100 bytes wait, and the thread then works through
            ' all but the last 10 of them.
            Send(Header, first, Header, second, New Byte(99) {})
            ' The second frame goes to buffer 1 after the first went to buffer 0, so once buffer
            ' 1's flag is set buffer 0's must be set as well.
            WaitFor(Function() VideoDataBuffer1Complete)
            Assert.True(VideoDataBuffer0Complete)
            ' Cast walks the two-dimensional buffer row by row, so each frame must equal its eight
            ' bytes in the order they were sent.
            Assert.Equal(first, VideoDataBuffer0.Cast(Of Byte))
            Assert.Equal(second, VideoDataBuffer1.Cast(Of Byte))
            ' Stopping the system must end the processing thread within 2 s; the port is closed
            ' only after that.
            main.ButtonTriggerSystem.PerformClick()
            Assert.True(DataProcessThread.Join(2000))
            main.ButtonTriggerSerialPort.PerformClick()
        End Using
    End Sub

    ' The grey of the block at column x, row y of a panel.
    Private Shared Function Block(panel As ClassPictureBoxMatrix, x As Integer, y As Integer) As Integer
        ' Samples the centre of block (x, y): DrawRect's corner plus (x + 0.5) block widths and (y
        ' + 0.5) block heights; with DrawRect.X 5 and BlockWidth 10, x = 2 samples column 5 + 25 =
        ' 30. Only R is read, as the panels are grey.
        Return panel.bmp.GetPixel(CInt(panel.DrawRect.X + panel.BlockWidth * (x + 0.5)), CInt(panel.DrawRect.Y + panel.BlockHeight * (y + 0.5))).R
    End Function

    <Fact>
    Sub CompletedFrameIsDrawnGreyAndBlackAtOrBelowTheThreshold()
        Using main As Main = StartSmallFrames()
            ' The values straddle the threshold of 45 from setting.ini: 45 lies at it, 46 just
            ' above, 200 well above and 0 below.
            VideoDataBuffer0 = New Byte(,) {{200, 45, 46, 0}, {90, 90, 90, 90}}
            VideoDataBuffer1 = New Byte(,) {{1, 1, 1, 1}, {1, 1, 1, 1}}
            VideoDataBuffer0Complete = True
            VideoDataBuffer1Complete = True
            main.UpdatePictureBox()
            ' PicObj1 shows the grey values unchanged; PicObj2 turns values above 45 white and
            ' values at or below it black, so 200 and 46 become 255 while 45 and 0 become 0.
            Assert.Equal({200, 45, 46, 0}, Enumerable.Range(0, 4).Select(Function(x) Block(PicObj1, x, 0)))
            Assert.Equal({255, 0, 255, 0}, Enumerable.Range(0, 4).Select(Function(x) Block(PicObj2, x, 0)))
            Assert.False(VideoDataBuffer1Complete)
            ' One draw leaves buffer 1's flag cleared; setting it again and redrawing shows its
            ' value 1 as grey 1 in PicObj1 and as black in PicObj2, since 1 is below 45.
            VideoDataBuffer1Complete = True
            main.UpdatePictureBox()
            Assert.Equal(1, Block(PicObj1, 3, 1))
            Assert.Equal(0, Block(PicObj2, 3, 1))
        End Using
    End Sub

    <Fact>
    Sub ClearZeroesBothBuffersAndDrawsThemBlack()
        Using main As Main = StartSmallFrames()
            VideoDataBuffer0 = New Byte(,) {{200, 200, 200, 200}, {200, 200, 200, 200}}
            VideoDataBuffer1 = New Byte(,) {{9, 9, 9, 9}, {9, 9, 9, 9}}
            ' Clear zeroes every byte of both buffers and redraws, so a sampled block in each
            ' panel reads 0.
            main.ButtonClear.PerformClick()
            Assert.All(VideoDataBuffer0.Cast(Of Byte).Concat(VideoDataBuffer1.Cast(Of Byte)), Sub(b) Assert.Equal(0, b))
            Assert.Equal({0, 0}, {Block(PicObj1, 2, 1), Block(PicObj2, 2, 1)})
        End Using
    End Sub

    <Fact>
    Sub LooperLengthWrapsAroundAndAFullLooperDropsBytes()
        ' Tests the byte ring on its own, without the window, with eight slots.
        Dim looper As New ClassByteLooper(8)
        Assert.Equal(0UL, looper.Length)
        ' Eight slots hold at most seven bytes: the eighth is dropped.
        looper.WriteBlock({1, 2, 3, 4, 5, 6, 7, 8})
        Assert.Equal(7UL, looper.Length)
        ' Bytes come back in write order, and the dropped 8 never appears.
        Assert.Equal({1, 2, 3}, {looper.Read(), looper.Read(), looper.Read()})
        looper.Write(9)
        looper.Write(10)
        ' The two writes wrap past the eighth slot, and the length is still counted across the
        ' wrap: 7 - 3 + 2 = 6.
        Assert.Equal(6UL, looper.Length)
        Assert.Equal({4, 5, 6, 7, 9, 10}, Enumerable.Range(0, 6).Select(Function(i) CInt(looper.Read())))
        Assert.Equal(0UL, looper.Length)
        ' Reading an empty looper gives 0 rather than failing, with the length staying 0.
        Assert.Equal(0, looper.Read())
    End Sub
End Class
