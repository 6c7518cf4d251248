''' <summary>
''' Maps a file path to its MIME type through the System.Web extension table.
''' </summary>
Module ModuleIO

    ' 根据文件名取得文件的MIME类型
    Function GetContentType(ByVal filepath As String) As String
        Return System.Web.MimeMapping.GetMimeMapping(filepath)
    End Function

End Module
