' Stand-in for RALNOLINOrderELF, the order program that ValviDor updates, which is not to be had here.
' It only stays running until it is ended, so that ValviDor has a process to end and a file to replace.
Module Program
    Sub Main()
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub
End Module
