' Builds a multipart/form-data POST request and returns the server's response text. The
' constructor creates the single request object and fixes its headers, so each instance sends one
' request. AddKeyValue and AddFile append part text to a shared StringBuilder. Post encodes that
' text as UTF-8, appends the file bytes and the closing boundary, and writes the body in chunks.
' Because the file bytes are placed after all accumulated text, AddFile must be the last part
' added, and only its first call has any effect.
Imports System.Net
Imports System.IO

''' <summary>
''' 这个类可以把数据以POST的方法发送给服务器
''' </summary>
''' <remarks></remarks>
Public Class ClassHttpPost
    Dim objHTTPRequest As HttpWebRequest
    Dim sbPostData As System.Text.StringBuilder
    Dim byteFileContent() As Byte
    Dim haveAttachedFile As Boolean '是否需要发送附件

    ''' <summary>
    ''' Separator between form parts; the Content-Type header and every part marker use it, so it
    ''' must not appear inside any value or file content.
    ''' </summary>
    Const BOUNDARY As String = "7cf2a327f01aebyeamonn"

    Sub New(ByVal url As String) '设定目标网页
        byteFileContent = Nothing
        ' The result is held as an HttpWebRequest, so the URL must be http or https.
        objHTTPRequest = WebRequest.Create(url)
        objHTTPRequest.AllowAutoRedirect = True
        objHTTPRequest.Accept = "*/*"
        objHTTPRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; .NET CLR 1.0.3705)"
        objHTTPRequest.KeepAlive = False
        ' The timeout is in milliseconds (30 seconds) and applies to GetRequestStream and
        ' GetResponse.
        objHTTPRequest.Timeout = 30000
        objHTTPRequest.Method = "POST"
        objHTTPRequest.ContentType = "multipart/form-data; boundary=" & BOUNDARY

        sbPostData = New System.Text.StringBuilder()
        haveAttachedFile = False
    End Sub
    ''' <summary>
    ''' 往POST表单中添加一个键名
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Sub AddKeyValue(ByVal key As String, ByVal value As String)
        ' Each part is the boundary line, a disposition header, a blank line, then the value
        ' followed by CRLF; key and value are inserted without escaping.
        sbPostData.Append("--" & BOUNDARY & ControlChars.CrLf)
        sbPostData.Append("Content-Disposition: form-data; name=""" & key & """" & ControlChars.CrLf)
        sbPostData.Append(ControlChars.CrLf)
        sbPostData.Append(value & ControlChars.CrLf)
    End Sub
    ''' <summary>
    ''' 往POST表单中添加一个文件，并将文件上载
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="filepath"></param>
    ''' <param name="filename"></param>
    ''' <remarks></remarks>
    Sub AddFile(ByVal key As String, ByVal filepath As String, Optional ByVal filename As String = "")
        If filename = "" Then filename = Path.GetFileName(filepath)
        ' Later calls are ignored, because byteFileContent can hold only one file's bytes.
        If haveAttachedFile = False Then
            sbPostData.Append("--" & BOUNDARY & ControlChars.CrLf)
            sbPostData.Append("Content-Disposition: form-data; name=""" & key & """" & "; filename=""" & filename & """" & ControlChars.CrLf)
            sbPostData.Append("Content-Type: " & ModuleIO.GetContentType(filepath) & ControlChars.CrLf)
            ' The blank line ends the part headers; the file bytes are added only in Post,
            ' directly after this text.
            sbPostData.Append(ControlChars.CrLf)

            Dim binaryReader As BinaryReader = New BinaryReader(File.OpenRead(filepath))
            ' The whole file is read into memory at once.
            byteFileContent = binaryReader.ReadBytes(binaryReader.BaseStream.Length)
            binaryReader.Close()
            haveAttachedFile = True
        End If
    End Sub
    ''' <summary>
    ''' POST请求到目标页，并且取得结果
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Post() As String
        Dim ReturnString As String
        Try
            Dim objUTF8Encoding As New System.Text.UTF8Encoding()
            Dim postDataByteHead As Byte() = objUTF8Encoding.GetBytes(sbPostData.ToString())
            ' Closing boundary; its leading CRLF ends the file content or, when there is no file,
            ' follows the CRLF that already ends the last value.
            Dim postDataByteTail As Byte() = objUTF8Encoding.GetBytes(ControlChars.CrLf & "--" & BOUNDARY & "--" & ControlChars.CrLf)

            Dim postDataByte As Byte()
            ' Body size is head + optional file + tail; ReDim takes the last index, hence the - 1.
            If byteFileContent Is Nothing Then
                ReDim postDataByte(postDataByteHead.Length + postDataByteTail.Length - 1)
            Else
                ReDim postDataByte(postDataByteHead.Length + byteFileContent.Length + postDataByteTail.Length - 1)
            End If
            System.Buffer.BlockCopy(postDataByteHead, 0, postDataByte, 0, postDataByteHead.Length)
            If byteFileContent Is Nothing Then
                System.Buffer.BlockCopy(postDataByteTail, 0, postDataByte, postDataByteHead.Length, postDataByteTail.Length)
            Else
                System.Buffer.BlockCopy(byteFileContent, 0, postDataByte, postDataByteHead.Length, byteFileContent.Length)
                System.Buffer.BlockCopy(postDataByteTail, 0, postDataByte, postDataByteHead.Length + byteFileContent.Length, postDataByteTail.Length)
            End If

            ' ContentLength must be set before GetRequestStream and must equal the number of bytes
            ' written below.
            objHTTPRequest.ContentLength = postDataByte.Length
            Dim requestStream As Stream = objHTTPRequest.GetRequestStream()

            Dim writeStart As Integer '本次写入的起始位置
            Dim blockLen As Integer '本次写入的长度
            Dim chunkSize As Integer '每次传输的内容块大小
            Dim writtenLength As Integer '已写入的总长度
            writtenLength = 0
            ' A chunk is one hundredth of the body but at least 51,200 bytes; a 10,000,000-byte
            ' body gives 100,000-byte chunks, and a 20,000-byte body is sent in one write.
            chunkSize = Math.Max(postDataByte.Length / 100, 50 * 1024)

            '分块写入
            While writeStart < postDataByte.Length
                ' Min shortens the last chunk, after which writeStart passes the end and the loop
                ' stops.
                blockLen = Math.Min(chunkSize, postDataByte.Length - writeStart)
                writtenLength = writtenLength + blockLen '更新已写长度
                requestStream.Write(postDataByte, writeStart, blockLen)
                writeStart = writeStart + chunkSize
            End While

            requestStream.Close()
            ' GetResponse throws for error status codes as well as network failures, and either
            ' case ends in the Catch.
            Dim objHTTPResponse As HttpWebResponse = objHTTPRequest.GetResponse()

            Dim responseStream As Stream = objHTTPResponse.GetResponseStream()
            Dim streamReader As StreamReader = New StreamReader(responseStream)

            ReturnString = streamReader.ReadToEnd()

            responseStream.Close()
            streamReader.Close()
            Return ReturnString
        Catch ex As Exception
            ' Any failure is logged and Post returns an empty string, so a caller cannot tell a
            ' failure from an empty response body.
            WriteErrorLog("POST请求失败", ex)
        End Try
        Return ""
    End Function
End Class
