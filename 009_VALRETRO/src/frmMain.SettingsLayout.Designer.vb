Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.lblNetInfoSubnetMaskName.Size = New System.Drawing.Size(214, 35)
        Me.lblNetInfoSubnetMaskName.Text = "Subnet Mask:"
        '
        'lblNetInfoIpAddressName
        '
        Me.lblNetInfoIpAddressName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoIpAddressName.BackgroundRadius = 0
        Me.lblNetInfoIpAddressName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoIpAddressName.Location = New System.Drawing.Point(91, 122)
        Me.lblNetInfoIpAddressName.Name = "lblNetInfoIpAddressName"
        Me.lblNetInfoIpAddressName.Size = New System.Drawing.Size(214, 35)
        Me.lblNetInfoIpAddressName.Text = "IP Address:"
        '
        'lblNetworkSettingsName
        '
        Me.lblNetworkSettingsName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetworkSettingsName.BackgroundRadius = 0
        Me.lblNetworkSettingsName.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetworkSettingsName.Location = New System.Drawing.Point(3, 4)
        Me.lblNetworkSettingsName.Name = "lblNetworkSettingsName"
        Me.lblNetworkSettingsName.Size = New System.Drawing.Size(637, 72)
        Me.lblNetworkSettingsName.Text = "Network Settings"
        '
        'cmdNetInfoBack
        '
        Me.cmdNetInfoBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdNetInfoBack.ForeColor = System.Drawing.Color.White
        Me.cmdNetInfoBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdNetInfoBack.Name = "cmdNetInfoBack"
        Me.cmdNetInfoBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdNetInfoBack.TabIndex = 8
        Me.cmdNetInfoBack.Text = "Back"
        Me.cmdNetInfoBack.Visible = False
        '
        'pnlSettingsSystemSetup
        '
        Me.pnlSettingsSystemSetup.Controls.Add(Me.cmdSoundPicker)
        Me.pnlSettingsSystemSetup.Controls.Add(Me.cmdColorPicker)
        Me.pnlSettingsSystemSetup.Controls.Add(Me.pnlSystemSetup)
        Me.pnlSettingsSystemSetup.Controls.Add(Me.cmdSystemSetupBack)
        Me.pnlSettingsSystemSetup.Controls.Add(Me.lblSystemSetupTitle)
        Me.pnlSettingsSystemSetup.Location = New System.Drawing.Point(27, 66)
        Me.pnlSettingsSystemSetup.Name = "pnlSettingsSystemSetup"
        Me.pnlSettingsSystemSetup.Size = New System.Drawing.Size(800, 420)
        '
        'cmdSoundPicker
        '
        Me.cmdSoundPicker.BackColor = System.Drawing.Color.Transparent
        Me.cmdSoundPicker.ForeColor = System.Drawing.Color.White
        Me.cmdSoundPicker.Location = New System.Drawing.Point(670, 163)
        Me.cmdSoundPicker.Name = "cmdSoundPicker"
        Me.cmdSoundPicker.Size = New System.Drawing.Size(120, 55)
        Me.cmdSoundPicker.TabIndex = 9
        Me.cmdSoundPicker.Text = "Sound Picker"
        Me.cmdSoundPicker.Visible = False
        '
        'cmdColorPicker
        '
        Me.cmdColorPicker.BackColor = System.Drawing.Color.Transparent
        Me.cmdColorPicker.ForeColor = System.Drawing.Color.White
        Me.cmdColorPicker.Location = New System.Drawing.Point(670, 92)
        Me.cmdColorPicker.Name = "cmdColorPicker"
        Me.cmdColorPicker.Size = New System.Drawing.Size(120, 55)
        Me.cmdColorPicker.TabIndex = 6
        Me.cmdColorPicker.Text = "Color Picker"
        Me.cmdColorPicker.Visible = False
        '
        'pnlSystemSetup
        '
        Me.pnlSystemSetup.Controls.Add(Me.lstSystemSetup)
        Me.pnlSystemSetup.Location = New System.Drawing.Point(123, 91)
        Me.pnlSystemSetup.Name = "pnlSystemSetup"
        Me.pnlSystemSetup.Size = New System.Drawing.Size(552, 296)
        Me.pnlSystemSetup.Tag = "touchlist"
        '
        'lstSystemSetup
        '
        Me.lstSystemSetup.Size = New System.Drawing.Size(538, 286)
        Me.lstSystemSetup.Location = New System.Drawing.Point(7, 7)
        Me.lstSystemSetup.Name = "lstSystemSetup"
        Me.lstSystemSetup.ScrollbarAnimation = EvreRex.TouchList.ScrollbarAnimationType.Standard
        Me.lstSystemSetup.TabIndex = 0
        Dim configTouchHandlerConfiguration As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration.DragThreshold = 5
        Me.lstSystemSetup.TouchConfig = configTouchHandlerConfiguration
        '
        'cmdSystemSetupBack
        '
        Me.cmdSystemSetupBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdSystemSetupBack.ForeColor = System.Drawing.Color.White
        Me.cmdSystemSetupBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdSystemSetupBack.Name = "cmdSystemSetupBack"
        Me.cmdSystemSetupBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdSystemSetupBack.TabIndex = 4
        Me.cmdSystemSetupBack.Text = "Back"
        '
        'lblSystemSetupTitle
        '
        Me.lblSystemSetupTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemSetupTitle.BackgroundRadius = 0
        Me.lblSystemSetupTitle.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblSystemSetupTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblSystemSetupTitle.Name = "lblSystemSetupTitle"
        Me.lblSystemSetupTitle.Size = New System.Drawing.Size(655, 70)
        Me.lblSystemSetupTitle.Text = "System Setup"
        '
        'pnlSettingsSystemMaintenance
        '
        Me.pnlSettingsSystemMaintenance.Controls.Add(Me.pnlSystemMaintenance)
        Me.pnlSettingsSystemMaintenance.Controls.Add(Me.cmdSystemMaintenanceBack)
        Me.pnlSettingsSystemMaintenance.Controls.Add(Me.TLabel4)
        Me.pnlSettingsSystemMaintenance.Location = New System.Drawing.Point(100, 22)
        Me.pnlSettingsSystemMaintenance.Name = "pnlSettingsSystemMaintenance"
        Me.pnlSettingsSystemMaintenance.Size = New System.Drawing.Size(800, 420)
        '
        'pnlSystemMaintenance
        '
        Me.pnlSystemMaintenance.Controls.Add(Me.lstSystemMaintenance)
        Me.pnlSystemMaintenance.Location = New System.Drawing.Point(133, 91)
        Me.pnlSystemMaintenance.Name = "pnlSystemMaintenance"
        Me.pnlSystemMaintenance.Size = New System.Drawing.Size(532, 296)
        Me.pnlSystemMaintenance.Tag = "touchlist"
        '
        'lstSystemMaintenance
        '
        Me.lstSystemMaintenance.Size = New System.Drawing.Size(518, 286)
        Me.lstSystemMaintenance.Location = New System.Drawing.Point(7, 7)
        Me.lstSystemMaintenance.Name = "lstSystemMaintenance"
        Me.lstSystemMaintenance.TabIndex = 0
        Dim configTouchHandlerConfiguration2 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration2.DragThreshold = 5
        Me.lstSystemMaintenance.TouchConfig = configTouchHandlerConfiguration2
        '
        'cmdSystemMaintenanceBack
        '
        Me.cmdSystemMaintenanceBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdSystemMaintenanceBack.ForeColor = System.Drawing.Color.White
        Me.cmdSystemMaintenanceBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdSystemMaintenanceBack.Name = "cmdSystemMaintenanceBack"
        Me.cmdSystemMaintenanceBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdSystemMaintenanceBack.TabIndex = 4
        Me.cmdSystemMaintenanceBack.Text = "Back"
        '
        'TLabel4
        '
        Me.TLabel4.BackColor = System.Drawing.Color.Transparent
        Me.TLabel4.BackgroundRadius = 0
        Me.TLabel4.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel4.Location = New System.Drawing.Point(3, 4)
        Me.TLabel4.Name = "TLabel4"
        Me.TLabel4.Size = New System.Drawing.Size(542, 58)
        Me.TLabel4.Text = "System Maintenance"
        '
        'pnlSettings3
        '
        Me.pnlSettings3.BorderColor = System.Drawing.Color.Black
        Me.pnlSettings3.Controls.Add(Me.lstSettings3)
        Me.pnlSettings3.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlSettings3.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlSettings3.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlSettings3.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlSettings3.Location = New System.Drawing.Point(142, 332)
        Me.pnlSettings3.Name = "pnlSettings3"
        Me.pnlSettings3.Radius = 15
        Me.pnlSettings3.Size = New System.Drawing.Size(502, 73)
        Me.pnlSettings3.Tag = "touchlist"
        '
        'lstSettings3
        '
        Me.lstSettings3.Size = New System.Drawing.Size(492, 55)
        Me.lstSettings3.Location = New System.Drawing.Point(7, 7)
        Me.lstSettings3.Name = "lstSettings3"
        Me.lstSettings3.SeparatorColor = System.Drawing.Color.Black
        Me.lstSettings3.TabIndex = 0
        Dim configTouchHandlerConfiguration3 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration3.DragThreshold = 5
        Me.lstSettings3.TouchConfig = configTouchHandlerConfiguration3
        '
        'pnlSettings2
        '
        Me.pnlSettings2.BorderColor = System.Drawing.Color.Black
        Me.pnlSettings2.Controls.Add(Me.lstSettings2)
        Me.pnlSettings2.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlSettings2.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlSettings2.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlSettings2.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlSettings2.Location = New System.Drawing.Point(142, 198)
        Me.pnlSettings2.Name = "pnlSettings2"
        Me.pnlSettings2.Radius = 15
        Me.pnlSettings2.Size = New System.Drawing.Size(502, 128)
        Me.pnlSettings2.Tag = "touchlist"
        '
        'lstSettings2
        '
        Me.lstSettings2.Size = New System.Drawing.Size(492, 110)
        Me.lstSettings2.Location = New System.Drawing.Point(7, 7)
        Me.lstSettings2.Name = "lstSettings2"
        Me.lstSettings2.SeparatorColor = System.Drawing.Color.Black
        Me.lstSettings2.TabIndex = 0
        Dim configTouchHandlerConfiguration4 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration4.DragThreshold = 5
        Me.lstSettings2.TouchConfig = configTouchHandlerConfiguration4
        '
        'pnlSettings1
        '
        Me.pnlSettings1.BorderColor = System.Drawing.Color.Black
        Me.pnlSettings1.Controls.Add(Me.lstSettings1)
        Me.pnlSettings1.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlSettings1.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlSettings1.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlSettings1.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlSettings1.Location = New System.Drawing.Point(142, 13)
        Me.pnlSettings1.Name = "pnlSettings1"
        Me.pnlSettings1.Radius = 15
        Me.pnlSettings1.Size = New System.Drawing.Size(502, 179)
        Me.pnlSettings1.Tag = "touchlist"
        '
        'lstSettings1
        '
        Me.lstSettings1.Size = New System.Drawing.Size(492, 165)
        Me.lstSettings1.Location = New System.Drawing.Point(7, 7)
        Me.lstSettings1.Name = "lstSettings1"
        Me.lstSettings1.SeparatorColor = System.Drawing.Color.Black
        Me.lstSettings1.TabIndex = 0
        Dim configTouchHandlerConfiguration5 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration5.DragThreshold = 5
        Me.lstSettings1.TouchConfig = configTouchHandlerConfiguration5
        '
        'pnlSettingsSystemInfo
        '
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblBackPlaneFirmwareRevision)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblBackPlaneFirmwareRevisionName)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblOsVersion)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblOsVersionName)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblFrameSerialNo)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblFrameSerialNoName)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblHardwareVersion)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblHardwareVersionName)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.DataGrid1)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblSoftwareVersion)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.lblSoftwareVersionName)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.cmdSystemInfoBack)
        Me.pnlSettingsSystemInfo.Controls.Add(Me.TLabel42)
        Me.pnlSettingsSystemInfo.Location = New System.Drawing.Point(1013, 1094)
        Me.pnlSettingsSystemInfo.Name = "pnlSettingsSystemInfo"
        Me.pnlSettingsSystemInfo.Size = New System.Drawing.Size(800, 420)
        '
        'lblBackPlaneFirmwareRevision
        '
        Me.lblBackPlaneFirmwareRevision.BackColor = System.Drawing.Color.Transparent
        Me.lblBackPlaneFirmwareRevision.BackgroundRadius = 0
        Me.lblBackPlaneFirmwareRevision.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBackPlaneFirmwareRevision.Location = New System.Drawing.Point(633, 132)
        Me.lblBackPlaneFirmwareRevision.MarginLeftRight = 0
        Me.lblBackPlaneFirmwareRevision.Name = "lblBackPlaneFirmwareRevision"
        Me.lblBackPlaneFirmwareRevision.Size = New System.Drawing.Size(157, 29)
        Me.lblBackPlaneFirmwareRevision.Text = "xxxx"
        '
        'lblBackPlaneFirmwareRevisionName
        '
        Me.lblBackPlaneFirmwareRevisionName.BackColor = System.Drawing.Color.Transparent
        Me.lblBackPlaneFirmwareRevisionName.BackgroundRadius = 0
        Me.lblBackPlaneFirmwareRevisionName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBackPlaneFirmwareRevisionName.Location = New System.Drawing.Point(399, 127)
        Me.lblBackPlaneFirmwareRevisionName.MarginLeftRight = 0
        Me.lblBackPlaneFirmwareRevisionName.Name = "lblBackPlaneFirmwareRevisionName"
        Me.lblBackPlaneFirmwareRevisionName.Size = New System.Drawing.Size(240, 40)
        Me.lblBackPlaneFirmwareRevisionName.Text = "Backplane Firmware:"
        Me.lblBackPlaneFirmwareRevisionName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        '
        'lblOsVersion
        '
        Me.lblOsVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblOsVersion.BackgroundRadius = 0
        Me.lblOsVersion.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblOsVersion.Location = New System.Drawing.Point(217, 101)
        Me.lblOsVersion.MarginLeftRight = 0
        Me.lblOsVersion.Name = "lblOsVersion"
        Me.lblOsVersion.Size = New System.Drawing.Size(109, 29)
        Me.lblOsVersion.Text = "0.0.0.0"
        '
        'lblOsVersionName
        '
        Me.lblOsVersionName.BackColor = System.Drawing.Color.Transparent
        Me.lblOsVersionName.BackgroundRadius = 0
        Me.lblOsVersionName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblOsVersionName.Location = New System.Drawing.Point(16, 101)
        Me.lblOsVersionName.MarginLeftRight = 0
        Me.lblOsVersionName.Name = "lblOsVersionName"
        Me.lblOsVersionName.Size = New System.Drawing.Size(208, 29)
        Me.lblOsVersionName.Text = "OS Version:"
        '
        'lblFrameSerialNo
        '
        Me.lblFrameSerialNo.BackColor = System.Drawing.Color.Transparent
        Me.lblFrameSerialNo.BackgroundRadius = 0
        Me.lblFrameSerialNo.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblFrameSerialNo.Location = New System.Drawing.Point(633, 101)
        Me.lblFrameSerialNo.MarginLeftRight = 0
        Me.lblFrameSerialNo.Name = "lblFrameSerialNo"
        Me.lblFrameSerialNo.Size = New System.Drawing.Size(157, 29)
        Me.lblFrameSerialNo.Text = "xxxx"
        '
        'lblFrameSerialNoName
        '
        Me.lblFrameSerialNoName.BackColor = System.Drawing.Color.Transparent
        Me.lblFrameSerialNoName.BackgroundRadius = 0
        Me.lblFrameSerialNoName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblFrameSerialNoName.Location = New System.Drawing.Point(399, 101)
        Me.lblFrameSerialNoName.MarginLeftRight = 0
        Me.lblFrameSerialNoName.Name = "lblFrameSerialNoName"
        Me.lblFrameSerialNoName.Size = New System.Drawing.Size(208, 29)
        Me.lblFrameSerialNoName.Text = "Serial Number:"
        '
        'lblHardwareVersion
        '
        Me.lblHardwareVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblHardwareVersion.BackgroundRadius = 0
        Me.lblHardwareVersion.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblHardwareVersion.Location = New System.Drawing.Point(633, 70)
        Me.lblHardwareVersion.MarginLeftRight = 0
        Me.lblHardwareVersion.Name = "lblHardwareVersion"
        Me.lblHardwareVersion.Size = New System.Drawing.Size(109, 29)
        Me.lblHardwareVersion.Text = "xx"
        '
        'lblHardwareVersionName
        '
        Me.lblHardwareVersionName.BackColor = System.Drawing.Color.Transparent
        Me.lblHardwareVersionName.BackgroundRadius = 0
        Me.lblHardwareVersionName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblHardwareVersionName.Location = New System.Drawing.Point(400, 70)
        Me.lblHardwareVersionName.MarginLeftRight = 0
        Me.lblHardwareVersionName.Name = "lblHardwareVersionName"
        Me.lblHardwareVersionName.Size = New System.Drawing.Size(218, 29)
        Me.lblHardwareVersionName.Text = "Hardware Version:"
        '
        'DataGrid1
        '
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGrid1.Location = New System.Drawing.Point(0, 178)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(800, 242)
        Me.DataGrid1.TabIndex = 19
        '
        'lblSoftwareVersion
        '
        Me.lblSoftwareVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblSoftwareVersion.BackgroundRadius = 0
        Me.lblSoftwareVersion.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblSoftwareVersion.Location = New System.Drawing.Point(215, 70)
        Me.lblSoftwareVersion.MarginLeftRight = 0
        Me.lblSoftwareVersion.Name = "lblSoftwareVersion"
        Me.lblSoftwareVersion.Size = New System.Drawing.Size(109, 29)
        Me.lblSoftwareVersion.Text = "0.0.0.0"
        '
        'lblSoftwareVersionName
        '
        Me.lblSoftwareVersionName.BackColor = System.Drawing.Color.Transparent
        Me.lblSoftwareVersionName.BackgroundRadius = 0
        Me.lblSoftwareVersionName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblSoftwareVersionName.Location = New System.Drawing.Point(14, 70)
        Me.lblSoftwareVersionName.MarginLeftRight = 0
        Me.lblSoftwareVersionName.Name = "lblSoftwareVersionName"
        Me.lblSoftwareVersionName.Size = New System.Drawing.Size(208, 29)
        Me.lblSoftwareVersionName.Text = "Software Version:"
        '
        'cmdSystemInfoBack
        '
        Me.cmdSystemInfoBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdSystemInfoBack.ForeColor = System.Drawing.Color.White
        Me.cmdSystemInfoBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdSystemInfoBack.Name = "cmdSystemInfoBack"
        Me.cmdSystemInfoBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdSystemInfoBack.TabIndex = 4
        Me.cmdSystemInfoBack.Text = "Back"
        '
        'TLabel42
        '
        Me.TLabel42.BackColor = System.Drawing.Color.Transparent
        Me.TLabel42.BackgroundRadius = 0
        Me.TLabel42.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel42.Location = New System.Drawing.Point(3, 4)
        Me.TLabel42.Name = "TLabel42"
        Me.TLabel42.Size = New System.Drawing.Size(542, 58)
        Me.TLabel42.Text = "System Info"
        '
        'cmdClearDebugText
        '
        Me.cmdClearDebugText.BackColor = System.Drawing.Color.Transparent
        Me.cmdClearDebugText.ForeColor = System.Drawing.Color.White
        Me.cmdClearDebugText.Location = New System.Drawing.Point(289, 165)
        Me.cmdClearDebugText.Name = "cmdClearDebugText"
        Me.cmdClearDebugText.Size = New System.Drawing.Size(107, 52)
        Me.cmdClearDebugText.TabIndex = 11
        Me.cmdClearDebugText.Text = "Clear"
        '
        'chkDebugTerminal
        '
        Me.chkDebugTerminal.BackColor = System.Drawing.Color.Transparent
        Me.chkDebugTerminal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.chkDebugTerminal.ImageAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        Me.chkDebugTerminal.Location = New System.Drawing.Point(417, 79)
        Me.chkDebugTerminal.Name = "chkDebugTerminal"
        Me.chkDebugTerminal.Size = New System.Drawing.Size(148, 22)
        Me.chkDebugTerminal.TabIndex = 9
        Me.chkDebugTerminal.Text = "Terminal Mode"
        '
        'txtComInput
        '
        Me.txtComInput.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtComInput.Location = New System.Drawing.Point(417, 107)
        Me.txtComInput.Name = "txtComInput"
        Me.txtComInput.OpacityPercent = CType(80, Byte)
        Me.txtComInput.Radius = 16
        Me.txtComInput.Size = New System.Drawing.Size(368, 303)
        Me.txtComInput.TabIndex = 8
        '
        'cmdSendDropDown
        '
        Me.cmdSendDropDown.BackColor = System.Drawing.Color.Transparent
        Me.cmdSendDropDown.ForeColor = System.Drawing.Color.White
        Me.cmdSendDropDown.Location = New System.Drawing.Point(289, 107)
        Me.cmdSendDropDown.Name = "cmdSendDropDown"
        Me.cmdSendDropDown.Size = New System.Drawing.Size(107, 52)
        Me.cmdSendDropDown.TabIndex = 7
        Me.cmdSendDropDown.Text = "Send"
        '
        'cboSendCommand
        '
        Me.cboSendCommand.BackColor = System.Drawing.Color.Empty
        Me.cboSendCommand.Location = New System.Drawing.Point(12, 107)
        Me.cboSendCommand.MaxHeight = 300
        Me.cboSendCommand.Name = "cboSendCommand"
        Me.cboSendCommand.Size = New System.Drawing.Size(271, 32)
        Me.cboSendCommand.TabIndex = 6
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.Transparent
        Me.cmdExit.ForeColor = System.Drawing.Color.White
        Me.cmdExit.Location = New System.Drawing.Point(683, 55)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(102, 35)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Exit"
        '
        'cboComPort
        '
        Me.cboComPort.BackColor = System.Drawing.Color.Empty
        Me.cboComPort.Location = New System.Drawing.Point(121, 58)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(100, 25)
        Me.cboComPort.TabIndex = 1
        '
        'lblDebugCommPort
        '
        Me.lblDebugCommPort.BackColor = System.Drawing.Color.Transparent
        Me.lblDebugCommPort.BackgroundRadius = 0
        Me.lblDebugCommPort.Location = New System.Drawing.Point(12, 58)
        Me.lblDebugCommPort.Name = "lblDebugCommPort"
        Me.lblDebugCommPort.Size = New System.Drawing.Size(112, 24)
        Me.lblDebugCommPort.Text = "Com Port"
        Me.lblDebugCommPort.TextAlignment = EvreRex.Common.Layout.Alignment.BottomCenter
        '
        'pnlCommand
        '
        Me.pnlCommand.BackColor = System.Drawing.Color.White
        Me.pnlCommand.Controls.Add(Me.lblDutAsset)
        Me.pnlCommand.Controls.Add(Me.cmdIgnoreThisButton)
        Me.pnlCommand.Controls.Add(Me.lblDateTime)
        Me.pnlCommand.Controls.Add(Me.pnlCmd4)
        Me.pnlCommand.Controls.Add(Me.pnlCmd3)
        Me.pnlCommand.Controls.Add(Me.pnlCmd2)
        Me.pnlCommand.Controls.Add(Me.pnlCmd1)
        Me.pnlCommand.Controls.Add(Me.lblIdle)
        Me.pnlCommand.Location = New System.Drawing.Point(939, 30)
        Me.pnlCommand.Name = "pnlCommand"
        Me.pnlCommand.Size = New System.Drawing.Size(800, 420)
        '
        'lblDutAsset
        '
        Me.lblDutAsset.BackColor = System.Drawing.Color.Transparent
        Me.lblDutAsset.BackgroundRadius = 0
        Me.lblDutAsset.Location = New System.Drawing.Point(0, 49)
        Me.lblDutAsset.Name = "lblDutAsset"
        Me.lblDutAsset.Size = New System.Drawing.Size(800, 22)
        Me.lblDutAsset.Text = "DUT Asset #"
        Me.lblDutAsset.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.lblDutAsset.Visible = False
        '
        'cmdIgnoreThisButton
        '
        Me.cmdIgnoreThisButton.BackColor = System.Drawing.Color.Transparent
        Me.cmdIgnoreThisButton.ForeColor = System.Drawing.Color.White
        Me.cmdIgnoreThisButton.Location = New System.Drawing.Point(300, 13)
        Me.cmdIgnoreThisButton.Name = "cmdIgnoreThisButton"
        Me.cmdIgnoreThisButton.Size = New System.Drawing.Size(200, 41)
        Me.cmdIgnoreThisButton.TabIndex = 6
        Me.cmdIgnoreThisButton.Text = "Ignore this button"
        Me.cmdIgnoreThisButton.Visible = False
        '
        'lblDateTime
        '
        Me.lblDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblDateTime.BackgroundRadius = 0
        Me.lblDateTime.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblDateTime.Location = New System.Drawing.Point(405, 3)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(380, 55)
        Me.lblDateTime.Text = "Date & Time"
        Me.lblDateTime.TextAlignment = EvreRex.Common.Layout.Alignment.TopRight
        '
        'pnlCmd4
        '
        Me.pnlCmd4.BorderColor = System.Drawing.Color.Black
        Me.pnlCmd4.Controls.Add(Me.lstCmd4)
        Me.pnlCmd4.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlCmd4.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlCmd4.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlCmd4.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlCmd4.Location = New System.Drawing.Point(405, 268)
        Me.pnlCmd4.Name = "pnlCmd4"
        Me.pnlCmd4.Radius = 15
        Me.pnlCmd4.Size = New System.Drawing.Size(380, 128)
        Me.pnlCmd4.Tag = "touchlist"
        '
        'lstCmd4
        '
        Me.lstCmd4.Size = New System.Drawing.Size(366, 110)
        Me.lstCmd4.Location = New System.Drawing.Point(7, 7)
        Me.lstCmd4.Name = "lstCmd4"
        Me.lstCmd4.SeparatorColor = System.Drawing.Color.Black
        Me.lstCmd4.TabIndex = 0
        Dim configTouchHandlerConfiguration6 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration6.DragThreshold = 5
        Me.lstCmd4.TouchConfig = configTouchHandlerConfiguration6
        '
        'pnlCmd3
        '
        Me.pnlCmd3.BorderColor = System.Drawing.Color.Black
        Me.pnlCmd3.Controls.Add(Me.lstCmd3)
        Me.pnlCmd3.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlCmd3.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlCmd3.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlCmd3.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlCmd3.Location = New System.Drawing.Point(405, 75)
        Me.pnlCmd3.Name = "pnlCmd3"
        Me.pnlCmd3.Radius = 15
        Me.pnlCmd3.Size = New System.Drawing.Size(380, 183)
        Me.pnlCmd3.Tag = "touchlist"
        '
        'lstCmd3
        '
        Me.lstCmd3.Size = New System.Drawing.Size(366, 165)
        Me.lstCmd3.Location = New System.Drawing.Point(7, 7)
        Me.lstCmd3.Name = "lstCmd3"
        Me.lstCmd3.SeparatorColor = System.Drawing.Color.Black
        Me.lstCmd3.TabIndex = 0
        Dim configTouchHandlerConfiguration7 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration7.DragThreshold = 5
        Me.lstCmd3.TouchConfig = configTouchHandlerConfiguration7
        '
        'pnlCmd2
        '
        Me.pnlCmd2.BorderColor = System.Drawing.Color.Black
        Me.pnlCmd2.Controls.Add(Me.lstCmd2)
        Me.pnlCmd2.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlCmd2.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlCmd2.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlCmd2.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlCmd2.Location = New System.Drawing.Point(15, 268)
        Me.pnlCmd2.Name = "pnlCmd2"
        Me.pnlCmd2.Radius = 15
        Me.pnlCmd2.Size = New System.Drawing.Size(380, 128)
        Me.pnlCmd2.Tag = "touchlist"
        '
        'lstCmd2
        '
        Me.lstCmd2.Size = New System.Drawing.Size(366, 110)
        Me.lstCmd2.Location = New System.Drawing.Point(7, 7)
        Me.lstCmd2.Name = "lstCmd2"
        Me.lstCmd2.SeparatorColor = System.Drawing.Color.Black
        Me.lstCmd2.TabIndex = 0
        Dim configTouchHandlerConfiguration8 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration8.DragThreshold = 5
        Me.lstCmd2.TouchConfig = configTouchHandlerConfiguration8
        '
        'pnlCmd1
        '
        Me.pnlCmd1.BorderColor = System.Drawing.Color.Black
        Me.pnlCmd1.Controls.Add(Me.lstCmd1)
        Me.pnlCmd1.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlCmd1.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlCmd1.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlCmd1.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlCmd1.Location = New System.Drawing.Point(15, 75)
        Me.pnlCmd1.Name = "pnlCmd1"
        Me.pnlCmd1.Radius = 15
        Me.pnlCmd1.Size = New System.Drawing.Size(380, 183)
        Me.pnlCmd1.Tag = "touchlist"
        '
        'lstCmd1
        '
        Me.lstCmd1.Size = New System.Drawing.Size(366, 165)
        Me.lstCmd1.Location = New System.Drawing.Point(7, 7)
        Me.lstCmd1.Name = "lstCmd1"
        Me.lstCmd1.SeparatorColor = System.Drawing.Color.Black
        Me.lstCmd1.TabIndex = 0
        Dim configTouchHandlerConfiguration9 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        configTouchHandlerConfiguration9.DragThreshold = 5
        Me.lstCmd1.TouchConfig = configTouchHandlerConfiguration9
        '
        'lblIdle
        '
        Me.lblIdle.BackColor = System.Drawing.Color.Transparent
        Me.lblIdle.BackgroundRadius = 0
        Me.lblIdle.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblIdle.Location = New System.Drawing.Point(10, 0)
        Me.lblIdle.Name = "lblIdle"
        Me.lblIdle.Size = New System.Drawing.Size(300, 58)
        Me.lblIdle.Text = "Main Menu"
        '
        'tmrDateTime
        '
        Me.tmrDateTime.Interval = 500
        '
        'pnlFlowTest
        '
        Me.pnlFlowTest.BackColor = System.Drawing.Color.White
        Me.pnlFlowTest.Controls.Add(Me.lblFlowTitle)
        Me.pnlFlowTest.Controls.Add(Me.pnlFlowData)
        Me.pnlFlowTest.Controls.Add(Me.pnlFlowDone)
        Me.pnlFlowTest.Controls.Add(Me.pnlFlowGraph)
        Me.pnlFlowTest.Controls.Add(Me.pnlFlowInstr)
        Me.pnlFlowTest.Controls.Add(Me.lblFlowStatus)
        Me.pnlFlowTest.Controls.Add(Me.lblFlowTestTemplate)
        Me.pnlFlowTest.Controls.Add(Me.cmdFlowSaveTest)
        Me.pnlFlowTest.Controls.Add(Me.pnlFlow1)
        Me.pnlFlowTest.Controls.Add(Me.cmdFlowBack)
        Me.pnlFlowTest.Controls.Add(Me.cmdFlowGraph)
        Me.pnlFlowTest.Controls.Add(Me.cmdFlowStartStop)
        Me.pnlFlowTest.Controls.Add(Me.lblFlowTest)
        Me.pnlFlowTest.Location = New System.Drawing.Point(836, 101)
        Me.pnlFlowTest.Name = "pnlFlowTest"
        Me.pnlFlowTest.Size = New System.Drawing.Size(800, 420)
        '
        'lblFlowTitle
        '
        Me.lblFlowTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowTitle.BackgroundRadius = 0
        Me.lblFlowTitle.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblFlowTitle.Location = New System.Drawing.Point(3, 57)
        Me.lblFlowTitle.Name = "lblFlowTitle"
        Me.lblFlowTitle.Size = New System.Drawing.Size(381, 30)
        Me.lblFlowTitle.Text = "Step x/y - this is a title"
        Me.lblFlowTitle.WrapperMode = EvreRex.Common.TextRenderer.TextWrappingModes.Normal
        '
        'pnlFlowData
        '
        Me.pnlFlowData.BackColor = System.Drawing.Color.White
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataWeightUnit)
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataWeightMeas)
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataWeight)
        Me.pnlFlowData.Controls.Add(Me.TPanelVista1)
        Me.pnlFlowData.Controls.Add(Me.lblFlowMeasurements)
        Me.pnlFlowData.Controls.Add(Me.TLabel16)
        Me.pnlFlowData.Controls.Add(Me.lblFlowPercentError)
        Me.pnlFlowData.Controls.Add(Me.lblFlowPercentErrorParam)
        Me.pnlFlowData.Controls.Add(Me.lblFlowVolumeUnit)
        Me.pnlFlowData.Controls.Add(Me.lblFlowVolume)
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataVolume)
        Me.pnlFlowData.Controls.Add(Me.lblFlowPressUnits)
        Me.pnlFlowData.Controls.Add(Me.lblFlowPressure)
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataPressure)
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataTimeUnit)
        Me.pnlFlowData.Controls.Add(Me.lblFlowSeconds)
        Me.pnlFlowData.Controls.Add(Me.lblFlowDataTime)
        Me.pnlFlowData.Location = New System.Drawing.Point(60, 130)
        Me.pnlFlowData.Name = "pnlFlowData"
        Me.pnlFlowData.Size = New System.Drawing.Size(800, 340)
        '
        'lblFlowDataWeightUnit
        '
        Me.lblFlowDataWeightUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowDataWeightUnit.BackgroundRadius = 0
        Me.lblFlowDataWeightUnit.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblFlowDataWeightUnit.Location = New System.Drawing.Point(313, 81)
        Me.lblFlowDataWeightUnit.Name = "lblFlowDataWeightUnit"
        Me.lblFlowDataWeightUnit.Size = New System.Drawing.Size(97, 43)
        Me.lblFlowDataWeightUnit.Text = "g"
        Me.lblFlowDataWeightUnit.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        Me.lblFlowDataWeightUnit.Visible = False
        '
        'lblFlowDataWeightMeas
        '
        Me.lblFlowDataWeightMeas.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowDataWeightMeas.BackgroundRadius = 0
        Me.lblFlowDataWeightMeas.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblFlowDataWeightMeas.Location = New System.Drawing.Point(104, 81)
        Me.lblFlowDataWeightMeas.Name = "lblFlowDataWeightMeas"
        Me.lblFlowDataWeightMeas.Size = New System.Drawing.Size(212, 41)
        Me.lblFlowDataWeightMeas.Text = "0"
        Me.lblFlowDataWeightMeas.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        Me.lblFlowDataWeightMeas.Visible = False
        '
        'lblFlowDataWeight
        '
        Me.lblFlowDataWeight.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowDataWeight.BackgroundRadius = 0
        Me.lblFlowDataWeight.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblFlowDataWeight.Location = New System.Drawing.Point(3, 81)
        Me.lblFlowDataWeight.Name = "lblFlowDataWeight"
        Me.lblFlowDataWeight.Size = New System.Drawing.Size(124, 43)
        Me.lblFlowDataWeight.Text = "Weight:"
        Me.lblFlowDataWeight.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        Me.lblFlowDataWeight.Visible = False
        '
        'TPanelVista1
        '
        Me.TPanelVista1.BorderColor = System.Drawing.Color.Black
        Me.TPanelVista1.Controls.Add(Me.TLabel21)
        Me.TPanelVista1.Controls.Add(Me.lblFlowAvgFlow)
        Me.TPanelVista1.Controls.Add(Me.lblFlowInstFlow)
        Me.TPanelVista1.Controls.Add(Me.TLabel20)
        Me.TPanelVista1.Controls.Add(Me.TLabel14)
        Me.TPanelVista1.Controls.Add(Me.lblFlowDataInstantFlow)
        Me.TPanelVista1.Controls.Add(Me.lblFlowMinInstFlow)
        Me.TPanelVista1.Controls.Add(Me.TLabel11)
        Me.TPanelVista1.Controls.Add(Me.lblFlowDataAverageFlow)
        Me.TPanelVista1.Controls.Add(Me.lblFlowMaxInstFlow)
        Me.TPanelVista1.Controls.Add(Me.lblFlowDataMaxInst)
        Me.TPanelVista1.Controls.Add(Me.lblFlowDataMinInst)
        Me.TPanelVista1.GradientBackground.Color1 = System.Drawing.Color.White
        Me.TPanelVista1.GradientBackground.Color2 = System.Drawing.Color.White
        Me.TPanelVista1.GradientBackground.Color3 = System.Drawing.Color.White
        Me.TPanelVista1.GradientBackground.Color4 = System.Drawing.Color.White
        Me.TPanelVista1.Location = New System.Drawing.Point(416, 69)
        Me.TPanelVista1.Name = "TPanelVista1"
        Me.TPanelVista1.Radius = 10
        Me.TPanelVista1.Size = New System.Drawing.Size(374, 197)
        '
        'TLabel21
        '
        Me.TLabel21.BackColor = System.Drawing.Color.Transparent
        Me.TLabel21.BackgroundRadius = 0
        Me.TLabel21.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel21.Location = New System.Drawing.Point(277, 131)
        Me.TLabel21.Name = "TLabel21"
        Me.TLabel21.Size = New System.Drawing.Size(106, 43)
        Me.TLabel21.Text = "mL/hr"
        Me.TLabel21.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        '
        'lblFlowAvgFlow
        '
        Me.lblFlowAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowAvgFlow.BackgroundRadius = 0
        Me.lblFlowAvgFlow.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
    End Sub


End Class
