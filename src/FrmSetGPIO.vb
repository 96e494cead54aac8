#Region "Imports"
Imports System.IO
#End Region

Public Class FrmSetGPIO
#Region "Variable declaration"
    Private imNumOfDEvices As Integer = 0
    Private btmGPIOSet As Byte = 0                                                      'Sets the value for Setting Gpio state
    Private imStringLength As Integer
    Private strmSelectedDevice As String = ""                                           'String to store the name of port name associated with the selected combo box value for setting the gpio
    Private lmPortSettings As New List(Of PortSettings)                                 'Gpio settings,based on these option one can change the communication mode
    Private imPriviousNoOfDev As Integer = 0
#Region "Register"
    Private Const RS485_MODE As Integer = 1
    Private Const RS232_MODE As Integer = 0
    Private Const RS422_MODE As Integer = 2
#End Region
    Private imPrvUSBConverterCount As Integer = 0
    Private FormLoadCom As Boolean = False
    Private imInitialWidth As Integer = 409
    Private imInitialHeight As Integer = 241
    Public ResrcF As New System.Resources.ResourceManager("USBConverter.Strings", GetType(FrmSetGPIO).Assembly)
    'Making a single instance so that at any given time there's only one instance of the program running
    Private lsmFreeUSBConverter As New List(Of PortData)                                 'this list will give us the name of ports without serial number. We will use this list to display all the convcerter connected to the system
    Private strgCommPort As String                                                       'We follow <PortName>-<Serial Number> as NAME
    Private lsmBusyPorts As New List(Of PortData)                                        'This list will give us the name of ports with non null serial number. We will display these ports in red color indicating those are busy ports
    Private strmFilePath As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml"
    ''' <summary>
    ''' Every resource lookup passes this culture, so the interface text does not follow the user's
    ''' culture settings.
    ''' </summary>
    Public objculture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
    Private imDefaultMode As Integer = 0
#End Region

#Region "Subprocedures/Functions"

#Region "Sub LoadComModeCombos()" 'loads the communication modes into the selection combo box.
    Private Sub LoadComModeCombos()
        Try
            ' Both combos receive the same PortSettings objects, which lets their
            ' SelectedIndexChanged handlers mirror each other by item.
            TScmbGPIO.Items.AddRange(lmPortSettings.ToArray()) 'Addding the items to combo box.
            cmbGPIO.Items.AddRange(lmPortSettings.ToArray())
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub

#End Region

