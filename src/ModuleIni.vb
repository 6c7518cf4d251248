''' <summary>
''' Wraps the Win32 ANSI private-profile functions to read and write key values in an INI file. Both
''' calls use AppIniFile when no path is given.
''' </summary>
Module ModuleIni

    ' 读取Ini文件的API函数
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32


    ' 写入Ini文件的API函数的声明
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
                          ByVal lpKeyName As String, _
                          ByVal lpString As String, _
                          ByVal lpFileName As String) As Int32


    ' 获取ini文件中相应节中的键的数据
    Public Function GetIni(ByVal section As String, ByVal key As String, Optional ByVal lpDefault As String = "", Optional ByVal iniFilePath As String = "") As String
        Dim value As String = ""
        If iniFilePath = "" Then iniFilePath = AppIniFile
        ' Pads the buffer to 256 spaces so the API has room to write. The API counts the
        ' terminating null in that size, which limits values to 255 characters.
        value = LSet(value, 256)
        GetPrivateProfileString(section, key, lpDefault, value, Len(value), iniFilePath)
        ' Cuts the result at the first null. For example, with the value abc, InStr returns 4, and
        ' Left keeps 3 characters.
        GetIni = Left(value, InStr(value, Chr(0)) - 1)
    End Function

    ' 写入ini文件相应节中的键的数据
    Public Function WriteIni(ByVal section As String, ByVal key As String, ByVal value As String, Optional ByVal iniFilePath As String = "") As Long
        If iniFilePath = "" Then iniFilePath = AppIniFile
        ' Passes on the API's result, which is nonzero on success and zero on failure.
        Return WritePrivateProfileString(section, key, value, iniFilePath)
    End Function

End Module
