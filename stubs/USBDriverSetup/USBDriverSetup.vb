''' <summary>
''' Stand-in for the USB driver installer that Install USB Drivers starts (resNameofExecutable). The
''' real installer and its driver are not to be had here: this one says what it is and ends.
''' </summary>
Module USBDriverSetup
    Sub Main()
        MsgBox("Stand-in for the USB driver installer: no driver is installed.", MsgBoxStyle.Information, "USB Driver Setup")
    End Sub
End Module
