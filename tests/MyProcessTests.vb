Imports System.IO
Imports Xunit

''' <summary>
''' Without this collection, a process of the same name started by another test could be killed or
''' counted here.
''' </summary>
<Collection("RALNOLINOrderELF")>
Public Class MyProcessTests
    <Fact>
    Public Sub KillEndsEveryProcessOfTheNameInAnyCase()
        Dim folder = NewFolder()
        Dim other = Path.Combine(folder, "RALNOLINOrderELF_new.exe")
        File.Copy(StandIn, other)
        ' A renamed copy gives a process named RALNOLINOrderELF_new, which must survive, so only
        ' whole names match.
        Dim bystander = Start(other)
        Try
            Dim first = Start(StandIn)
            Dim second = Start(StandIn)

            ' The lower-case name checks that matching ignores case.
            MyProcess.KillProcessByName("ralnolinorderelf")

            ' The processes have ended by the time it returns, so that their files are free.
            Assert.True(first.HasExited)
            Assert.True(second.HasExited)
            Assert.False(bystander.HasExited)
        Finally
            ' EndAll only kills RALNOLINOrderELF processes, so this one is killed here to let the
            ' folder be deleted.
            bystander.Kill()
            EndAll(folder)
        End Try
    End Sub

    <Fact>
    Public Sub FindAppendsAfterTheIdsAlreadyThere()
        Dim pro = Start(StandIn)
        Try
            ' Ids already in the array check that found ids are appended after them, not written
            ' over them.
            Dim ids() As Integer = {11, 22}

            MyProcess.FindProcessByName("RALNOLINOrderELF", ids)

            ' Exactly one id is appended, so no other RALNOLINOrderELF process may run during this
            ' test.
            Assert.Equal({11, 22, pro.Id}, ids)
        Finally
            pro.Kill()
        End Try
    End Sub
End Class
