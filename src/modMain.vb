''' <summary>
''' Runs frmMain as the application's message loop, and ResetPocketPC sends KernelIoControl a reboot
''' control code built by CTL_CODE, with no input or output buffers.
''' </summary>
Module modMain

    Private Const FILE_DEVICE_HAL As Integer = &H101
    Private Const METHOD_BUFFERED As Integer = 0
    Private Const FILE_ANY_ACCESS As Integer = 0
    Private ReadOnly IOCTL_HAL_REBOOT As Integer = CTL_CODE(FILE_DEVICE_HAL, 15, METHOD_BUFFERED, FILE_ANY_ACCESS)

    Public Sub Main()
        Application.Run(New frmMain)
    End Sub

    Private Function CTL_CODE(ByVal DeviceType As Integer, ByVal FunctionCode As Integer, ByVal Method As Integer, ByVal Access As Integer) As Integer
        ' Device 0x101, function 15 and two zeros pack to 0x1010000 Or 0x3C, which is 0x101003C.
        Return (DeviceType << 16) Or (Access << 14) Or (FunctionCode << 2) Or Method
    End Function

    ''' <summary>
    ''' Asks the device's kernel to restart, so that a saved list takes effect.
    ''' </summary>
    Public Sub ResetPocketPC()
        KernelIoControl(IOCTL_HAL_REBOOT, IntPtr.Zero, 0, IntPtr.Zero, 0, 0)
    End Sub
End Module
