' Holds received serial bytes in a fixed-size circular buffer. Write and WriteBlock store at
' WritePos and advance it, and Read takes from ReadPos and advances it, both wrapping modulo
' BufferSize. The buffer is empty when the two positions are equal and full when advancing
' WritePos would reach ReadPos, so it holds at most BufferSize - 1 bytes and drops any extra.
' Length, TestData and Debug only inspect the positions and the array.
Imports eSmartCar.ModuleLog

''' <summary>
''' 该数据类型用于缓存串口接收到的数据
''' </summary>
''' <remarks></remarks>
Public Class ClassByteLooper
    ''' <summary>
    ''' 这个缓冲区最大可以存
    ''' </summary>
    ''' <remarks></remarks>
    Public BufferSize As ULong

    Public ReadPos As ULong
    Public WritePos As ULong
    Public Data() As Byte


    ''' <summary>
    ''' 设置指定大小的HiStory新队类型
    ''' </summary>
    ''' <param name="size"></param>
    ''' <remarks></remarks>
    Sub New(ByVal size As ULong)
        BufferSize = size

        ' The array gets BufferSize + 1 elements, but positions wrap modulo BufferSize, so Read
        ' and Write never reach index BufferSize.
        ReDim Data(BufferSize) '多加一个缓冲分区。

        '初始化下面这两个变量为0
        ReadPos = 0      '读取指针,默认为0,有数据才读取，尽量读取所有数据,主程序必须用一个空循环不停的读取
        WritePos = 0     '如果没有任何数据,缓冲区读指针与写指针相同

        For i As ULong = 0 To BufferSize - 1 '把所有缓冲初始化为255，因为255为串口发送的结束标识
            Data(i) = 255
        Next
        Data(ReadPos) = 0 '把第一个字节清0，即读指针指针为0
    End Sub
    ''' <summary>
    ''' 往缓冲区写入一个数据
    ''' </summary>
    ''' <param name="d"></param>
    ''' <remarks></remarks>
    Sub Write(ByVal d As Byte)
        ' One slot always stays empty to tell full from empty: with BufferSize 4, ReadPos 0 and
        ' WritePos 3, the next position is 0, so the byte is dropped and a full buffer holds 3
        ' bytes.
        Dim tmpWritePos As Long = (WritePos + 1) Mod BufferSize     '写指针后移一位,第一个写缓冲区初始化时为1.
        If tmpWritePos = ReadPos Then
            '这意味着，已经写满一圈，追上读指针了

        Else
            '没有追上读指针，继续写..
            Data(WritePos) = d  '写完一个数据
            WritePos = tmpWritePos   '下次写指针的位置
        End If
    End Sub
    ''' <summary>
    ''' 从缓冲区读取一个数据，如果缓冲区无数据，返回0
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Read() As Byte
        ' An empty buffer returns 0, which a caller cannot tell apart from a stored 0 byte; check
        ' Length first when that matters.
        If ReadPos = WritePos Then
            Return 0
        End If
        '从缓冲区读取一个数据
        Dim Ret As Byte = Data(ReadPos)

        ReadPos = (ReadPos + 1) Mod BufferSize '读取一个数据指针加一

        Return Ret
    End Function
    ''' <summary>
    ''' 写一个数据块
    ''' </summary>
    ''' <param name="c"></param>
    ''' <remarks></remarks>
    Sub WriteBlock(ByRef c() As Byte)
        Dim d As Long
        ' Bytes are copied one at a time with the same full test as Write; on the first byte that
        ' does not fit, the rest of the block is discarded with no indication to the caller.
        For i As Long = 0 To c.Length - 1
            d = (WritePos + 1) Mod BufferSize
            If d = ReadPos Then '追上读指针了，不继续写了
                Exit Sub
            Else
                Data(WritePos) = c(i)
                WritePos = d
            End If
        Next
    End Sub
    ''' <summary>
    ''' 返回当前缓冲区现在填充的长度
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Length() As ULong
        ' Wrapped case example: BufferSize 10, ReadPos 8 and WritePos 3 give 10 + 3 - 8 = 5 bytes,
        ' at indices 8, 9, 0, 1 and 2.
        If WritePos < ReadPos Then
            '如果写指针位置在读指针前面,绕了一个圈
            Return BufferSize + WritePos - ReadPos
        Else
            Return WritePos - ReadPos
        End If
    End Function
    ''' <summary>
    ''' 测试程序用
    ''' </summary>
    ''' <param name="TestLen">查看缓冲区中数据的长度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function TestData(Optional ByVal TestLen As Integer = 1) As String
        Dim Ret As String = ""
        Dim p As ULong = ReadPos '测试不改变读指针位置，所以需要另外定义一个变量
        ' Reads TestLen slots from ReadPos regardless of Length, so it can show stale bytes or the
        ' initial 255 bytes beyond the filled part.
        For i As Integer = 1 To TestLen
            Ret += Trim(Data(p).ToString) & " "
            p = (p + 1) Mod BufferSize
        Next
        Return Ret
    End Function
    ''' <summary>
    ''' Debug,打印出所有共享变量值
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Debug() As String
        Dim Ret As String = ""
        Ret += "Length:" & Length.ToString & vbCrLf
        Ret += "ReadPos:" & ReadPos.ToString & vbCrLf
        Ret += "WritePos:" & WritePos.ToString & vbCrLf
        Ret += "Data:"
        Dim i As ULong = 20
        Dim Len As ULong = 20
        ' Len caps the dump at index 20, or at BufferSize - 1 for small buffers; the loop is
        ' inclusive and starts at index 0, not at ReadPos, so up to 21 bytes are listed.
        If Len >= BufferSize - 1 Then
            Len = BufferSize - 1
        End If
        For i = 0 To Len
            Ret += " " & Data(i).ToString
        Next
        Return Ret
    End Function
End Class
