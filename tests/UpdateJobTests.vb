Imports System.IO
Imports Xunit

<Collection("RALNOLINOrderELF")>
Public Class UpdateJobTests
    <Fact>
    Public Sub NewFileReplacesTheOrderProgramAndIsStarted()
        Dim folder = NewFolder()
        Dim exe = Path.Combine(folder, "RALNOLINOrderELF.exe")
        Dim newExe = Path.Combine(folder, "RALNOLINOrderELF_new.exe")
        ' The old program is expected to end up under this name.
        Dim bak = Path.Combine(folder, "RALNOLINOrderELF_old.bak")
        ' The two files hold the same program; their times tell the old one from the new one.
        File.Copy(StandIn, exe)
        File.SetLastWriteTime(exe, New DateTime(2001, 1, 1))
        File.Copy(StandIn, newExe)
        File.SetLastWriteTime(newExe, New DateTime(2002, 2, 2))
        Try
            Dim old = Start(exe)
            ' A zero exit code is expected in every case, whether or not the files were swapped.
            Assert.Equal(0, RunValviDor(folder))

            ' ValviDor must have ended the running old program.
            Assert.True(old.WaitForExit(5000))
            ' The 2001 time shows that the backup is the old file moved aside.
            Assert.Equal(New DateTime(2001, 1, 1), File.GetLastWriteTime(bak))
            Assert.False(File.Exists(newExe))
            ' The 2002 time shows that the new file took the original name.
            Assert.Equal(New DateTime(2002, 2, 2), File.GetLastWriteTime(exe))
            Dim running = Process.GetProcessesByName("RALNOLINOrderELF").Single()
            ' A new id means that ValviDor started the program again, from the replaced file.
            Assert.NotEqual(old.Id, running.Id)
            Assert.Equal(exe, running.MainModule.FileName)
        Finally
            EndAll(folder)
        End Try
    End Sub

    ' chattr +i keeps even root from deleting the old file, as a locked file is kept on Windows.
    <Fact>
    Public Sub OldFileThatCannotBeReplacedIsNotReportedAsUpdated()
        Dim folder = NewFolder()
        Dim exe = Path.Combine(folder, "RALNOLINOrderELF.exe")
        Dim newExe = Path.Combine(folder, "RALNOLINOrderELF_new.exe")
        File.Copy(StandIn, exe)
        File.Copy(StandIn, newExe)
        ' The immutable flag makes deleting or renaming the old file fail.
        Start("chattr", "+i """ & exe & """").WaitForExit()
        Try
            Assert.Equal(0, RunValviDor(folder))

            ' The new file is left where it was.
            Assert.True(File.Exists(newExe))
            ' Nothing is started when the old file cannot be replaced.
            Assert.Empty(Process.GetProcessesByName("RALNOLINOrderELF"))
        Finally
            ' The flag is cleared first, or EndAll could not delete the folder.
            Start("chattr", "-i """ & exe & """").WaitForExit()
            EndAll(folder)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutNewFileNothingChangesAndNothingStarts()
        Dim folder = NewFolder()
        Dim exe = Path.Combine(folder, "RALNOLINOrderELF.exe")
        File.Copy(StandIn, exe)
        Try
            Dim old = Start(exe)
            ' Names and write times are recorded, so any rename, copy or rewrite shows up as a
            ' difference.
            Dim before = Listing(folder)
            Assert.Equal(0, RunValviDor(folder))

            Assert.True(old.WaitForExit(5000))
            Assert.Equal(before, Listing(folder))
            ' The old program is still ended, but nothing is started without a new file.
            Assert.Empty(Process.GetProcessesByName("RALNOLINOrderELF"))
        Finally
            EndAll(folder)
        End Try
    End Sub

    Private Shared Function Listing(folder As String) As String()
        ' Sorting keeps the comparison from depending on the order the files are listed in, and
        ' UTC ticks avoid time-zone changes.
        Return Directory.GetFiles(folder).OrderBy(Function(f) f).Select(Function(f) f & " " & File.GetLastWriteTimeUtc(f).Ticks).ToArray()
    End Function
End Class
