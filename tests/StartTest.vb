Imports System.IO

''' <summary>
''' The program started as the README starts it, twice: under a launcher (as xvfb-run) whose command
''' line names App.exe.
''' </summary>
Public Class StartTest

    ''' <summary>
    ''' Each child gets the given XDG_DATA_HOME, so both copies of the program use the same data
    ''' root. MONO_IOMAP=all makes Mono match paths regardless of case and slash direction.
    ''' </summary>
    Private Shared Function Run(ByVal file As String, ByVal args As String, ByVal env As String) As Process
        Dim psi As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("XDG_DATA_HOME") = env
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(psi)
    End Function

    ''' <summary>The id of a shown window with this title (xdotool cannot search for non-ASCII names).</summary>
    Private Shared Function WaitForWindow(ByVal title As String) As String
        For i = 1 To 120
            ' Lists every visible window as its id and name, one per line, and matches the title
            ' at the end of a line. It tries 120 times, half a second apart, which is about a
            ' minute.
            Using p = Run("sh", "-c ""for w in $(xdotool search --onlyvisible --name ''); do echo $w $(xdotool getwindowname $w); done""", "")
                Dim found = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries) _
                    .FirstOrDefault(Function(l) l.EndsWith(" " & title))
                p.WaitForExit()
                If found IsNot Nothing Then Return found.Split(" "c)(0)
            End Using
            Threading.Thread.Sleep(500)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ASecondCopyWarnsAndEnds()
        Dim root = Path.Combine(Path.GetTempPath(), "bond999start_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe")
        ' sh hands the exe path to mono as $0. The trailing exit keeps mono from being the shell's
        ' last command, so the shell stays as the program's parent.
        Dim launch = "-c ""mono \""$0\""; exit"" """ & exe & """"
        Using first = Run("sh", launch, root)
            Try
                Assert.NotNull(WaitForWindow("取込CSVエディタ"))
                ' The first copy's startup has created the MasterPack folder under the shared data
                ' root.
                Assert.True(Directory.Exists(Path.Combine(root, "GaldenexSystem", "SlipPrintSystem", "MasterPack")))
                Using second = Run("sh", launch, root)
                    Dim warning = WaitForWindow("警告")
                    Assert.NotNull(warning)
                    ' Pressing Return on the warning window dismisses it. The second copy must
                    ' then end on its own within 20 seconds, while the first copy keeps running.
                    Run("xdotool", "key --window " & warning & " Return", "").WaitForExit()
                    Assert.True(second.WaitForExit(20000), "the second copy did not end")
                End Using
                Assert.False(first.HasExited)
            Finally
                ' The program runs as a child of the first sh process, so killing that shell's
                ' children stops it even after a failed assertion.
                Run("pkill", "-P " & first.Id, "").WaitForExit()
            End Try
        End Using
    End Sub

End Class
