' Checks a server for a newer release and offers to open the download page. CheckVersion gets the
' reply text through GetLatestVersion, requires it to be exactly two dot-separated numbers, and
' compares it with AppVersion through VersionCompare. The isManual flag decides whether failures
' and the up-to-date result are reported, so automatic checks speak only when a newer version is
' found.
Imports System.Text.RegularExpressions
Imports System.Net

Module ModuleUpdate

    Enum VersionCompareResult
        '服务器版本高
        High = 1
        '服务器版本低
        Low = 2
    End Enum

    '获取并显示结果
    Sub CheckVersion(Optional isManual = False)

        ' An empty string means the request failed, and any message has already been shown.
        Dim latestVersion As String = GetLatestVersion(isManual)
        If latestVersion = "" Then
            Return
        End If

        ' A single match means the whole reply has the form major.minor, which VersionCompare
        ' relies on when it reads indexes 0 and 1.
        Dim re As Regex = New Regex("^(\d+)\.(\d+)$")
        Dim mc As MatchCollection
        mc = re.Matches(latestVersion)

        If mc.Count = 1 Then

            If VersionCompare(latestVersion) = VersionCompareResult.Low Then

                If isManual Then
                    MsgBox("当前使用为最新版本")
                End If

            Else
                Dim result As MsgBoxResult = MsgBox("发现最新版本 " & latestVersion & "，立即打开官网下载？", MsgBoxStyle.YesNo)
                If result = MsgBoxResult.Yes Then
                    System.Diagnostics.Process.Start(AppVersionUpdateURL)
                End If

            End If
        Else

            If isManual Then
                MsgBox("获取最新版本号失败")
            End If
        End If

    End Sub

    '版本比较
    Function VersionCompare(version As String) As VersionCompareResult

        '服务器版本号
        Dim latestVersionAry As String() = version.Split(".")

        '当前版本号
        Dim currentVersionAry As String() = AppVersion.Split(".")

        ' The major numbers are compared first, and the minor numbers only when the majors are
        ' equal; an equal version returns Low. For example, server 1.3 against current 1.2 gives
        ' High, 2.0 against 1.9 gives High, and 1.2 against 1.2 gives Low.
        If CInt(latestVersionAry(0)) > CInt(currentVersionAry(0)) Then
            Return VersionCompareResult.High
        ElseIf CInt(latestVersionAry(0)) = CInt(currentVersionAry(0)) And CInt(latestVersionAry(1)) > CInt(currentVersionAry(1)) Then
            Return VersionCompareResult.High
        Else
            Return VersionCompareResult.Low
        End If

    End Function

    '获取最新版本
    Function GetLatestVersion(Optional isManual = False) As String

        Dim wReq As WebRequest = System.Net.WebRequest.Create(AppVersionCheckURL)
        Dim wResp As WebResponse

        Try
            wResp = wReq.GetResponse()
            Using respStream As IO.StreamReader = New IO.StreamReader(wResp.GetResponseStream())
                Return respStream.ReadToEnd()
            End Using

        Catch ex As Exception

            If isManual Then
                MsgBox("连接服务器失败")
            End If

        End Try

        Return ""

    End Function

End Module
