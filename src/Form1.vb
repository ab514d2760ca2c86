' Works as an updater: on load it shows a waiting status, and when Timer1 fires it ends any
' running RALNOLINOrderELF process through MyProcess. It then keeps the current executable as a
' .bak copy and moves RALNOLINOrderELF_new.exe into its place. Finally it starts the program or
' reports that no update file was found, and exits.
Imports MetroFramework
Imports System.Diagnostics
Imports System.Environment

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbStatus.Text = "正在更新檔案中，請稍候"
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turned off first, so that a tick arriving while the message box is open cannot start the
        ' swap a second time.
        Timer1.Enabled = False
        Dim strPath = Application.StartupPath
        Dim bUpdated As Boolean = False
        Try
            'Kill the ProcessName=RALNOLINOrderELF running on the NT System
            MyProcess.KillProcessByName("RALNOLINOrderELF")

            ' Dir returns an empty string when no file matches; the attribute mask lets read-only,
            ' hidden or system copies count too.
            If Dir(strPath + "\RALNOLINOrderELF_new.exe", FileAttribute.ReadOnly Or FileAttribute.Hidden Or FileAttribute.System) <> "" Then
                Try
                    Kill(strPath + "\RALNOLINOrderELF_old.bak")
                Catch ex As Exception

                End Try


                Try
                    FileCopy(strPath + "\RALNOLINOrderELF.exe", strPath + "\RALNOLINOrderELF_old.bak")
                Catch ex As Exception

                End Try


                Try
                    ' Rename fails when the target still exists, so the old executable must be
                    ' deleted first; this only works once the kill has released the file.
                    Kill(strPath + "\RALNOLINOrderELF.exe")
                Catch ex As Exception

                End Try


                Try
                    Rename(strPath + "\RALNOLINOrderELF_new.exe", strPath + "\RALNOLINOrderELF.exe")
                Catch ex As Exception
                    ' Without the new file in place the update has failed, so it goes to the outer Catch.
                    Throw
                End Try

                ' The new file is in place. Failures of the steps before Rename are swallowed.
                bUpdated = True
            Else
                bUpdated = False
            End If
        Catch ex As Exception
            Debug.Print("非預期錯誤!")
            bUpdated = False
        End Try


        If bUpdated Then
            MsgBox("程式更新完畢，稍後將自動執行下單機主程式。" + vbCrLf + vbCrLf + _
                   "若要繼續執行策略監控，請主程式運行後，按下啟動下單機。", vbOKOnly, "更新訊息")

            Try
                ' Starts the swapped executable by full path; a failed start is only logged.
                Dim pro = New System.Diagnostics.Process
                pro.StartInfo.FileName = strPath + "\RALNOLINOrderELF.exe"
                pro.Start()
            Catch ex As Exception
                Debug.Print("啟動程式出現非預期錯誤")
            End Try

        Else
            MsgBox("找不到更新檔案，請重新執行下單機更新功能。", vbOKOnly, "更新訊息")
        End If

        'https://msdn.microsoft.com/en-us/library/system.environment.exitcode(v=vs.110).aspx
        'Stop Process according Environment.ExitCode
        Environment.Exit(ExitCode)

    End Sub
End Class
