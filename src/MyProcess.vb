' Ends processes by name: FindProcessByName collects the IDs of matching processes, and
' KillProcessByName kills and awaits each one still running. The comparison ignores case. A
' failure on one process is logged and the loop goes on.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Security
Imports System.Environment
Imports Microsoft.Win32
Imports System.Diagnostics


Module MyProcess
    Public Sub KillProcessByName(ByVal strName As String)
        Dim arrProID() As Integer '宣告用來存放目標程序Id的陣列

        '將目標程序Id一一加入ID陣列中 
        FindProcessByName(strName, arrProID)
        '如果arrProID是Nothing，則直接離開 
        If IsNothing(arrProID) Then
            Exit Sub
        End If

        '如果ID陣列中有數值，則結束所有同名程序 
        For i As Integer = 0 To UBound(arrProID)
            Try
                Dim pro As Process = Process.GetProcessById(arrProID(i)) '取得ID值對應的程序資訊實體 

                If pro.HasExited = False Then '如果程序尚未退出，就結束程序 
                    pro.Kill()
                    ' Kill only starts the ending; the file stays locked until the process has exited.
                    pro.WaitForExit()
                Else
                    Debug.Print("已結束該程式")
                End If
                pro.Close()
            Catch ex As Exception
                Debug.Print("無法結束該程式或該程式已不存在!")
            Finally
            End Try

        Next

    End Sub

    ''' <summary>
    ''' New IDs are appended after any entries already in the array; if it arrives as Nothing and
    ''' nothing matches, it stays Nothing.
    ''' </summary>
    Public Sub FindProcessByName(ByVal strName As String, ByRef arrFindProID() As Integer)
        '將摘取個條件相符合程序的ID加入arrFindProID陣列中 
        On Error Resume Next

        Dim i As Integer

        If Not IsNothing(arrFindProID) Then
            i = UBound(arrFindProID) + 1
        Else
            i = 0
        End If

        '針對所有的應用程式名稱 ，不論大小寫一一比對。 
        For Each procTemp As Process In Process.GetProcesses()
            If UCase(procTemp.ProcessName) = UCase(strName) Then
                ReDim Preserve arrFindProID(i)
                arrFindProID(i) = procTemp.Id
                i += 1
            End If
            ' Each Process object is closed whether it matched or not; only its Id is kept.
            procTemp.Close()
        Next

    End Sub


End Module
