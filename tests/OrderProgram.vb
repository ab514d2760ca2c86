Imports System.IO
Imports Xunit

' Runs the stand-in order program, built as a native RALNOLINOrderELF.exe beside the tests, and
' ValviDor itself, in a folder of their own. Tests that use it share one collection, so that no two
' of them start or end RALNOLINOrderELF processes at the same time.
Module OrderProgram
    Public ReadOnly StandIn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RALNOLINOrderELF.exe")

    ' A new folder holding ValviDor.exe with what it loads.
    Public Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For Each pattern In {"ValviDor.exe*", "MetroFramework.dll", "System.*.dll"}
            For Each file In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, pattern)
                IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
            Next
        Next
        Return folder
    End Function

    Public Function Start(exe As String, Optional arguments As String = "") As Process
        Return Process.Start(New ProcessStartInfo(exe, arguments) With {.UseShellExecute = False})
    End Function

    Public Sub EndAll(folder As String)
        For Each pro In Process.GetProcessesByName("RALNOLINOrderELF")
            pro.Kill()
            pro.WaitForExit()
        Next
        Directory.Delete(folder, True)
    End Sub

    ' Starts ValviDor.exe from folder as a user would, presses OK on its message and returns its exit code.
    Public Function RunValviDor(folder As String) As Integer
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(folder, "ValviDor.exe") & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using valviDor = Process.Start(info)
            Using press = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ^OK$ windowfocus --sync key Return") With {.UseShellExecute = False})
                If Not press.WaitForExit(60000) Then press.Kill()
            End Using
            Assert.True(valviDor.WaitForExit(30000))
            Return valviDor.ExitCode
        End Using
    End Function
End Module