#Region "Sub WndProc(ByRef m As System.Windows.Forms.Message)" 'We will use windows message to detect any new hadrware connection
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg                                   'select case to manage the list of devices based on device add/windows exit message
            ' 537 is the Windows device-change message; 32768 is its arrival code and 32772 its
            ' remove-complete code. Both codes rescan the ports, and only removal also prunes the
            ' XML file.
            Case 537
                If m.WParam = CType(32772, IntPtr) Or m.WParam = CType(32768, IntPtr) Then
                    'We will detect following conditions in curent subprocedure
                    '1. If new usb serial converter is connected 
                    '2. If any device is removed
                    'Primary thing we need to do is to load combos again
                    LoadDeviceCombos()
                End If
                If m.WParam = CType(32772, IntPtr) Then                'Message from removal of any device
                    UpdateXML(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml")
                End If
        End Select
        ' Base processing must still run for every message, the device-change ones included.
        MyBase.WndProc(m)
    End Sub
#End Region

#Region "Sub LoadDeviceCombos()" 'Loads the devices in device list combo box
    ''' <summary>
    ''' Rescans every serial port, restores each known converter's stored mode to the hardware,
    ''' records new converters with the default mode and rebuilds the combos. It runs at start-up,
    ''' on device arrival or removal, on Refresh and on every resize.
    ''' </summary>
    Private Sub LoadDeviceCombos()
        Try
            Dim bmInitialTime As Boolean = False
            Dim ComPortList() As String = IO.Ports.SerialPort.GetPortNames()    'Get all the port
            ' The default is reread on every scan, so a change made from the menu applies to the
            ' next new device.
            imDefaultMode = ReadXMLData()
            SetDefaultSettingSavedAsPrevious()
            lblSerialNum.Text = ""
            lsmFreeUSBConverter.Clear()
            cmbDevice.Items.Clear()
            TScmbDevice.Items.Clear()
            ' Clearing and disabling the mode combos also turns Apply off, through
            ' cmbGPIO_EnabledChanged.
            cmbGPIO.SelectedIndex = -1
            TScmbGPIO.SelectedIndex = -1
            cmbGPIO.Enabled = False
            TScmbGPIO.Enabled = False
            If ComPortList.Count > 0 Then                                                        'If number of com port in the list is more than 0
                ' A nonzero return from the device count call skips the scan entirely and leaves
                ' both device lists empty, with no message.
                If CP210x_APIs.CP210x_GetNumDevices(imNumOfDEvices) = CP210x_APIs.CP210x_SUCCESS Then
                    For Each CommPorts As String In ComPortList                                 'for each com port
                        strgCommPort = CommPorts
                        ' Share mode 0 asks for exclusive access, so the open returns -1 while
                        ' another program holds the port. Such a port is left out of the free list
                        ' and can only show up as a busy port taken from the XML file. The other
                        ' arguments ask for read and write access to an existing device.
                        CP210x_APIs.hUSBDevice = CP210x_APIs.CreateFile("\\.\" + CommPorts, CP210x_APIs.GENERIC_READ Or CP210x_APIs.GENERIC_WRITE, 0, IntPtr.Zero, CP210x_APIs.OPEN_EXISTING, CP210x_APIs.FILE_ATTRIBUTE_NORMAL, IntPtr.Zero) 'Get the handle to the devices
                        If (CP210x_APIs.hUSBDevice <> -1) Then                          'if handle is valid 
                            If (CP210x_APIs.CP210xRT_GetDeviceProductString(CP210x_APIs.hUSBDevice, CP210x_APIs.CP21x_PRODUCT_STRING, imStringLength, True) = CP210x_APIs.CP210x_SUCCESS) Then 'Get the product string from the converter
                                ' The product string must be cut here, before the serial-number
                                ' call below overwrites imStringLength with the serial's length.
                                Dim ProductString As String = CP210x_APIs.CP21x_PRODUCT_STRING.Substring(0, imStringLength)
                                CP210x_APIs.CP210xRT_GetDeviceSerialNumber(CP210x_APIs.hUSBDevice, CP210x_APIs.CP21x_SERIAL_STRING, imStringLength, True)  'Get the serial number of the converter
                                ' A port counts as a converter when its product string matches the
                                ' resource text or its serial contains "GICUSB". Any other port is
                                ' skipped, but its handle is still closed below.
                                If ProductString = ResrcF.GetString("resConverterString", objculture) Or CP210x_APIs.CP21x_SERIAL_STRING.Contains("GICUSB") Then
                                    CP210x_APIs.CP210xRT_GetDeviceSerialNumber(CP210x_APIs.hUSBDevice, CP210x_APIs.CP21x_SERIAL_STRING, imStringLength, True)
                                    ProductString = CP210x_APIs.CP21x_SERIAL_STRING.Substring(0, imStringLength)
                                    lsmFreeUSBConverter.Add(New PortData(CommPorts, ProductString))         'Add to free list
                                    If XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", ProductString, strgCommPort) IsNot Nothing Then 'if there's an entry for this perticular device in the xml file, then we read the value from the xml file and set the device to that mode    
                                        btmGPIOSet = Convert.ToByte(XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", ProductString, strgCommPort))
                                        ' Mask 12 selects bits 2 and 3, the same bits SetValue
                                        ' reads back.
                                        CP210x_APIs.CP210xRT_WriteLatch(CP210x_APIs.hUSBDevice, 12, btmGPIOSet)
                                        Debug.Print(Now.ToString + ResrcF.GetString("resModeWrite", objculture))
                                    Else
                                        bmInitialTime = True                                                                        'Incase no xml file is not present, then we will read the value of the gpio from the device
                                        ' The value read here is replaced in every branch below,
                                        ' so a device with no stored entry always gets the default
                                        ' mode, not its current latch state.
                                        CP210x_APIs.CP210xRT_ReadLatch(CP210x_APIs.hUSBDevice, btmGPIOSet)
                                        ' The default-mode numbers (0 = RS232, 1 = RS485, 2 =
                                        ' RS422) are neither latch values nor combo indices. This
                                        ' block turns them into latch bytes 12, 0 and 8. Any other
                                        ' value falls to RS485 and checks its menu item, including
                                        ' the -1 that ReadXMLData returns on failure.
                                        If imDefaultMode = RS232_MODE Then
                                            btmGPIOSet = CP210x_APIs.SET_RS232
                                        ElseIf imDefaultMode = RS485_MODE Then
                                            btmGPIOSet = CP210x_APIs.SET_RS485
                                        ElseIf imDefaultMode = RS422_MODE Then
                                            btmGPIOSet = CP210x_APIs.SET_RS422
                                        Else
                                            RS4852WireToolStripMenuItem.Checked = True
                                            RS232ToolStripMenuItem.Checked = False
                                            RS4224WireToolStripMenuItem.Checked = False
                                            btmGPIOSet = CP210x_APIs.SET_RS485
                                        End If
                                        CP210x_APIs.CP210xRT_WriteLatch(CP210x_APIs.hUSBDevice, 12, btmGPIOSet)
                                        XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", ProductString, strgCommPort) = CStr(btmGPIOSet)
                                        Debug.Print(Now.ToString + ResrcF.GetString("resModeRead", objculture))
                                    End If
                                    XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", ProductString, strgCommPort) = CStr(btmGPIOSet)
                                End If
                            End If
                            CP210x_APIs.CP210x_Close(CP210x_APIs.hUSBDevice)                                                        'Close the device
                        End If
                    Next
                    UpdateComboBox()
                End If
            Else
                lblReadfrmfile.BackColor = Color.Red                                                            'If there's no port, then we diaplay No port connected in the error message label
                lblErrorMessage.Text = ResrcF.GetString("resNoPortFound", objculture)
            End If
            ' Set when at least one converter had no stored mode, so the window is shown for the
            ' new device.
            If bmInitialTime Then                                                           'Initial time retention of last settings showing soft on taskbar
                Me.Visible = True
                Me.WindowState = FormWindowState.Normal
            End If
            imPrvUSBConverterCount = cmbDevice.Items.Count
            imPriviousNoOfDev = imNumOfDEvices
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try

    End Sub
#End Region

#Region "Sub SetValue(ByVal btmValue As Byte, ByVal SetEnable As Boolean)" 'This sub will check the current gpio settings and varify with our default ones and routine with proper communication mode selected
    Private Sub SetValue(ByVal btmValue As Byte, ByVal SetEnable As Boolean)
        Try
            ' The latch byte uses bits 2 and 3 only (mask &HC). The stored values are 0 for RS485,
            ' 8 for RS422 and 12 for RS232. They become combo indices 0, 1 and 2, which only match
            ' while FrmSetGPIO_Load fills the mode combos in that order.
            btmValue = btmValue And &HC                                                         'How the value which we want is stored: 
                                                                                                '1. High+High=Not possible so we reached at conclusion that its RS232 mode
                                                                                                '2. Low+High=RS422 and High signal of RS232 is not required in RS422 so we will display RS2222 mode
                                                                                                '3. Low+Low=This will in RS485 mode and high signal of RS232 is not requirec in RS485 mode
            If btmValue = CP210x_APIs.SET_RS485 Then
                btmValue = 0
            ElseIf btmValue = CP210x_APIs.SET_RS422 Then
                btmValue = 1
            ElseIf btmValue = CP210x_APIs.SET_RS232 Then
                btmValue = 2
            End If
            ' Setting the index raises the mode combos' SelectedIndexChanged, which turns Apply
            ' on. The Enabled lines below run after it, so for a port that could not be opened
            ' Apply ends up off again.
            TScmbGPIO.SelectedIndex = btmValue                                                  'This will show the communication mode in the combo box           
            cmbGPIO.SelectedIndex = btmValue
            TScmbGPIO.Enabled = SetEnable
            cmbGPIO.Enabled = SetEnable
            btnApply.Enabled = SetEnable
            TSbtnApply.Enabled = SetEnable
            ApplySaveToolStripMenuItem.Enabled = SetEnable
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region

#Region "Public Sub UpdateComboBox()" 'Calling this below sub(Sub UpdateXML(ByVal strmXMLFilePath As String)) will update the name
    ''' <summary>
    ''' Rebuilds both device combos: converters that could be opened first, then ports named in the
    ''' XML file that exist but could not be opened.
    ''' </summary>
    Public Sub UpdateComboBox()                                                             '--Update the name of all available ports in the XML file
        Try
            Dim lmBusyBehindPorts As List(Of PortData)
            lmBusyBehindPorts = XmlEditing.ReadXML(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml") ' Read all the entries of the file
            lblSerialNum.Text = ""
            lsmBusyPorts.Clear()
            cmbDevice.Items.Clear()
            TScmbDevice.Items.Clear()
            cmbGPIO.SelectedIndex = -1
            TScmbGPIO.SelectedIndex = -1
            cmbGPIO.Enabled = False
            TScmbGPIO.Enabled = False
            ' When the XML file yields no list, only converters that could be opened are shown.
            If lmBusyBehindPorts IsNot Nothing Then
                ' After these loops the set holds the system ports that are not free converters,
                ' mostly ports another program has open. A free converter whose port is missing
                ' from the system list is also left in the set.
                Dim HS As HashSet(Of String) = New HashSet(Of String)()                 'The hash map will remove and Add all the Com ports, which are present in the system.
                Dim imVar As Integer = 0                                                'So at last we will get the ports, which are not conected
                Dim ComPortList() As String = IO.Ports.SerialPort.GetPortNames()        'Get all the busy and free ports of the system
                While imVar < ComPortList.Length
                    HS.Add(ComPortList(imVar))
                    imVar = imVar + 1
                End While
                For imVar = 0 To lsmFreeUSBConverter.Count - 1                          'We will search for a new available converter into the busy port list and add the converters which are not in list to this, these ports are not availble in the system
                    If Not HS.Add(lsmFreeUSBConverter(imVar).ToString) Then             'Rather than free serial list from the system we will go for hash function as conversion along with old busy port will take time because the value in struct changes for
                        HS.Remove(lsmFreeUSBConverter(imVar).ToString)                  'each name
                    End If
                Next
                lsmBusyPorts.Clear()
                ' A port listed in the XML under several serials adds one busy entry per serial.
                ' Busy entries carry the serial stored in the file, not one read from the device.
                If HS.Count <> 0 Then                                                   'Now with the help of busy port list found from system, we will conmpare the serial number from xml port list and add them to the busy list
                    For imVar = 0 To HS.Count - 1
                        For imVar2 As Integer = 0 To lmBusyBehindPorts.Count - 1
                            If (lmBusyBehindPorts(imVar2).ToString = HS.ElementAtOrDefault(imVar)) Then
                                lsmBusyPorts.Add(New PortData(lmBusyBehindPorts(imVar2).ToString, lmBusyBehindPorts(imVar2).Value))
                            End If
                        Next
                    Next
                End If
                If lsmFreeUSBConverter.Count <> 0 Then                                  'getting busy and free port, Now we will add all the available converters one by one.
                    For imVar = 0 To lsmFreeUSBConverter.Count - 1
                        cmbDevice.Items.Add(lsmFreeUSBConverter(imVar))                 'Free ports will be added first
                        TScmbDevice.Items.Add(lsmFreeUSBConverter(imVar))
                    Next
                End If
                If lsmBusyPorts.Count <> 0 Then
                    For imVar = 0 To lsmBusyPorts.Count - 1
                        cmbDevice.Items.Add(lsmBusyPorts(imVar))                        'Busy port will be added in the end
                        TScmbDevice.Items.Add(lsmBusyPorts(imVar))
                    Next
                End If
            Else
                If lsmFreeUSBConverter.Count <> 0 Then                                  'incase program run 1st time or there is no "xml file run first time
                    For imVar = 0 To lsmFreeUSBConverter.Count - 1
                        cmbDevice.Items.Add(lsmFreeUSBConverter(imVar))
                        TScmbDevice.Items.Add(lsmFreeUSBConverter(imVar))
                    Next
                End If
            End If
            If cmbDevice.Items.Count > 0 Then
                ' Selecting the first entry raises cmbDevice_SelectedIndexChanged, which loads
                ' that device's stored mode into the mode combos.
                cmbDevice.SelectedIndex = 0                                             'Showing something on combo box 
                TScmbDevice.SelectedIndex = 0
                cmbGPIO.Enabled = True
                TScmbGPIO.Enabled = True
            Else
                lblReadfrmfile.BackColor = Color.Red                                    'If there's no converter, then we will display that no converter found
                lblErrorMessage.Text = ResrcF.GetString("resNoConverterFound", objculture)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region

#Region "Sub UpdateXML(ByVal strmXMLFilePath As String)" 'Update the name of all available ports in the XML file
    ''' <summary>
    ''' Builds the set of serials handed to MakeXMLZero. Example: if the file holds A, B and C and
    ''' only B is connected, the set becomes A and C and both are passed on. If the file holds A and
    ''' B while B and D are connected, the symmetric set is A and D, and only file entries in it (A)
    ''' are passed on. When no connected serial is in the file, every file entry is passed on. An
    ''' empty file passes nothing on.
    ''' </summary>
    Public Sub UpdateXML(ByVal strmXMLFilePath As String)           'We will read the xml file and updtae the entries i.e. If any examle com17_x is present in converter and its not available then set xml to 0
        Try
            Dim lmFilePortData As List(Of PortData)
            Dim strmFilterList As New List(Of String)
            Dim strmAvailableList As New List(Of String)
            Dim lmSaveToFile As New List(Of String)
            Dim bmDeleteFlag As Boolean = False
            Dim HS As HashSet(Of String)
            Dim imVar As Integer = 0
            lmFilePortData = XmlEditing.ReadXML(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml")  ' Read all the entries of the file
            If lmFilePortData IsNot Nothing Then
                For imVar = 0 To lmFilePortData.Count - 1                                                                               'We will add the xml file entries to list
                    strmFilterList.Add(lmFilePortData(imVar).Value)
                Next
                For imVar = 0 To lsmFreeUSBConverter.Count - 1
                    strmAvailableList.Add(lsmFreeUSBConverter(imVar).Value)
                Next
                HS = New HashSet(Of String)
                ' Both branches build the same symmetric set, and they differ only when some
                ' serials overlap. This branch then passes the whole set, connected serials absent
                ' from the file included, while the other branch passes only serials from the
                ' file.
                If strmFilterList.Count > strmAvailableList.Count Then
                    For imVar = 0 To strmFilterList.Count - 1                                                                           'We will serch for the entries which are present in xml file but absent in system
                        HS.Add(strmFilterList(imVar))
                    Next
                    For imVar = 0 To lsmFreeUSBConverter.Count - 1
                        If Not HS.Add(strmAvailableList(imVar)) Then
                            HS.Remove(strmAvailableList(imVar))
                            bmDeleteFlag = True
                        End If
                    Next
                    If bmDeleteFlag Then
                        ' The array has one slot more than the set; only the first HS.Count slots
                        ' are read.
                        Dim strmSerials(HS.Count) As String                                                                         'Incase of entries present in system removed many times then we just check the name entries which are present in xml file and the ports present in  system
                        HS.CopyTo(strmSerials)                                                                                      'If there's any entry present in the xml file but not in the system, then we read it and set it to 0
                        For imVar = 0 To HS.Count - 1
                            lmSaveToFile.Add(strmSerials(imVar))
                        Next
                    Else
                        For imVar = 0 To strmFilterList.Count - 1
                            lmSaveToFile.Add(strmFilterList(imVar))
                        Next
                    End If
                ElseIf strmFilterList.Count <= strmAvailableList.Count Then
                    Dim lmChangeList As New List(Of String)
                    For imVar = 0 To strmFilterList.Count - 1                                                                           'Incase both the count are zero the procedure as above or same. Code will given the entries present in system but not in the xml written file and set them to 0
                        HS.Add(strmFilterList(imVar))
                    Next
                    For imVar = 0 To lsmFreeUSBConverter.Count - 1
                        If Not HS.Add(strmAvailableList(imVar)) Then
                            HS.Remove(strmAvailableList(imVar))
                            bmDeleteFlag = True
                        End If
                    Next
                    If bmDeleteFlag Then
                        Dim strmSerials(HS.Count) As String                                                                         'Incase of entries present in system removed many times then we just check the name entries which are present in xml file and the ports present in  system
                        HS.CopyTo(strmSerials)                                                                                      'If there's any entry present in the xml file but not in the system, then we read it and set it to 0
                        For imVar = 0 To HS.Count - 1
                            lmChangeList.Add(strmSerials(imVar))
                        Next
                        strmAvailableList.Clear()
                        HS.Clear()
                        For imVar = 0 To lmChangeList.Count - 1
                            HS.Add(lmChangeList(imVar))
                        Next
                        For imVar = 0 To strmFilterList.Count - 1
                            If Not HS.Add(strmFilterList(imVar)) Then
                                strmAvailableList.Add(strmFilterList(imVar))
                            End If
                        Next
                        For imVar = 0 To strmAvailableList.Count - 1
                            lmSaveToFile.Add(strmAvailableList(imVar))
                        Next
                    Else
                        For imVar = 0 To strmFilterList.Count - 1
                            lmSaveToFile.Add(strmFilterList(imVar))
                        Next
                    End If
                End If
                For imVar = 0 To lmSaveToFile.Count - 1                                                                                 'Finally the name entries which are not needed are read and set to zero
                    XmlEditing.MakeXMLZero(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", lmSaveToFile(imVar))
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region

#End Region

#Region "Form related"

#Region "Sub FrmSetGPIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load" 'Form load 
    Private Sub FrmSetGPIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Text = ResrcF.GetString("resDeviceProductString", objculture)
            ' The order of these three entries fixes the combo indices 0, 1 and 2 that SetValue
            ' maps onto. The byte given to each is the latch value written to the device.
            lmPortSettings.Add(New PortSettings(ResrcF.GetString("res485Mode", objculture), CP210x_APIs.SET_RS485))
            lmPortSettings.Add(New PortSettings(ResrcF.GetString("res422Mode", objculture), CP210x_APIs.SET_RS422))
            lmPortSettings.Add(New PortSettings(ResrcF.GetString("res232Mode", objculture), CP210x_APIs.SET_RS232))
            nfyTrayIcon.Visible = True                                                              'Making the tray icon and popp up visible
            nfyTrayIcon.Icon = ResrcF.GetObject("USB_Converter", objculture)
            nfyTrayIcon.BalloonTipTitle = ResrcF.GetString("resDeviceProductString", objculture)
            nfyTrayIcon.BalloonTipText = ResrcF.GetString("resDeviceProductString", objculture) + " Running"
            nfyTrayIcon.Text = ResrcF.GetString("resDeviceProductString", objculture)
            Me.Icon = ResrcF.GetObject("USB_Converter", objculture)
            LoadComModeCombos()
            btnApply.Enabled = False
            TSbtnApply.Enabled = False
            ApplySaveToolStripMenuItem.Enabled = False
            ' The first scan fills the free-converter list that UpdateXML compares against, and
            ' the second rebuilds the combos from the updated file.
            LoadDeviceCombos()
            UpdateXML(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml")
            LoadDeviceCombos()
            nfyTrayIcon.ShowBalloonTip(20)
            ' Set only after the scans, so resizes during start-up do not trigger another scan.
            FormLoadCom = True
            Me.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub

#End Region

#Region "Private Sub FrmSetGPIO_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)" 'Form Closing sub'Handles Me.FormClosing
    Private Sub FrmSetGPIO_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If btnApply.Enabled Or TSbtnApply.Enabled Then
                ' The default button is No, so pressing Enter drops the pending mode. Applying
                ' from here passes btnApply as sender, so the main device combo is used.
                If (MsgBox(ResrcF.GetString("resConfirmSave", objculture), vbYesNo + vbDefaultButton2 + vbInformation, ResrcF.GetString("resDeviceProductString", objculture)) = MsgBoxResult.Yes) Then
                    btnApply_Click(btnApply, New EventArgs())
                End If
            End If
            ' Closing only hides the window to the tray; Windows shutdown and the Exit menu are
            ' the ways the program ends.
            If e.CloseReason <> CloseReason.WindowsShutDown Then
                e.Cancel = True
            End If
            Me.WindowState = FormWindowState.Minimized
            Me.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region

#Region "FrmSetGPIO_Disposed"
    Private Sub FrmSetGPIO_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' Disposing the icon removes it from the notification area when the form goes away.
        nfyTrayIcon.Dispose()
    End Sub
#End Region

#End Region

#Region "ComboBox Events"

#Region "cmbDevice_SelectedIndexChanged"
    Private Sub cmbDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDevice.SelectedIndexChanged, TScmbDevice.SelectedIndexChanged
        Try
            If TypeOf (sender) Is ComboBox Then
                ' The ComboBox test tells cmbDevice apart from TScmbDevice, which is a ToolStrip
                ' item rather than a ComboBox.
                strmSelectedDevice = CType(cmbDevice.SelectedItem, PortData).Value 'Getting the serial number from the port name from port list
                ' In a drop-down list, setting Text selects the first item with that port name.
                ' This may raise this handler once more for the other combo, and that pass sets an
                ' equal text and goes no further.
                TScmbDevice.Text = cmbDevice.Text
                lblSerialNum.Text = CType(cmbDevice.SelectedItem, PortData).Value
            Else
                strmSelectedDevice = CType(TScmbDevice.SelectedItem, PortData).Value
                cmbDevice.Text = TScmbDevice.Text
                tsDevSerNo.Text = CType(cmbDevice.SelectedItem, PortData).Value
            End If
            ' The port is opened only to test whether another program holds it. If it opens, the
            ' label is green and the mode combo enabled; if not, the label is orange and the mode
            ' from the file is shown read-only. The handle is closed below in both cases.
            CP210x_APIs.hUSBDevice = CP210x_APIs.CreateFile("\\.\" + cmbDevice.Text, CP210x_APIs.GENERIC_READ Or CP210x_APIs.GENERIC_WRITE, 0, IntPtr.Zero, CP210x_APIs.OPEN_EXISTING, CP210x_APIs.FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)
            If CP210x_APIs.hUSBDevice <> -1 Then
                lblReadfrmfile.BackColor = Color.Green
                lblErrorMessage.Text = cmbDevice.Text + " " + ResrcF.GetString("resActivePort", objculture)
            Else
                lblReadfrmfile.BackColor = Color.Orange
                lblErrorMessage.Text = cmbDevice.Text + " " + ResrcF.GetString("resReadfromFile", objculture)
            End If
            ' With no stored entry the mode combos keep the cleared selection from the last
            ' rescan.
            If XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", strmSelectedDevice, cmbDevice.Text) IsNot Nothing Then 'if there's an entry for this perticular device in the xml file, then we read the value from the xml file and set the device to that mode
                btmGPIOSet = Convert.ToByte(XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", strmSelectedDevice, cmbDevice.Text))
                SetValue(btmGPIOSet, CP210x_APIs.hUSBDevice <> -1)
            End If
            CP210x_APIs.CP210x_Close(CP210x_APIs.hUSBDevice)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#Region "cmbGPIO_EnabledChanged"
    Private Sub cmbGPIO_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGPIO.EnabledChanged, TScmbGPIO.EnabledChanged
        ' Keeps each set of Apply controls following its mode combo, so every path that disables
        ' the combos also disables Apply.
        Try
            If TypeOf (sender) Is ComboBox Then
                btnApply.Enabled = cmbGPIO.Enabled
                ApplySaveToolStripMenuItem.Enabled = cmbGPIO.Enabled
            Else
                TSbtnApply.Enabled = TScmbGPIO.Enabled

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#Region "cmbGPIO_SelectedIndexChanged"
    Private Sub cmbGPIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGPIO.SelectedIndexChanged
        Try
            ' Setting the item the other combo already holds raises no further event, so the two
            ' handlers do not loop.
            TScmbGPIO.SelectedItem = cmbGPIO.SelectedItem
            If cmbGPIO.SelectedItem IsNot Nothing Then
                btmGPIOSet = CType(cmbGPIO.SelectedItem, PortSettings).Value      'set the converter mode as selected in tyhe combo box
                btnApply.Enabled = True
                TSbtnApply.Enabled = True
                ApplySaveToolStripMenuItem.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#Region "TScmbGPIO_SelectedIndexChanged"
    Private Sub TScmbGPIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TScmbGPIO.SelectedIndexChanged
        Try
            cmbGPIO.SelectedItem = TScmbGPIO.SelectedItem
            If TScmbGPIO.SelectedItem IsNot Nothing Then
                btmGPIOSet = CType(TScmbGPIO.SelectedItem, PortSettings).Value      'set the converter mode as selected in tyhe combo box
                btnApply.Enabled = True
                TSbtnApply.Enabled = True
                ApplySaveToolStripMenuItem.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region

#End Region

#Region "Button Related"

#Region "ExitToolStripMenuItem_Click" 'Exit option on notifyicon rigth click and also in the tray menu
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSbtnExit.Click
        ' The icon is disposed before End so it is taken out of the tray.
        nfyTrayIcon.Dispose()
        End
    End Sub
#End Region

#Region "btnApply related"

#Region "Private Sub btnApply_Click"


    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click, TSbtnApply.Click
        Try
            If (cmbDevice.Text <> "") And (TScmbDevice.Text <> "") Then
                ' Only btnApply is a Button. The tray menu item and ApplySaveToolStripMenuItem
                ' both take the device from TScmbDevice.
                If TypeOf (sender) Is Button Then
                    strmSelectedDevice = CType(cmbDevice.SelectedItem, PortData).Value                                  'Get the serial number of the selected device
                Else
                    strmSelectedDevice = CType(TScmbDevice.SelectedItem, PortData).Value                                'Get the serial number of the selected device
                End If
                CP210x_APIs.hUSBDevice = CP210x_APIs.CreateFile("\\.\" + cmbDevice.Text, CP210x_APIs.GENERIC_READ Or CP210x_APIs.GENERIC_WRITE, 0, IntPtr.Zero, CP210x_APIs.OPEN_EXISTING, CP210x_APIs.FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)
                ' The open is exclusive (share mode 0), so for a port held by another program the
                ' message below is shown and neither the device nor the file is written.
                If CP210x_APIs.hUSBDevice <> -1 Then                                                                                        'Open the device in shared mode
                    CP210x_APIs.CP210xRT_WriteLatch(CP210x_APIs.hUSBDevice, 12, btmGPIOSet)                                                 'Set the converter according to the option selected
                    ' The latch write's return value is not checked, so the file records the
                    ' selected mode either way, keyed by serial and port name.
                    XmlEditing.XMLValue(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\RegDevices.xml", strmSelectedDevice, cmbDevice.Text) = CStr(btmGPIOSet) 'Make changes to xml file in the serial number name gntry
                    CP210x_APIs.CP210x_Close(CP210x_APIs.hUSBDevice)
                Else
                    MsgBox(cmbDevice.Text + " " + ResrcF.GetString("resPortinusemessage", objculture), vbExclamation, ResrcF.GetString("resDeviceProductString", objculture))
                    TScmbGPIO.Enabled = False
                    cmbGPIO.Enabled = False
                    btnApply.Enabled = False
                    TSbtnApply.Enabled = False
                    ApplySaveToolStripMenuItem.Enabled = False
                    Return
                End If
            End If
            ' Also reached when no device is selected; nothing is written then.
            btnApply.Enabled = False
            TSbtnApply.Enabled = False
            ApplySaveToolStripMenuItem.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try

    End Sub

#End Region

#Region "SetDefaultSettingSavedAsPrevious"
    ''' <summary>
    ''' Leaves all three items untouched for any value other than 0, 1 or 2, such as the -1
    ''' ReadXMLData returns on failure.
    ''' </summary>
    Private Sub SetDefaultSettingSavedAsPrevious()
        If imDefaultMode = RS232_MODE Then
            RS232ToolStripMenuItem.Checked = True
            RS4852WireToolStripMenuItem.Checked = False
            RS4224WireToolStripMenuItem.Checked = False
        ElseIf imDefaultMode = RS485_MODE Then
            RS4852WireToolStripMenuItem.Checked = True
            RS232ToolStripMenuItem.Checked = False
            RS4224WireToolStripMenuItem.Checked = False
        ElseIf imDefaultMode = RS422_MODE Then
            RS4224WireToolStripMenuItem.Checked = True
            RS4852WireToolStripMenuItem.Checked = False
            RS232ToolStripMenuItem.Checked = False
        End If
    End Sub
#End Region

#End Region
#Region "Notify Icon Dbl click"
    Private Sub nfyTrayIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nfyTrayIcon.MouseDoubleClick
        Try
            Me.Visible = True
            ' Turning TopMost on and then off brings the window in front of others without keeping
            ' it there.
            Me.TopMost = True
            Me.WindowState = FormWindowState.Normal
            Me.TopMost = False
            Me.Width = imInitialWidth
            Me.Height = imInitialHeight
            ' Centres the window on the primary screen's full bounds. Example: a 1920x1080 screen
            ' and the 409x241 size give 755.5 and 419.5, which CInt rounds to the even values 756
            ' and 420.
            Me.Location = New Point(CInt(Screen.PrimaryScreen.Bounds.Right / 2 - Me.Width / 2), CInt(Screen.PrimaryScreen.Bounds.Bottom / 2 - Me.Height / 2))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#Region "Register"
    ''' <summary>
    ''' Every size or state change rescans the devices once loading is done, so restoring from the
    ''' tray shows the current hardware.
    ''' </summary>
    Private Sub FrmSetGPIO_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Try
            If FormLoadCom Then
                LoadDeviceCombos()                  'Telling device detect while minimized
            End If
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Hide()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region

#Region "GroupBox Related"
#Region "ApplySaveToolStripMenuItem"
    Private Sub ApplySaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApplySaveToolStripMenuItem.Click
        btnApply_Click(sender, e)
    End Sub
#End Region
#Region "AboutToolStripMenuItem_Click"
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.Show()
    End Sub
#End Region
#Region "ContentsToolStripMenuItem_Click"
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Try
            Dim strmHelpFilePath As String = Application.StartupPath + "\" + ResrcF.GetString("resNameofHelpFile", objculture)
            Help.ShowHelp(Me, strmHelpFilePath, "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#Region "InstallUSBDriversToolStripMenuItem"
    Private Sub InstallUSBDriversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverForSoftwareV70AndAboveToolStripMenuItem.Click
        Try
            MsgBox(ResrcF.GetString("resAdminInfo", objculture), vbInformation, ResrcF.GetString("resDeviceProductString", objculture))
            ' The last two arguments start the installer without waiting for it to finish.
            Shell(Application.StartupPath + "\" + ResrcF.GetString("resNameofExecutable", objculture), AppWinStyle.NormalFocus, False, 1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#Region "btnrefresh_Click"
    Private Sub btnrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrefresh.Click
        LoadDeviceCombos()
    End Sub
#End Region
#Region "DriverForV60ToolStripMenuItem"
    Private Sub DriverForV60ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverForV60ToolStripMenuItem.Click
        Try
            MsgBox(ResrcF.GetString("resAdminInfo", objculture), vbInformation, ResrcF.GetString("resDeviceProductString", objculture))
            Shell(Application.StartupPath + "\Custom USB Driver\" + ResrcF.GetString("resNameofExecutable", objculture), AppWinStyle.NormalFocus, False, 1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)
        End Try
    End Sub
#End Region
#End Region

#End Region
    Public Sub New()
        ' Counting processes by executable name means any other process with the same name also
        ' stops start-up.
        Dim CurrentProcess As Diagnostics.Process = Process.GetCurrentProcess         'this will reterive only 1 instance even if it is executed 15-20 times
        Dim SameNameProcesses() As Diagnostics.Process = Process.GetProcessesByName(CurrentProcess.ProcessName)
        If SameNameProcesses.Count = 1 Then                                          'if its resturn 1 then proceed, anyother count then quite.(incase if transition time wwill also be call less so less problem)
            InitializeComponent()                                                      'Still if such thing happend then proper message will be dispalyed
        Else
            MsgBox("Software is already running, Please check in System Tray", MsgBoxStyle.Information)
            ' This runs before InitializeComponent, so the second copy creates no form and no tray
            ' icon.
            System.Environment.Exit(0)                                                 'terminating all other threads

        End If
        'Add any initialization after the InitializeComponent() call.

    End Sub


#Region "Default Mode"
    Private Sub RS232ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RS232ToolStripMenuItem.Click
        ' Clicking the item that is already checked does nothing. Otherwise the choice is saved as
        ' the default and the mode combos move to it, which turns Apply on. The device itself is
        ' written only when Apply runs.
        If RS232ToolStripMenuItem.Checked = False Then
            If (RS232ToolStripMenuItem.Checked) Then
                RS232ToolStripMenuItem.Checked = False
            Else
                RS232ToolStripMenuItem.Checked = True
                WriteXMLData(RS232_MODE)
                RS4852WireToolStripMenuItem.Checked = False
                RS4224WireToolStripMenuItem.Checked = False
                ' SET_RS232 is the RS232 latch value, 12; SetValue turns it into combo index 2.
                SetValue(CP210x_APIs.SET_RS232, True)
            End If
        End If
    End Sub

    Private Sub RS4852WireToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RS4852WireToolStripMenuItem.Click
        If RS4852WireToolStripMenuItem.Checked = False Then
            If (RS4852WireToolStripMenuItem.Checked) Then
                RS4852WireToolStripMenuItem.Checked = False
            Else
                RS4852WireToolStripMenuItem.Checked = True
                WriteXMLData(RS485_MODE)
                RS4224WireToolStripMenuItem.Checked = False
                RS232ToolStripMenuItem.Checked = False
                SetValue(CP210x_APIs.SET_RS485, True)
            End If
        End If
    End Sub

    Private Sub RS4224WireToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RS4224WireToolStripMenuItem.Click


        If RS4224WireToolStripMenuItem.Checked = False Then
            If (RS4224WireToolStripMenuItem.Checked) Then
                RS4224WireToolStripMenuItem.Checked = False
            Else
                RS4224WireToolStripMenuItem.Checked = True
                WriteXMLData(RS422_MODE)
                RS4852WireToolStripMenuItem.Checked = False
                RS232ToolStripMenuItem.Checked = False
                SetValue(CP210x_APIs.SET_RS422, True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reads DefaultMode.xml from the program's folder, not the application-data folder used for
    ''' RegDevices.xml. The first column of the last row wins. Values of 3 or more give -1, and so
    ''' does any failure such as a missing file or table. Negative values pass through unchanged.
    ''' </summary>
    Private Function ReadXMLData() As Integer
        Try
            Dim strXMLFilePath As String = ""
            Dim dsSource As New DataSet

            strXMLFilePath = Application.StartupPath + "\DefaultMode.xml"
            dsSource.ReadXml(strXMLFilePath)

            Dim dtbSource As DataTable
            dtbSource = dsSource.Tables("LORVOTRO_USB")
            Dim imModeSetting As Integer = 0
            For Each dtrwCurrentRow As DataRow In dtbSource.Rows
                ' The first column is read by position while WriteXMLData writes "ModeSetting" by
                ' name, so ModeSetting must stay the first column.
                imModeSetting = Convert.ToInt32(dtrwCurrentRow.ItemArray(0))
            Next
            If (imModeSetting < 3) Then
                Return imModeSetting
            Else
                Return -1
            End If
        Catch ex As Exception

            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Changes ModeSetting in every row and rewrites the file. When the file or table is missing,
    ''' the error is shown, nothing is written, and the next ReadXMLData returns -1.
    ''' </summary>
    Private Sub WriteXMLData(ByVal selectedIndex As Integer)
        Try
            Dim strXMLFilePath As String = ""
            Dim dsSource As New DataSet

            strXMLFilePath = Application.StartupPath + "\DefaultMode.xml"
            dsSource.ReadXml(strXMLFilePath)
            Dim dtbSource As DataTable
            dtbSource = dsSource.Tables("LORVOTRO_USB")
            For Each dtrwCurrentRow As DataRow In dtbSource.Rows
                dtrwCurrentRow("ModeSetting") = selectedIndex
            Next
            dsSource.WriteXml(strXMLFilePath)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResrcF.GetString("resMainFrmtitle", objculture) + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString)

        End Try
    End Sub
#End Region

#Region "PortSettings Class Implementations"
    ''' <summary>
    ''' Pairs a mode's display text with the latch byte written for it; ToString supplies the combo
    ''' text.
    ''' </summary>
    Public Class PortSettings
        Private strSetName As String
        Private btmPortSetByte As Byte

        Public Sub New(ByVal Name As String, ByVal btmSetByte As Byte)
            strSetName = Name
            btmPortSetByte = btmSetByte
        End Sub
        Public Overrides Function ToString() As String
            Return strSetName
        End Function
        Public ReadOnly Property Value() As Byte
            Get
                Return btmPortSetByte
            End Get
        End Property
    End Class
#End Region

#Region "PortData class implementations"
    ''' <summary>
    ''' Pairs a port name with a serial number. ToString returns the port name, which serves as the
    ''' combo text and is compared with SerialPort.GetPortNames.
    ''' </summary>
    Public Class PortData
        Private strPortName As String
        Private strmPortSerial As String
        Public Sub New(ByVal Name As String, ByVal Serial As String)
            strPortName = Name
            ' Substring(6) drops the first six characters, so "GICUSB1234" becomes "1234". Those
            ' characters are the prefix only when the serial starts with it.
            If Serial.Contains("GICUSB") Then
                strmPortSerial = Serial.Substring(6, Serial.Length - 6)
            Else
                strmPortSerial = Serial
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return strPortName
        End Function

        Public ReadOnly Property Value() As String
            Get
                Return strmPortSerial
            End Get
        End Property
    End Class
#End Region
End Class
