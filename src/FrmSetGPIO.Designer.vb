<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetGPIO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSetGPIO))
        Me.cmbGPIO = New System.Windows.Forms.ComboBox()
        Me.TSGPIOSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TStxtHeader = New System.Windows.Forms.ToolStripTextBox()
        Me.TSsHeader = New System.Windows.Forms.ToolStripSeparator()
        Me.TSlblDevice = New System.Windows.Forms.ToolStripTextBox()
        Me.TScmbDevice = New System.Windows.Forms.ToolStripComboBox()
        Me.TSSDevice = New System.Windows.Forms.ToolStripSeparator()
        Me.TSlblDevSerNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDevSerNo = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSlblComMode = New System.Windows.Forms.ToolStripTextBox()
        Me.TScmbGPIO = New System.Windows.Forms.ToolStripComboBox()
        Me.TSSMode = New System.Windows.Forms.ToolStripSeparator()
        Me.TSbtnApply = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSbtnExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblComMode = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.cmbDevice = New System.Windows.Forms.ComboBox()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.nfyTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lblDeviceComm = New System.Windows.Forms.Label()
        Me.lblSerialNum = New System.Windows.Forms.Label()
        Me.mnuOptionsStrip = New System.Windows.Forms.MenuStrip()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplySaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallUSBDriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriverForV60ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriverForSoftwareV70AndAboveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RS232ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RS4852WireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RS4224WireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblReadfrmfile = New System.Windows.Forms.Label()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.btnrefresh = New System.Windows.Forms.Button()
        Me.TSGPIOSelection.SuspendLayout()
        Me.mnuOptionsStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbGPIO
        '
        Me.cmbGPIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGPIO.FormattingEnabled = True
        Me.cmbGPIO.Location = New System.Drawing.Point(180, 103)
        Me.cmbGPIO.Name = "cmbGPIO"
        Me.cmbGPIO.Size = New System.Drawing.Size(137, 21)
        Me.cmbGPIO.TabIndex = 0
        '
        'TSGPIOSelection
        '
        Me.TSGPIOSelection.BackColor = System.Drawing.Color.White
        Me.TSGPIOSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TStxtHeader, Me.TSsHeader, Me.TSlblDevice, Me.TScmbDevice, Me.TSSDevice, Me.TSlblDevSerNo, Me.tsDevSerNo, Me.ToolStripSeparator1, Me.TSlblComMode, Me.TScmbGPIO, Me.TSSMode, Me.TSbtnApply, Me.TSbtnExit})
        Me.TSGPIOSelection.Name = "ContextMenuStrip1"
        Me.TSGPIOSelection.ShowImageMargin = False
        Me.TSGPIOSelection.Size = New System.Drawing.Size(196, 216)
        '
        'TStxtHeader
        '
        Me.TStxtHeader.BackColor = System.Drawing.Color.White
        Me.TStxtHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TStxtHeader.Enabled = False
        Me.TStxtHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TStxtHeader.ForeColor = System.Drawing.Color.Black
        Me.TStxtHeader.MaxLength = 0
        Me.TStxtHeader.Name = "TStxtHeader"
        Me.TStxtHeader.ReadOnly = True
        Me.TStxtHeader.ShortcutsEnabled = False
        Me.TStxtHeader.Size = New System.Drawing.Size(160, 13)
        Me.TStxtHeader.Text = "USB to Serial Converter"
        Me.TStxtHeader.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TSsHeader
        '
        Me.TSsHeader.BackColor = System.Drawing.Color.White
        Me.TSsHeader.Name = "TSsHeader"
        Me.TSsHeader.Size = New System.Drawing.Size(192, 6)
        '
        'TSlblDevice
        '
        Me.TSlblDevice.BackColor = System.Drawing.Color.White
        Me.TSlblDevice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSlblDevice.Enabled = False
        Me.TSlblDevice.ForeColor = System.Drawing.Color.Black
        Me.TSlblDevice.Name = "TSlblDevice"
        Me.TSlblDevice.Size = New System.Drawing.Size(150, 16)
        Me.TSlblDevice.Text = "Select Device :"
        '
        'TScmbDevice
        '
        Me.TScmbDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TScmbDevice.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.TScmbDevice.Margin = New System.Windows.Forms.Padding(0)
        Me.TScmbDevice.Name = "TScmbDevice"
        Me.TScmbDevice.Size = New System.Drawing.Size(155, 23)
        '
        'TSSDevice
        '
        Me.TSSDevice.Name = "TSSDevice"
        Me.TSSDevice.Size = New System.Drawing.Size(192, 6)
        '
        'TSlblDevSerNo
        '
        Me.TSlblDevSerNo.Enabled = False
        Me.TSlblDevSerNo.Name = "TSlblDevSerNo"
        Me.TSlblDevSerNo.Size = New System.Drawing.Size(195, 22)
        Me.TSlblDevSerNo.Text = "Device's Serial No :"
        '
        'tsDevSerNo
        '
        Me.tsDevSerNo.Enabled = False
        Me.tsDevSerNo.Name = "tsDevSerNo"
        Me.tsDevSerNo.Size = New System.Drawing.Size(155, 23)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(192, 6)
        '
        'TSlblComMode
        '
        Me.TSlblComMode.BackColor = System.Drawing.Color.White
        Me.TSlblComMode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSlblComMode.Enabled = False
        Me.TSlblComMode.ForeColor = System.Drawing.Color.Black
        Me.TSlblComMode.Name = "TSlblComMode"
        Me.TSlblComMode.Size = New System.Drawing.Size(160, 16)
        Me.TSlblComMode.Text = "Communication Mode :"
        '
        'TScmbGPIO
        '
        Me.TScmbGPIO.AutoToolTip = True
        Me.TScmbGPIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TScmbGPIO.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.TScmbGPIO.Margin = New System.Windows.Forms.Padding(0)
        Me.TScmbGPIO.MaxDropDownItems = 4
        Me.TScmbGPIO.Name = "TScmbGPIO"
        Me.TScmbGPIO.Size = New System.Drawing.Size(155, 23)
        '
        'TSSMode
        '
        Me.TSSMode.Name = "TSSMode"
        Me.TSSMode.Size = New System.Drawing.Size(192, 6)
        '
        'TSbtnApply
        '
        Me.TSbtnApply.BackColor = System.Drawing.Color.White
        Me.TSbtnApply.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TSbtnApply.Enabled = False
        Me.TSbtnApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TSbtnApply.Name = "TSbtnApply"
        Me.TSbtnApply.Size = New System.Drawing.Size(195, 22)
        Me.TSbtnApply.Text = "                Apply Setting"
        '
        'TSbtnExit
        '
        Me.TSbtnExit.Name = "TSbtnExit"
        Me.TSbtnExit.Size = New System.Drawing.Size(195, 22)
        Me.TSbtnExit.Text = "                      Exit"
        '
        'lblComMode
        '
        Me.lblComMode.AutoSize = True
        Me.lblComMode.Location = New System.Drawing.Point(8, 106)
        Me.lblComMode.Name = "lblComMode"
        Me.lblComMode.Size = New System.Drawing.Size(148, 13)
        Me.lblComMode.TabIndex = 1
        Me.lblComMode.Text = "Select Communication Mode :"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(180, 141)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(100, 26)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply Settings"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'cmbDevice
        '
        Me.cmbDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDevice.FormattingEnabled = True
        Me.cmbDevice.Items.AddRange(New Object() {"dfsdfsdfsdf"})
        Me.cmbDevice.Location = New System.Drawing.Point(180, 37)
        Me.cmbDevice.Name = "cmbDevice"
        Me.cmbDevice.Size = New System.Drawing.Size(137, 21)
        Me.cmbDevice.TabIndex = 3
        '
        'lblDevice
        '
        Me.lblDevice.AutoSize = True
        Me.lblDevice.Location = New System.Drawing.Point(42, 40)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(114, 13)
        Me.lblDevice.TabIndex = 4
        Me.lblDevice.Text = "Device Connected at :"
        '
        'nfyTrayIcon
        '
        Me.nfyTrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.nfyTrayIcon.BalloonTipText = "USB to Serial Converter Software Running"
        Me.nfyTrayIcon.BalloonTipTitle = "USB to Serial Converter Software"
        Me.nfyTrayIcon.ContextMenuStrip = Me.TSGPIOSelection
        Me.nfyTrayIcon.Icon = CType(resources.GetObject("nfyTrayIcon.Icon"), System.Drawing.Icon)
        Me.nfyTrayIcon.Text = "USB to Serial Converter Software"
        Me.nfyTrayIcon.Visible = True
        '
        'lblDeviceComm
        '
        Me.lblDeviceComm.AutoSize = True
        Me.lblDeviceComm.BackColor = System.Drawing.SystemColors.Control
        Me.lblDeviceComm.Location = New System.Drawing.Point(41, 72)
        Me.lblDeviceComm.Name = "lblDeviceComm"
        Me.lblDeviceComm.Size = New System.Drawing.Size(116, 13)
        Me.lblDeviceComm.TabIndex = 5
        Me.lblDeviceComm.Text = "Device Serial Number :"
        '
        'lblSerialNum
        '
        Me.lblSerialNum.AutoSize = True
        Me.lblSerialNum.Location = New System.Drawing.Point(184, 75)
        Me.lblSerialNum.Name = "lblSerialNum"
        Me.lblSerialNum.Size = New System.Drawing.Size(0, 13)
        Me.lblSerialNum.TabIndex = 6
        '
        'mnuOptionsStrip
        '
        Me.mnuOptionsStrip.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuOptionsStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.InstallUSBDriversToolStripMenuItem, Me.DefaultModeToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuOptionsStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuOptionsStrip.Name = "mnuOptionsStrip"
        Me.mnuOptionsStrip.Size = New System.Drawing.Size(403, 24)
        Me.mnuOptionsStrip.TabIndex = 8
        Me.mnuOptionsStrip.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApplySaveToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'ApplySaveToolStripMenuItem
        '
        Me.ApplySaveToolStripMenuItem.Name = "ApplySaveToolStripMenuItem"
        Me.ApplySaveToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ApplySaveToolStripMenuItem.Text = "Apply &Settings"
        '
        'InstallUSBDriversToolStripMenuItem
        '
        Me.InstallUSBDriversToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DriverForV60ToolStripMenuItem, Me.DriverForSoftwareV70AndAboveToolStripMenuItem})
        Me.InstallUSBDriversToolStripMenuItem.Name = "InstallUSBDriversToolStripMenuItem"
        Me.InstallUSBDriversToolStripMenuItem.Size = New System.Drawing.Size(113, 20)
        Me.InstallUSBDriversToolStripMenuItem.Text = "&Install USB Drivers"
        '
        'DriverForV60ToolStripMenuItem
        '
        Me.DriverForV60ToolStripMenuItem.Name = "DriverForV60ToolStripMenuItem"
        Me.DriverForV60ToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.DriverForV60ToolStripMenuItem.Text = "Driver upto Product Rev R004 "
        '
        'DriverForSoftwareV70AndAboveToolStripMenuItem
        '
        Me.DriverForSoftwareV70AndAboveToolStripMenuItem.Name = "DriverForSoftwareV70AndAboveToolStripMenuItem"
        Me.DriverForSoftwareV70AndAboveToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.DriverForSoftwareV70AndAboveToolStripMenuItem.Text = "Driver for Product Rev R005 and above"
        '
        'DefaultModeToolStripMenuItem
        '
        Me.DefaultModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RS232ToolStripMenuItem, Me.RS4852WireToolStripMenuItem, Me.RS4224WireToolStripMenuItem})
        Me.DefaultModeToolStripMenuItem.Name = "DefaultModeToolStripMenuItem"
        Me.DefaultModeToolStripMenuItem.Size = New System.Drawing.Size(91, 20)
        Me.DefaultModeToolStripMenuItem.Text = "Default Mode"
        '
        'RS232ToolStripMenuItem
        '
        Me.RS232ToolStripMenuItem.Name = "RS232ToolStripMenuItem"
        Me.RS232ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.RS232ToolStripMenuItem.Text = "RS232"
        '
        'RS4852WireToolStripMenuItem
        '
        Me.RS4852WireToolStripMenuItem.Name = "RS4852WireToolStripMenuItem"
        Me.RS4852WireToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.RS4852WireToolStripMenuItem.Text = "RS485 2 wire"
        '
        'RS4224WireToolStripMenuItem
        '
        Me.RS4224WireToolStripMenuItem.Name = "RS4224WireToolStripMenuItem"
        Me.RS4224WireToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.RS4224WireToolStripMenuItem.Text = "RS422 4 wire"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'lblReadfrmfile
        '
        Me.lblReadfrmfile.AutoSize = True
        Me.lblReadfrmfile.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.lblReadfrmfile.Location = New System.Drawing.Point(23, 181)
        Me.lblReadfrmfile.Name = "lblReadfrmfile"
        Me.lblReadfrmfile.Size = New System.Drawing.Size(16, 13)
        Me.lblReadfrmfile.TabIndex = 10
        Me.lblReadfrmfile.Text = "   "
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.AutoSize = True
        Me.lblErrorMessage.Location = New System.Drawing.Point(46, 182)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(0, 13)
        Me.lblErrorMessage.TabIndex = 11
        '
        'btnrefresh
        '
        Me.btnrefresh.Location = New System.Drawing.Point(323, 34)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(75, 26)
        Me.btnrefresh.TabIndex = 12
        Me.btnrefresh.Text = "Refresh"
        Me.btnrefresh.UseVisualStyleBackColor = True
        '
        'FrmSetGPIO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(403, 209)
        Me.ContextMenuStrip = Me.TSGPIOSelection
        Me.Controls.Add(Me.btnrefresh)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.Controls.Add(Me.lblReadfrmfile)
        Me.Controls.Add(Me.lblSerialNum)
        Me.Controls.Add(Me.mnuOptionsStrip)
        Me.Controls.Add(Me.cmbDevice)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.lblDevice)
        Me.Controls.Add(Me.lblDeviceComm)
        Me.Controls.Add(Me.cmbGPIO)
        Me.Controls.Add(Me.lblComMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.mnuOptionsStrip
        Me.MaximizeBox = False
        Me.Name = "FrmSetGPIO"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "USB Converter Communication Mode Settings"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TSGPIOSelection.ResumeLayout(False)
        Me.TSGPIOSelection.PerformLayout()
        Me.mnuOptionsStrip.ResumeLayout(False)
        Me.mnuOptionsStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbGPIO As System.Windows.Forms.ComboBox
    Friend WithEvents TSGPIOSelection As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TScmbGPIO As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents lblComMode As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents cmbDevice As System.Windows.Forms.ComboBox
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents nfyTrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TScmbDevice As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSbtnApply As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSsHeader As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSSDevice As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSSMode As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TStxtHeader As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSlblDevice As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSlblComMode As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSbtnExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDeviceComm As System.Windows.Forms.Label
    Friend WithEvents lblSerialNum As System.Windows.Forms.Label
    Friend WithEvents mnuOptionsStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplySaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallUSBDriversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDevSerNo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSlblDevSerNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblReadfrmfile As System.Windows.Forms.Label
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
    Friend WithEvents DriverForV60ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DriverForSoftwareV70AndAboveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RS232ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RS4852WireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RS4224WireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
