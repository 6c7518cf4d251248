''' <summary>
''' Runs a background loop that drains serial bytes from PortDataLooper and assembles them into the
''' two alternating video frame buffers of ModuleApp. About every 50 ms it takes a snapshot of the
''' queued length and, if more than 60 bytes wait, handles all but 10 of them. The byte sequence 0
''' 255 1 0 starts a frame. The bytes after it fill the current buffer row by row until VideoHeight
''' rows are written. The buffer's Complete flag is then set, the buffer index flips, and the state
''' returns to waiting. Outside a frame, bytes are discarded. Start and Stop only toggle the flag
''' that the loop polls.
''' </summary>
Module ModuleDataProcess
    Public Const PROCESS_WAIT As Byte = 1
    Public Const PROCESS_VIDEO As Byte = 2
    ''' <summary>
    ''' Starts at 0, which matches neither constant, so bytes are discarded as if waiting until the
    ''' first header arrives.
    ''' </summary>
    Public DataProcessing As Byte
    Public DataProcessingRow As Integer = 0
    Public DataProcessingCol As Integer = 0

    Public DataProcessThread As Threading.Thread
    Public DataProcessThreadFlag As Boolean

    Public Sub DataProcessThreadProc()
        ' Each thread start begins filling buffer 0, with both frames marked incomplete.
        VideoDataBufferIndex = 0
        VideoDataBuffer0Complete = False
        VideoDataBuffer1Complete = False
        While DataProcessThreadFlag
            ' The length is read before the sleep, so bytes arriving during the sleep wait for the
            ' next pass.
            Dim dataLen As ULong = PortDataLooper.Length()
            Threading.Thread.Sleep(50)
            If (dataLen > 60) Then
                Dim i As Decimal
                ' Ten bytes stay queued so that the four-byte lookahead never runs past the data.
                ' For example, 100 queued bytes give the loop range 1 to 90.
                For i = 1 To (dataLen - 10)
                    ' A 0 255 pair that is not followed by 1 0 falls through to NEXTDATA as
                    ' ordinary data. Inside a frame, though, pixel bytes 0 255 1 0 restart the
                    ' frame at row 0.
                    If (PortDataLooper.TestData(2) = "0 255 ") Then
                        Dim enterProcess As Boolean = False
                        Dim testStr As String = PortDataLooper.TestData(4)
                        Select Case testStr
                            Case "0 255 1 0 "
                                DataProcessing = PROCESS_VIDEO
                                DataProcessingRow = 0
                                DataProcessingCol = 0
                                enterProcess = True
                        End Select
                        If (enterProcess) Then
                            ' The four header bytes are consumed here. Adding 3, plus the loop's
                            ' own step, keeps i equal to the number of bytes consumed.
                            PortDataLooper.Read()
                            PortDataLooper.Read()
                            PortDataLooper.Read()
                            PortDataLooper.Read()
                            i = i + 3
                        Else : GoTo NEXTDATA

                        End If
                        Continue For
                    End If
NEXTDATA:
                    Select Case DataProcessing
                        Case PROCESS_VIDEO
                            If (VideoDataBufferIndex = 0) Then
                                VideoDataBuffer0(DataProcessingRow, DataProcessingCol) = PortDataLooper.Read()
                            Else
                                VideoDataBuffer1(DataProcessingRow, DataProcessingCol) = PortDataLooper.Read()
                            End If
                            DataProcessingCol = DataProcessingCol + 1
                            ' With width 80, writing column 79 moves the position to row + 1,
                            ' column 0.
                            If (DataProcessingCol >= VideoWidth) Then
                                DataProcessingRow = DataProcessingRow + 1
                                DataProcessingCol = 0
                            End If
                            ' The frame is done once the last row is written. The filled buffer is
                            ' flagged and the other buffer becomes the target.
                            If (DataProcessingRow >= VideoHeight) Then
                                If (VideoDataBufferIndex = 0) Then
                                    VideoDataBuffer0Complete = True
                                    VideoDataBufferIndex = 1
                                Else
                                    VideoDataBuffer1Complete = True
                                    VideoDataBufferIndex = 0
                                End If
                                DataProcessing = PROCESS_WAIT
                            End If
                        Case Else
                            ' Bytes outside a frame are read and dropped so the queue keeps
                            ' draining.
                            PortDataLooper.Read()
                    End Select
                Next
            End If

        End While
    End Sub

    Public Sub DataProcessThreadStart()
        ' The flag is set before Start, or the loop would exit immediately.
        DataProcessThreadFlag = True
        DataProcessThread = New Threading.Thread(AddressOf DataProcessThreadProc)
        DataProcessThread.Start()
    End Sub
    Public Sub DataProcessThreadStop()
        ' The thread is not joined, so it ends only after finishing its current sleep and scan.
        DataProcessThreadFlag = False
    End Sub

End Module
