' Stand-in for System.Diagnostics.Process.Start(url), compiled into the program only off Windows
' (see eSmartCar.vbproj): Mono 6.8 finds xdg-open for a URL and never runs it. This one hands the
' URL to xdg-open (Debian's xdg-utils), which opens the browser that $BROWSER names.
Namespace Global.System.Diagnostics

    Public Class Process
        Public Shared Sub Start(ByVal fileName As String)
            ' The framework's Process is hidden by this class's name, so it is reached by reflection.
            Dim framework As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")
            Dim xdgOpen As New ProcessStartInfo("xdg-open", """" & fileName & """") With {.UseShellExecute = False}
            framework.GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {xdgOpen})
        End Sub
    End Class

End Namespace
