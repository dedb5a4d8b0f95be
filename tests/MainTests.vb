Imports System.Threading

''' <summary>
''' The built program, started as a process on the tests' X display; xdotool tells whether its window is shown.
''' </summary>
Public Class MainTests
    Inherits TestEnvironment

    Private Shared Function Start(ByVal argument As String) As Process
        Dim program = New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath
        ' The built assembly is run under mono with the quoted path and then the argument, so an
        ' empty argument leaves only a trailing space.
        Return Process.Start(New ProcessStartInfo("mono", """" & program & """ " & argument) With {.UseShellExecute = False})
    End Function

    Private Shared Function WindowFound(ByVal onlyVisible As Boolean) As Boolean
        ' The anchored pattern matches only a window titled exactly IPSwitcher. xdotool search
        ' exits with 0 when it finds one.
        Dim search = "search " & If(onlyVisible, "--onlyvisible ", "") & "--name ^IPSwitcher$"
        ' Output is redirected but never read. Only the exit code counts.
        Using xdotool = Process.Start(New ProcessStartInfo("xdotool", search) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            xdotool.WaitForExit()
            Return xdotool.ExitCode = 0
        End Using
    End Function

    <Theory>
    <InlineData("", True)>
    <InlineData("StartByTask", False)>
    Public Sub StartKeepsRunningWithOrWithoutTheWindow(ByVal argument As String, ByVal windowShown As Boolean)
        Using program = Start(argument)
            Try
                ' Waits up to 40 × 0.5 s = 20 s for the window to exist at all, shown or hidden.
                For wait = 1 To 40
                    If WindowFound(False) Then Exit For
                    Thread.Sleep(500)
                Next
                ' Two more seconds give a StartByTask start time to hide its window, and the
                ' process time to exit if it were going to.
                Thread.Sleep(2000)
                Assert.False(program.HasExited)
                Assert.Equal(windowShown, WindowFound(True))
            Finally
                ' Kill is in Finally because the program never ends by itself.
                program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UnknownArgumentEndsAtOnce()
        Using program = Start("foo")
            ' WaitForExit gives False if the process is still running after 10 s.
            Assert.True(program.WaitForExit(10000))
        End Using
    End Sub
End Class
