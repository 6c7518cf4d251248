' Holds the application's shared constants, file paths and state that the forms and the
' data-processing thread read and write. AppRoot is the startup folder with exactly one trailing
' separator, and the settings and help paths are built from it. AppInit must run after PicObj1 to
' PicObj3 are assigned, because it calls methods on each of them. It also needs InitSetting to
' leave VideoWidth and VideoHeight set, since every sizing step after that call reads them. It
' then sets up the three picture matrices the same way, except for one extra drawing step each,
' and allocates the two frame buffers.
Imports System.IO

Module ModuleApp
    Public Const AppName As String = "eSmartCameraCar"
    Public Const BaseURL As String = "www.smartcar.example"
    Public Const AppVersion As String = "1.0"
    Public Const AppVersionCheckURL As String = "http://www.smartcar.example/api.php?lo=app_eSmartCameraCar_version"
    Public Const AppVersionUpdateURL As String = "http://www.smartcar.example/project.php?cid=2"
    Public Const AppLogFile As String = "error.log"
    Public Const AppLogUploadURL As String = "http://www.smartcar.example/api.php?lo=app_eSmartCameraCar_upload_log"
    Public Const AppLogUploadFieldName As String = "ErorLogFile"
    Public Const AppSuggestionSubmitURL As String = "http://www.smartcar.example/api.php?lo=app_eSmartCameraCar_suggestion_submit"

    ''' <summary>
    ''' Application.StartupPath already ends in a backslash at a drive root, so "C:\" &amp; "\"
    ''' gives "C:\\", which is collapsed back to "C:\".
    ''' The separator is the platform's own.
    ''' </summary>
    Public AppRoot As String = Replace(Application.StartupPath & Path.DirectorySeparatorChar, Path.DirectorySeparatorChar & Path.DirectorySeparatorChar, Path.DirectorySeparatorChar)
    ''' <summary>
    ''' Module fields initialize in textual order, so AppRoot is already computed here, and its
    ''' trailing separator is what makes plain concatenation form a valid path.
    ''' </summary>
    Public AppIniFile As String = AppRoot & "setting.ini"
    Public AppHelpFile As String = AppRoot & "help.txt"
    Public SerialPortIsReciving As Boolean = False
    Public SerialPortWillClose As Boolean = False
    Public PortDataLooper As ClassByteLooper
    Public PortDataLooperBuffer As ULong = 500000

    Public PicObj1 As ClassPictureBoxMatrix
    Public PicObj2 As ClassPictureBoxMatrix
    Public PicObj3 As ClassPictureBoxMatrix

    Public VideoWidth As Integer
    Public VideoHeight As Integer
    Public VideoColorMiddle As Byte
    ''' <summary>
    ''' The two frame buffers are indexed (row, column) and used alternately. The processing thread
    ''' fills the one picked by VideoDataBufferIndex, and the matching Complete flag marks that
    ''' frame as whole.
    ''' </summary>
    Public VideoDataBuffer0(,) As Byte
    Public VideoDataBuffer1(,) As Byte
    Public VideoDataBuffer0Complete As Boolean
    Public VideoDataBuffer1Complete As Boolean
    Public VideoDataBufferDebug As String
    Public VideoDataBufferIndex As Byte
    ''' <summary>
    ''' A fixed array of 10001 bytes, since the bounds 0 and 10000 are both inclusive.
    ''' </summary>
    Public VideoDataCustom0(0 To 10000) As Byte
    Public VideoDataCustom0Len As Long
    Public VideoDataCustom0Complete As Boolean


    Public Sub AppInit()
        ' Default settings are created only when the file is absent, so an existing settings file
        ' is never overwritten here.
        If Not File.Exists(AppIniFile) Then
            SettingBox.CreateSetting()
        End If
        SettingBox.InitSetting()
        PicObj1.SetMetrixSize(VideoWidth, VideoHeight)
        PicObj1.SetMargin(20, 10, 10, 10)
        PicObj1.InitData()
        PicObj1.SetTitle("原始图像", 0, 0)
        PicObj1.Refresh()

        PicObj2.SetMetrixSize(VideoWidth, VideoHeight)
        PicObj2.SetMargin(20, 10, 10, 10)
        PicObj2.InitData()
        PicObj2.DrawGrid()
        PicObj2.SetTitle("二值图像", 0, 0)
        PicObj2.Refresh()

        PicObj3.SetMetrixSize(VideoWidth, VideoHeight)
        PicObj3.SetMargin(20, 10, 10, 10)
        PicObj3.InitData()
        PicObj3.DrawHelpInfo()
        PicObj3.SetTitle("图像说明", 0, 0)
        PicObj3.Refresh()

        ' ReDim discards any earlier frame contents. With VideoWidth 80 and VideoHeight 60, each
        ' buffer holds 60 × 80 = 4800 bytes. A zero height gives an upper bound of -1, which makes
        ' an empty array.
        ReDim VideoDataBuffer0(0 To VideoHeight - 1, 0 To VideoWidth - 1)
        ReDim VideoDataBuffer1(0 To VideoHeight - 1, 0 To VideoWidth - 1)
        VideoDataBuffer0Complete = False
        VideoDataBuffer1Complete = False

    End Sub
End Module
