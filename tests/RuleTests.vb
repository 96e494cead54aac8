Imports System.IO

''' <summary>The rules the jobs rest on: the RegDevices.xml file, busy ports, modes and defaults.</summary>
Public Class RuleTests
    Inherits Devices

    <Fact>
    Public Sub XMLValueWritesANewFileThenUpdatesAndAppendsDevices()
        ' With no RegDevices.xml, reading any device returns Nothing.
        Assert.Null(XmlEditing.XMLValue(RegFile, "GICUSB7", "/dev/ttyUSB1"))

        XmlEditing.XMLValue(RegFile, "GICUSB7", "/dev/ttyUSB1") = "8"
        Assert.Equal("8", XmlEditing.XMLValue(RegFile, "GICUSB7", "/dev/ttyUSB1"))

        ' The same serial on a new port updates that entry's port and mode rather than adding one,
        ' while B2 is appended.
        XmlEditing.XMLValue(RegFile, "GICUSB7", "/dev/ttyUSB2") = "12"
        XmlEditing.XMLValue(RegFile, "B2", "/dev/ttyUSB3") = "0"

        ' Nodes are named GIC_ plus the serial without its GICUSB prefix: GICUSB7 becomes GIC_7,
        ' and B2 becomes GIC_B2.
        Assert.Equal("12", Recorded("GIC_7", "Mode"))
        Assert.Equal("/dev/ttyUSB2", Recorded("GIC_7", "Port"))
        Assert.Equal("/dev/ttyUSB3", Recorded("GIC_B2", "Port"))
        Assert.Equal(2, XmlEditing.ReadXML(RegFile).Count)
    End Sub

    <Fact>
    Public Sub XMLValueRebuildsAFileThatIsNoXml()
        File.WriteAllText(RegFile, "not xml")
        ' A file that is not XML reads as Nothing, and the next write replaces it with a valid
        ' file.
        Assert.Null(XmlEditing.XMLValue(RegFile, "A1", "/dev/ttyUSB1"))

        XmlEditing.XMLValue(RegFile, "A1", "/dev/ttyUSB1") = "8"

        Assert.Equal("8", XmlEditing.XMLValue(RegFile, "A1", "/dev/ttyUSB1"))
    End Sub

    <Fact>
    Public Sub ReadXMLListsThePortAndShortSerialOfEveryEntry()
        Assert.Null(XmlEditing.ReadXML(RegFile))
        XmlEditing.XMLValue(RegFile, "GICUSB7", "/dev/ttyUSB1") = "8"
        XmlEditing.XMLValue(RegFile, "B2", "/dev/ttyUSB2") = "0"

        Dim entries As List(Of FrmSetGPIO.PortData) = XmlEditing.ReadXML(RegFile)

        ' ToString gives an entry's port, and Value gives its short serial.
        Assert.Equal({"/dev/ttyUSB1 7", "/dev/ttyUSB2 B2"}, entries.Select(Function(entry) entry.ToString + " " + entry.Value))
    End Sub

    <Fact>
    Public Sub APortHeldByAnotherProgramIsListedLastWithItsStoredModeReadOnly()
        Dim held As String = Plug(Converter, "A1")
        Dim free As String = Plug(Converter, "B2")
        XmlEditing.XMLValue(RegFile, "A1", held) = "8"
        Dim form As FrmSetGPIO = Start()
        ' Opening the port with share mode 0 holds it exclusively, as another program would.
        Dim other As Integer = CP210x_APIs.CreateFile("\\.\" + held, CP210x_APIs.GENERIC_READ Or CP210x_APIs.GENERIC_WRITE, 0, IntPtr.Zero, CP210x_APIs.OPEN_EXISTING, CP210x_APIs.FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)
        Try
            Run(form, "btnrefresh_Click", form.btnrefresh, EventArgs.Empty)
            Assert.Equal({free, held}, Listed(form.cmbDevice.Items))

            form.cmbDevice.SelectedIndex = 1

            Assert.Equal(Color.Orange, form.lblReadfrmfile.BackColor)
            Assert.Equal(held + " " + form.ResrcF.GetString("resReadfromFile"), form.lblErrorMessage.Text)
            ' The stored mode 8 shows as index 1 but can be neither changed nor applied.
            Assert.Equal(1, form.cmbGPIO.SelectedIndex)
            Assert.False(form.cmbGPIO.Enabled)
            Assert.False(form.btnApply.Enabled)
        Finally
            ' The handle is closed even when an assertion fails, so later tests find the port
            ' free.
            CP210x_APIs.CP210x_Close(other)
        End Try
    End Sub

    <Theory>
    <InlineData(0, 0)>
    <InlineData(8, 1)>
    <InlineData(12, 2)>
    <InlineData(15, 2)>
    Public Sub SetValueShowsTheModeOfTheLatchBitsUnderMask12(ByVal latch As Integer, ByVal index As Integer)
        Dim form As FrmSetGPIO = Start()

        ' Only the latch bits under mask 12 decide the mode: 15 And 12 = 12, so index 2, the same
        ' as for 12.
        Run(form, "SetValue", CByte(latch), False)

        Assert.Equal(index, form.cmbGPIO.SelectedIndex)
        Assert.Equal(index, form.TScmbGPIO.SelectedIndex)
        Assert.False(form.cmbGPIO.Enabled)
    End Sub

    <Fact>
    Public Sub StartSetsThePortOfARecordedConverterThatIsNotConnectedToZero()
        Dim port As String = Plug(Converter, "A1")
        ' The record names port 89, below the 90 and up where devices are plugged, so nothing is
        ' connected there.
        XmlEditing.XMLValue(RegFile, "GICUSB9", "/dev/ttyUSB89") = "8"

        Start()

        Assert.Equal("0", Recorded("GIC_9", "Port"))
        Assert.Equal(port, Recorded("GIC_A1", "Port"))
    End Sub

    <Fact>
    Public Sub WithoutDefaultModeXmlANewConverterGetsRS485()
        File.Delete(DefaultModeFile)
        Dim port As String = Plug(Converter, "A1")

        Dim form As FrmSetGPIO = Start()

        ' With no default file the new converter gets RS485: latch 15 loses its bits under mask 12
        ' and becomes 3.
        Assert.Equal(3, Latch(port))
        Assert.True(form.RS4852WireToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub ScanWithoutAConverterSaysSo()
        Plug("USB to UART Bridge", "O300")

        Dim form As FrmSetGPIO = Start()

        ' A device without the converter product string is not listed, and the status reports that
        ' no converter was found.
        Assert.Empty(Listed(form.cmbDevice.Items))
        Assert.Equal(form.ResrcF.GetString("resNoConverterFound"), form.lblErrorMessage.Text)
    End Sub
End Class
