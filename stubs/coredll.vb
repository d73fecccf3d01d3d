' Stand-in for the Pocket PC's coredll.dll, which is not on this machine: its one call that
' modMain makes only says on standard output that the device would reset, and resets nothing.
Module coredll

    Public Function KernelIoControl(ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal lpOutBuf As IntPtr, ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Boolean
        Console.WriteLine("coredll stand-in: the device would reset now (KernelIoControl &H" & Hex(dwIoControlCode) & ")")
        Return True
    End Function
End Module
