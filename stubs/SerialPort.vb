' Stand-in for System.IO.Ports.SerialPort, compiled into the program only off Windows (see
' eSmartCar.vbproj): Mono's class cannot set ReceivedBytesThreshold, never raises DataReceived and
' cannot open a pseudo-terminal. This one opens PortName as a file relative to the working
' directory ("COM1", or a link to a pseudo-terminal), reads it on a thread of its own and raises
' DataReceived on that thread once ReceivedBytesThreshold bytes wait, as the real port does.
Namespace Global.System.IO.Ports

    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs
    End Class

    Public Class SerialPort
        Inherits ComponentModel.Component

        Public Property PortName As String = "COM1"
        Public Property BaudRate As Integer
        Public Property DataBits As Integer
        Public Property StopBits As StopBits
        Public Property Parity As Parity
        Public Property ReadBufferSize As Integer = 4096
        Public Property WriteBufferSize As Integer
        Public Property ReceivedBytesThreshold As Integer = 1

        Public Event DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Private port As FileStream
        Private ReadOnly received As New List(Of Byte)

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Sub Open()
            If port IsNot Nothing Then Throw New InvalidOperationException("The port is already open.")
            port = New FileStream(PortName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim reader As New Threading.Thread(AddressOf ReadPort) With {.IsBackground = True}
            reader.Start(port)
        End Sub

        ' Runs until the port it was started for is closed, then closes that stream itself: Mono's
        ' FileStream fails when it is closed under a read that waits on another thread.
        Private Sub ReadPort(ByVal stream As Object)
            Dim chunk(4095) As Byte
            Using file As FileStream = CType(stream, FileStream)
                Do
                    Dim count As Integer
                    Try
                        count = file.Read(chunk, 0, chunk.Length)
                    Catch ex As IOException
                        Return
                    End Try
                    If file IsNot port Then Return
                    If count = 0 Then
                        ' A plain file at its end: wait for more to be written to it.
                        Threading.Thread.Sleep(20)
                        Continue Do
                    End If
                    Dim waiting As Integer
                    SyncLock received
                        received.AddRange(chunk.Take(count))
                        waiting = received.Count
                    End SyncLock
                    If waiting >= ReceivedBytesThreshold Then RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs())
                Loop
            End Using
        End Sub

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock received
                    Return received.Count
                End SyncLock
            End Get
        End Property

        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            SyncLock received
                count = Math.Min(count, received.Count)
                received.CopyTo(0, buffer, offset, count)
                received.RemoveRange(0, count)
            End SyncLock
            Return count
        End Function

        ' Safe to call from the DataReceived handler: nothing waits for the reading thread.
        Public Sub Close()
            port = Nothing
            SyncLock received
                received.Clear()
            End SyncLock
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
