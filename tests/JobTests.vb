Imports System.IO

''' <summary>One test for each job of the program, through its main form.</summary>
Public Class JobTests
    Inherits Devices

    <Fact>
    Public Sub StartMakesTheMainFormWithModesAndTrayIconHiddenInTheTray()
        Dim application As Global.USBConverter.My.MyApplication = Global.USBConverter.My.MyProject.Application
        ' OnCreateMainForm is non-public; invoking it sets MainForm the way program startup does.
        Run(application, "OnCreateMainForm")
        Dim mainForm As Object = application.GetType().GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(application)
        Assert.IsType(Of FrmSetGPIO)(mainForm)
        ' This form was not made through Start, so the fixture will not dispose it; it is disposed
        ' here.
        mainForm.Dispose()

        Dim form As FrmSetGPIO = Start()

        Dim modes As String() = {"RS485 2 wire", "RS422 4 wire", "RS232"}
        Assert.Equal(modes, Listed(form.cmbGPIO.Items))
        Assert.Equal(modes, Listed(form.TScmbGPIO.Items))
        Assert.NotNull(form.nfyTrayIcon.Icon)
        Assert.Equal("USB to Serial Converter Software Running", form.nfyTrayIcon.BalloonTipText)
        ' Though Show was called, the form stays hidden and lives only in the tray.
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub ScanRestoresStoredModesRecordsNewConvertersAndSkipsOtherPorts()
        Dim known As String = Plug(Converter, "K100")
        Dim fresh As String = Plug("USB Serial Port", "GICUSB200")
        Dim other As String = Plug("USB to UART Bridge", "O300")
        ' Stores mode 8 for K100 before the scan, so the scan has a recorded mode to restore.
        XmlEditing.XMLValue(RegFile, "K100", known) = "8"

        Dim form As FrmSetGPIO = Start()

        ' Latch 15 with mode 8 gives 11: the two bits under mask 12 are replaced by 8, and the
        ' bits outside it stay as they were.
        Assert.Equal(11, Latch(known))
        ' GICUSB200 does not carry the Converter product string, yet it is expected to get the
        ' default mode as a new converter: latch 15 becomes 3, recorded as "0".
        Assert.Equal(3, Latch(fresh))
        Assert.Equal(15, Latch(other))
        Assert.Equal("0", XmlEditing.XMLValue(RegFile, "GICUSB200", fresh))
        ' The test does not fix the listing order: the items are reordered with fresh first before
        ' comparing, and other must be absent.
        Assert.Equal({fresh, known}, Listed(form.cmbDevice.Items).OrderByDescending(Function(port) port = fresh))
        Assert.Equal(Listed(form.cmbDevice.Items), Listed(form.TScmbDevice.Items))
    End Sub

    <Fact>
    Public Sub SelectingADeviceShowsItsSerialStatusAndStoredMode()
        Plug(Converter, "A1")
        Dim port As String = Plug(Converter, "GICUSB42")
        XmlEditing.XMLValue(RegFile, "GICUSB42", port) = "12"
        Dim form As FrmSetGPIO = Start()

        ' A selection made in the tray combo box must carry over to the window's combo box and
        ' fill in the device's details.
        form.TScmbDevice.SelectedIndex = Listed(form.cmbDevice.Items).ToList.IndexOf(port)

        Assert.Equal(port, form.cmbDevice.Text)
        ' The serial is shown without its GICUSB prefix: GICUSB42 gives 42.
        Assert.Equal("42", form.lblSerialNum.Text)
        Assert.Equal("42", form.tsDevSerNo.Text)
        Assert.Equal(port + " " + form.ResrcF.GetString("resActivePort"), form.lblErrorMessage.Text)
        Assert.Equal(Color.Green, form.lblReadfrmfile.BackColor)
        ' Stored mode 12 shows as index 2, RS232, and stays editable.
        Assert.Equal(2, form.cmbGPIO.SelectedIndex)
        Assert.True(form.cmbGPIO.Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingAModeInTheTrayMenuMirrorsItAndEnablesApply()
        Plug(Converter, "A1")
        Dim form As FrmSetGPIO = Start()
        ' Both Apply buttons are switched off first, so the assertions see the mode change switch
        ' them back on.
        form.btnApply.Enabled = False
        form.TSbtnApply.Enabled = False

        form.TScmbGPIO.SelectedIndex = 1

        Assert.Equal(1, form.cmbGPIO.SelectedIndex)
        Assert.True(form.btnApply.Enabled)
        Assert.True(form.TSbtnApply.Enabled)
    End Sub

    <Fact>
    Public Sub ApplyWritesTheModeToTheLatchAndTheFile()
        Dim port As String = Plug(Converter, "A1")
        Dim form As FrmSetGPIO = Start()

        form.cmbGPIO.SelectedIndex = 1
        Run(form, "btnApply_Click", form.btnApply, EventArgs.Empty)

        ' RS422, index 1, turns latch 15 into 11 and is recorded as "8", the latch bits under mask
        ' 12.
        Assert.Equal(11, Latch(port))
        Assert.Equal("8", XmlEditing.XMLValue(RegFile, "A1", port))
        Assert.False(form.btnApply.Enabled)
    End Sub

    <Fact>
    Public Sub DefaultModeMenuSavesTheModeForTheNextNewConverter()
        Plug(Converter, "A1")
        Dim form As FrmSetGPIO = Start()

        Run(form, "RS232ToolStripMenuItem_Click", form.RS232ToolStripMenuItem, EventArgs.Empty)

        Assert.True(form.RS232ToolStripMenuItem.Checked)
        Assert.False(form.RS4852WireToolStripMenuItem.Checked)
        ' The default file now holds ModeSetting 0 for RS232, where the fixture had written 1.
        Assert.Contains("<ModeSetting>0</ModeSetting>", File.ReadAllText(DefaultModeFile))
        Assert.Equal(2, form.cmbGPIO.SelectedIndex)
        Assert.Equal(2, form.TScmbGPIO.SelectedIndex)

        ' The new converter starts at latch 0, so the default shows plainly: setting the bits
        ' under mask 12 gives 12.
        Dim fresh As String = Plug(Converter, "B2", 0)
        Run(form, "btnrefresh_Click", form.btnrefresh, EventArgs.Empty)
        Assert.Equal(12, Latch(fresh))
    End Sub

    <Fact>
    Public Sub RemovalMessageSetsThePortOfAnUnpluggedConverterToZero()
        Dim stays As String = Plug(Converter, "A1")
        Dim leaves As String = Plug(Converter, "B2")
        Dim form As FrmSetGPIO = Start()

        Unplug(leaves)
        ' WndProc is protected, so the removal message is delivered by reflection instead of a
        ' real unplug event.
        Run(form, "WndProc", Message.Create(form.Handle, 537, New IntPtr(32772), IntPtr.Zero))

        Assert.Equal({stays}, Listed(form.cmbDevice.Items))
        ' The removed converter keeps its entry in RegDevices.xml with Port "0", and the one still
        ' plugged keeps its port.
        Assert.Equal("0", Recorded("GIC_B2", "Port"))
        Assert.Equal(stays, Recorded("GIC_A1", "Port"))
    End Sub

    <Fact>
    Public Sub DoubleClickOnTheTrayIconRestoresTheWindowCentred()
        Dim form As FrmSetGPIO = Start()
        form.Location = Point.Empty

        Run(form, "nfyTrayIcon_MouseDoubleClick", form.nfyTrayIcon, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))

        Assert.True(form.Visible)
        Assert.Equal(FormWindowState.Normal, form.WindowState)
        Dim screen As Rectangle = Windows.Forms.Screen.PrimaryScreen.Bounds
        ' The expected position is half the primary screen minus half the form, rounded by CInt: a
        ' 1920×1080 screen and a 300×200 form give (810, 440).
        Assert.Equal(New Point(CInt(screen.Right / 2 - form.Width / 2), CInt(screen.Bottom / 2 - form.Height / 2)), form.Location)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowHidesItToTheTray()
        Dim form As FrmSetGPIO = Start()
        form.Visible = True
        form.btnApply.Enabled = False
        form.TSbtnApply.Enabled = False

        ' Closing must hide the form rather than dispose it, so it stays usable from the tray.
        form.Close()

        Assert.False(form.IsDisposed)
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub HelpContentsOpensTheHelpFileBesideTheProgram()
        Dim form As FrmSetGPIO = Start()
        Dim viewer As String = Path.Combine(Folder, "viewer")
        WriteRecorder(viewer)
        ' The environment variable names the recorder as the help viewer, so Started can read back
        ' what was launched.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)

        Run(form, "ContentsToolStripMenuItem_Click", form.ContentsToolStripMenuItem, EventArgs.Empty)

        Assert.Equal(viewer + " " + Path.Combine(Application.StartupPath, "USBConverter.htm"), Started())
    End Sub

    <Fact>
    Public Sub InstallUSBDriversShowsTheNoticeThenStartsTheInstaller()
        Dim form As FrmSetGPIO = Start()
        Dim driverFolder As String = Path.Combine(Application.StartupPath, "Custom USB Driver")
        Assert.False(Directory.Exists(driverFolder))
        Directory.CreateDirectory(driverFolder)
        Dim notices As New List(Of String)
        ' The notice is a modal message box that blocks the handler; this timer ticks inside its
        ' message loop, records each open message box's caption and closes it.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(open) open.GetType.Name = "MessageBoxForm").ToList()
                                        notices.Add(box.Text)
                                        box.Close()
                                    Next
                                End Sub
        Try
            WriteRecorder(Path.Combine(driverFolder, "USBDriverSetup.exe"))
            closer.Start()

            Run(form, "DriverForV60ToolStripMenuItem_Click", form.DriverForV60ToolStripMenuItem, EventArgs.Empty)

            Assert.Equal({form.ResrcF.GetString("resDeviceProductString")}, notices)
            ' The installer is started from the Custom USB Driver folder beside the program, with
            ' no arguments.
            Assert.Equal(Path.Combine(driverFolder, "USBDriverSetup.exe"), Started())
        Finally
            closer.Dispose()
            Directory.Delete(driverFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutWindow()
        Dim form As FrmSetGPIO = Start()

        Run(form, "AboutToolStripMenuItem_Click", form.AboutToolStripMenuItem, EventArgs.Empty)

        ' Single fails unless exactly one About window is open.
        Dim about As Form = Application.OpenForms.OfType(Of frmAbout).Single()
        Assert.True(about.Visible)
        about.Close()
    End Sub
End Class
