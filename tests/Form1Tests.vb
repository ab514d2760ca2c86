Imports Xunit

Public Class Form1Tests
    ' Timer1 ends the process once it ticks; the form is closed before any message is pumped.
    <Fact>
    Public Sub LoadShowsStatusAndPicture()
        Using form As New Form1()
            form.Show()
            Assert.Equal("正在更新檔案中，請稍候", form.lbStatus.Text)
            Assert.NotNull(form.PictureBox1.Image)
            form.Close()
        End Using
    End Sub
End Class
