Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tabMain = New EvreRex.ToolBar.TabControl
        Me.tbCh1 = New EvreRex.ToolBar.TabPage
        Me.tbCh2 = New EvreRex.ToolBar.TabPage
        Me.tbCh3 = New EvreRex.ToolBar.TabPage
        Me.tbCh4 = New EvreRex.ToolBar.TabPage
        Me.tbViewAll = New EvreRex.ToolBar.TabPage
        Me.pnlViewAllCh4 = New EvreRex.TransparentControls.TPanelVista
        Me.pnlViewAll4Occ = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll4OccPeakSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccPeakSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccPeakPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccPeakPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4OccPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4Name = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll4Flow = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel114 = New EvreRex.TransparentControls.TLabel
        Me.TLabel115 = New EvreRex.TransparentControls.TLabel
        Me.TLabel116 = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowAvgFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4FlowSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll4Pca = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll4PcaBolusDuration = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusDurationName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4PcaSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll4Cleaning = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll4CleaningSecondsRemaining = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4CleaningSecondsRemainingName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll4Test = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAllCh3 = New EvreRex.TransparentControls.TPanelVista
        Me.pnlViewAll3Occ = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll3OccPeakSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccPeakSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccPeakPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccPeakPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3OccPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3Name = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll3Flow = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel89 = New EvreRex.TransparentControls.TLabel
        Me.TLabel90 = New EvreRex.TransparentControls.TLabel
        Me.TLabel91 = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowAvgFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3FlowSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll3Pca = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll3PcaBolusDuration = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusDurationName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3PcaSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll3Cleaning = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll3CleaningSecondsRemaining = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3CleaningSecondsRemainingName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll3Test = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAllCh2 = New EvreRex.TransparentControls.TPanelVista
        Me.pnlViewAll2Occ = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll2OccPeakSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccPeakSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccPeakPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccPeakPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2OccPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2Name = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll2Flow = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel73 = New EvreRex.TransparentControls.TLabel
        Me.TLabel75 = New EvreRex.TransparentControls.TLabel
        Me.TLabel83 = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowAvgFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2FlowSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll2Pca = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll2PcaBolusDuration = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusDurationName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2PcaSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll2Cleaning = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll2CleaningSecondsRemaining = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2CleaningSecondsRemainingName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll2Test = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAllCh1 = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll1Name = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll1Occ = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll1OccPeakSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccPeakSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccPeakPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccPeakPressure = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1OccPressureName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll1Flow = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel125 = New EvreRex.TransparentControls.TLabel
        Me.TLabel127 = New EvreRex.TransparentControls.TLabel
        Me.TLabel128 = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowAvgFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1FlowSecondsName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll1Cleaning = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll1CleaningSecondsRemaining = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1CleaningSecondsRemainingName = New EvreRex.TransparentControls.TLabel
        Me.pnlViewAll1Pca = New EvreRex.TransparentControls.TPanelVista
        Me.lblViewAll1PcaBolusDuration = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusVolume = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusDurationName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1PcaSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblViewAll1Test = New EvreRex.TransparentControls.TLabel
        Me.tbSystemTools = New EvreRex.ToolBar.TabPage
        Me.pnlSettingsTab = New EvreRex.TransparentControls.TPanel
        Me.TVistaButton1 = New EvreRex.TransparentControls.TVistaButton
        Me.pnlNetInfo = New EvreRex.TransparentControls.TPanel
        Me.cboDhcp = New EvreRex.RoundComboBox.RoundComboBox
        Me.lblNetInfoAddressTypeName = New EvreRex.TransparentControls.TLabel
        Me.cmdNetInfoRenew = New EvreRex.TransparentControls.TVistaButton
        Me.cmdNetInfoCancel = New EvreRex.TransparentControls.TVistaButton
        Me.cmdNetInfoOk = New EvreRex.TransparentControls.TVistaButton
        Me.lblNetInfoNetworkName = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoMacAddress = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoDefaultGateway = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoSubnetMask = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoIpAddress = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoNetworkNameName = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoMacAddressName = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoDefaultGatewayName = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoSubnetMaskName = New EvreRex.TransparentControls.TLabel
        Me.lblNetInfoIpAddressName = New EvreRex.TransparentControls.TLabel
        Me.lblNetworkSettingsName = New EvreRex.TransparentControls.TLabel
        Me.cmdNetInfoBack = New EvreRex.TransparentControls.TVistaButton
        Me.pnlSettingsSystemSetup = New EvreRex.TransparentControls.TPanel
        Me.cmdSoundPicker = New EvreRex.TransparentControls.TVistaButton
        Me.cmdColorPicker = New EvreRex.TransparentControls.TVistaButton
        Me.pnlSystemSetup = New EvreRex.TransparentControls.TPanelVista
        Me.lstSystemSetup = New EvreRex.TouchList.TouchList
        Me.cmdSystemSetupBack = New EvreRex.TransparentControls.TVistaButton
        Me.lblSystemSetupTitle = New EvreRex.TransparentControls.TLabel
        Me.pnlSettingsSystemMaintenance = New EvreRex.TransparentControls.TPanel
        Me.pnlSystemMaintenance = New EvreRex.TransparentControls.TPanelVista
        Me.lstSystemMaintenance = New EvreRex.TouchList.TouchList
        Me.cmdSystemMaintenanceBack = New EvreRex.TransparentControls.TVistaButton
        Me.TLabel4 = New EvreRex.TransparentControls.TLabel
        Me.pnlSettings3 = New EvreRex.TransparentControls.TPanelVista
        Me.lstSettings3 = New EvreRex.TouchList.TouchList
        Me.pnlSettings2 = New EvreRex.TransparentControls.TPanelVista
        Me.lstSettings2 = New EvreRex.TouchList.TouchList
        Me.pnlSettings1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstSettings1 = New EvreRex.TouchList.TouchList
        Me.pnlSettingsSystemInfo = New EvreRex.TransparentControls.TPanel
        Me.lblBackPlaneFirmwareRevision = New EvreRex.TransparentControls.TLabel
        Me.lblBackPlaneFirmwareRevisionName = New EvreRex.TransparentControls.TLabel
        Me.lblOsVersion = New EvreRex.TransparentControls.TLabel
        Me.lblOsVersionName = New EvreRex.TransparentControls.TLabel
        Me.lblFrameSerialNo = New EvreRex.TransparentControls.TLabel
        Me.lblFrameSerialNoName = New EvreRex.TransparentControls.TLabel
        Me.lblHardwareVersion = New EvreRex.TransparentControls.TLabel
        Me.lblHardwareVersionName = New EvreRex.TransparentControls.TLabel
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.lblSoftwareVersion = New EvreRex.TransparentControls.TLabel
        Me.lblSoftwareVersionName = New EvreRex.TransparentControls.TLabel
        Me.cmdSystemInfoBack = New EvreRex.TransparentControls.TVistaButton
        Me.TLabel42 = New EvreRex.TransparentControls.TLabel
        Me.cmdClearDebugText = New EvreRex.TransparentControls.TVistaButton
        Me.chkDebugTerminal = New EvreRex.TransparentControls.TCheckBox
        Me.txtComInput = New EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline
        Me.cmdSendDropDown = New EvreRex.TransparentControls.TVistaButton
        Me.cboSendCommand = New EvreRex.RoundComboBox.RoundComboBox
        Me.cmdExit = New EvreRex.TransparentControls.TVistaButton
        Me.cboComPort = New EvreRex.RoundComboBox.RoundComboBox
        Me.lblDebugCommPort = New EvreRex.TransparentControls.TLabel
        Me.pnlCommand = New EvreRex.TransparentControls.TPanel
        Me.lblDutAsset = New EvreRex.TransparentControls.TLabel
        Me.cmdIgnoreThisButton = New EvreRex.TransparentControls.TVistaButton
        Me.lblDateTime = New EvreRex.TransparentControls.TLabel
        Me.pnlCmd4 = New EvreRex.TransparentControls.TPanelVista
        Me.lstCmd4 = New EvreRex.TouchList.TouchList
        Me.pnlCmd3 = New EvreRex.TransparentControls.TPanelVista
        Me.lstCmd3 = New EvreRex.TouchList.TouchList
        Me.pnlCmd2 = New EvreRex.TransparentControls.TPanelVista
        Me.lstCmd2 = New EvreRex.TouchList.TouchList
        Me.pnlCmd1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstCmd1 = New EvreRex.TouchList.TouchList
        Me.lblIdle = New EvreRex.TransparentControls.TLabel
        Me.tmrDateTime = New System.Windows.Forms.Timer
        Me.pnlFlowTest = New EvreRex.TransparentControls.TPanel
        Me.lblFlowTitle = New EvreRex.TransparentControls.TLabel
        Me.pnlFlowData = New EvreRex.TransparentControls.TPanel
        Me.lblFlowDataWeightUnit = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataWeightMeas = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataWeight = New EvreRex.TransparentControls.TLabel
        Me.TPanelVista1 = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel21 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowInstFlow = New EvreRex.TransparentControls.TLabel
        Me.TLabel20 = New EvreRex.TransparentControls.TLabel
        Me.TLabel14 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataInstantFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowMinInstFlow = New EvreRex.TransparentControls.TLabel
        Me.TLabel11 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataAverageFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowMaxInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataMaxInst = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataMinInst = New EvreRex.TransparentControls.TLabel
        Me.lblFlowMeasurements = New EvreRex.TransparentControls.TLabel
        Me.TLabel16 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowPercentError = New EvreRex.TransparentControls.TLabel
        Me.lblFlowPercentErrorParam = New EvreRex.TransparentControls.TLabel
        Me.lblFlowVolumeUnit = New EvreRex.TransparentControls.TLabel
        Me.lblFlowVolume = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataVolume = New EvreRex.TransparentControls.TLabel
        Me.lblFlowPressUnits = New EvreRex.TransparentControls.TLabel
        Me.lblFlowPressure = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataPressure = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataTimeUnit = New EvreRex.TransparentControls.TLabel
        Me.lblFlowSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDataTime = New EvreRex.TransparentControls.TLabel
        Me.pnlFlowDone = New EvreRex.TransparentControls.TPanel
        Me.lblFlowDoneWeight = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneWeightMeas = New EvreRex.TransparentControls.TLabel
        Me.lblFlowTestFailMsg = New EvreRex.TransparentControls.TLabel
        Me.lblFlowTestPassFail = New EvreRex.TransparentControls.TLabel
        Me.cmdFlowAbort = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowSaveData = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowNextStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowRedoStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowPrevStep = New EvreRex.TransparentControls.TVistaButton
        Me.TLabel26 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDonePercentError = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDonePercentErrorParam = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneVolumeUnit = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneVolume = New EvreRex.TransparentControls.TLabel
        Me.TLabel39 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneWeightUnit = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneTime = New EvreRex.TransparentControls.TLabel
        Me.TPanelVista2 = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel24 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.TLabel27 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneMinInstFlow = New EvreRex.TransparentControls.TLabel
        Me.TLabel31 = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneAverage = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneMaxInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneMaxInst = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneMinInst = New EvreRex.TransparentControls.TLabel
        Me.lblFlowDoneMeasurements = New EvreRex.TransparentControls.TLabel
        Me.pnlFlowGraph = New EvreRex.TransparentControls.TPanel
        Me.lblFlowGraphPercentError = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphPercentErrorParam = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphTime = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblFlowGraphAvgFlowName = New EvreRex.TransparentControls.TLabel
        Me.cmdFlowGraphAvgInst = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowGraphVolume = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowGraphPercentError = New EvreRex.TransparentControls.TVistaButton
        Me.chtFlow = New EvreRex.LineChart.LineChart
        Me.pnlFlowInstr = New EvreRex.TransparentControls.TPanel
        Me.RoundTextBoxMultiline2 = New EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline
        Me.lblFlowStatus = New EvreRex.TransparentControls.TLabel
        Me.lblFlowTestTemplate = New EvreRex.TransparentControls.TLabel
        Me.cmdFlowSaveTest = New EvreRex.TransparentControls.TVistaButton
        Me.pnlFlow1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstFlow1 = New EvreRex.TouchList.TouchList
        Me.cmdFlowBack = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowGraph = New EvreRex.TransparentControls.TVistaButton
        Me.cmdFlowStartStop = New EvreRex.TransparentControls.TVistaButton
        Me.lblFlowTest = New EvreRex.TransparentControls.TLabel
        Me.tmrCmd = New System.Windows.Forms.Timer
        Me.msgError = New EvreRex.MessageBox.MessageBox(Me.components)
        Me.msgPrimeDrain = New EvreRex.MessageBox.MessageBox(Me.components)
        Me.tmrReadData = New System.Windows.Forms.Timer
        Me.pnlDebugCommunications = New EvreRex.TransparentControls.TPanel
        Me.cmdDebugBack = New EvreRex.TransparentControls.TVistaButton
        Me.lblDebugCommsTitle = New EvreRex.TransparentControls.TLabel
        Me.tmrCh1RunSequence = New System.Windows.Forms.Timer
        Me.tmrCh2RunSequence = New System.Windows.Forms.Timer
        Me.tmrCh3RunSequence = New System.Windows.Forms.Timer
        Me.tmrCh4RunSequence = New System.Windows.Forms.Timer
        Me.pnlConfiguring = New EvreRex.TransparentControls.TPanelVista
        Me.lblConfiguringText2 = New EvreRex.TransparentControls.TLabel
        Me.lblConfiguringText1 = New EvreRex.TransparentControls.TLabel
        Me.pnlASResults = New EvreRex.TransparentControls.TPanel
        Me.lblAsResultsTitle = New EvreRex.TransparentControls.TLabel
        Me.pnlAsResults1 = New EvreRex.TransparentControls.TPanelVista
        Me.pnlAsResultsPrintSelect = New EvreRex.TransparentControls.TPanelVista
        Me.TLabel193 = New EvreRex.TransparentControls.TLabel
        Me.cmdAsResultsPrintPdf = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsResultsPrintLocal = New EvreRex.TransparentControls.TVistaButton
        Me.lstAsResults1 = New EvreRex.TouchList.TouchList
        Me.cmdAsResultsBack = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsResultsNextDut = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsResultsPrintReport = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsResultsSaveResults = New EvreRex.TransparentControls.TVistaButton
        Me.pnlDutInfo = New EvreRex.TransparentControls.TPanel
        Me.cmdDutInfoClear = New EvreRex.TransparentControls.TVistaButton
        Me.cmdDutInfoBack = New EvreRex.TransparentControls.TVistaButton
        Me.cmdDutInfoNext = New EvreRex.TransparentControls.TVistaButton
        Me.txtDutTechnician = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtDutSerial = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtDutModel = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtDutManuf = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtDutPumpId = New EvreRex.RoundTextBox.RoundTextBox
        Me.lblDutTechnician = New EvreRex.TransparentControls.TLabel
        Me.lblDutSerial = New EvreRex.TransparentControls.TLabel
        Me.lblDutModel = New EvreRex.TransparentControls.TLabel
        Me.lblDutManuf = New EvreRex.TransparentControls.TLabel
        Me.lblDutPumpId = New EvreRex.TransparentControls.TLabel
        Me.lblDutInformationTitle = New EvreRex.TransparentControls.TLabel
        Me.pnlPcaTest = New EvreRex.TransparentControls.TPanel
        Me.lblPcaTitle = New EvreRex.TransparentControls.TLabel
        Me.pnlPcaGraph = New EvreRex.TransparentControls.TPanel
        Me.lblPcaGraphSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphElapsedTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBolusVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBolusFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBasalFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBasalFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblPcaGraphBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.chtPca = New EvreRex.LineChart.LineChart
        Me.pnlPcaData = New EvreRex.TransparentControls.TPanel
        Me.lblPcaDataTotalVolumeName = New EvreRex.TransparentControls.TLabel
        Me.TLabel158 = New EvreRex.TransparentControls.TLabel
        Me.TLabel157 = New EvreRex.TransparentControls.TLabel
        Me.TLabel78 = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataAvgName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblBolusDFlow = New EvreRex.TransparentControls.TLabel
        Me.lblBolusDVolume = New EvreRex.TransparentControls.TLabel
        Me.lblBolusDDuration = New EvreRex.TransparentControls.TLabel
        Me.lblBolusDInterval = New EvreRex.TransparentControls.TLabel
        Me.lblBolusD = New EvreRex.TransparentControls.TLabel
        Me.lblBolusCFlow = New EvreRex.TransparentControls.TLabel
        Me.lblBolusCVolume = New EvreRex.TransparentControls.TLabel
        Me.lblBolusCDuration = New EvreRex.TransparentControls.TLabel
        Me.lblBolusCInterval = New EvreRex.TransparentControls.TLabel
        Me.lblBolusC = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAvgVolume = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAvgDuration = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAvgInterval = New EvreRex.TransparentControls.TLabel
        Me.lblBolusBFlow = New EvreRex.TransparentControls.TLabel
        Me.lblBolusBVolume = New EvreRex.TransparentControls.TLabel
        Me.lblBolusBDuration = New EvreRex.TransparentControls.TLabel
        Me.lblBolusBInterval = New EvreRex.TransparentControls.TLabel
        Me.lblBolusB = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAFlow = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAVolume = New EvreRex.TransparentControls.TLabel
        Me.lblBolusADuration = New EvreRex.TransparentControls.TLabel
        Me.lblBolusAInterval = New EvreRex.TransparentControls.TLabel
        Me.lblBolusA = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataBolusDurationName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataBolusIntervalName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaInstFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataInstFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaTotalVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataBasalFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDataTimeName = New EvreRex.TransparentControls.TLabel
        Me.pnlPcaDone = New EvreRex.TransparentControls.TPanel
        Me.TLabel165 = New EvreRex.TransparentControls.TLabel
        Me.TLabel159 = New EvreRex.TransparentControls.TLabel
        Me.lblPcaTestFailMsg = New EvreRex.TransparentControls.TLabel
        Me.cmdPcaAbort = New EvreRex.TransparentControls.TVistaButton
        Me.cmdPcaSaveData = New EvreRex.TransparentControls.TVistaButton
        Me.lblPcaDoneBolusCount = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBolusCountName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneTotalVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBasalFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAvgName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneDFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneDVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneDDuration = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneDInterval = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneD = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneCFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneCVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneCDuration = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneCInterval = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneC = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAvgFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAvgVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAvgDuration = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAvgInterval = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBDuration = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBInterval = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneB = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAFlow = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAVolume = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneADuration = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneAInterval = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneA = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBolusFlowName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBolusDurationName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBolusIntervalName = New EvreRex.TransparentControls.TLabel
        Me.lblPcaDoneBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.cmdPcaNextStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdPcaRedoStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdPcaPrevStep = New EvreRex.TransparentControls.TVistaButton
        Me.lblPcaTestPassFail = New EvreRex.TransparentControls.TLabel
        Me.lblPcaStatus = New EvreRex.TransparentControls.TLabel
        Me.lblPcaTestTemplate = New EvreRex.TransparentControls.TLabel
        Me.cmdPcaSaveTest = New EvreRex.TransparentControls.TVistaButton
        Me.pnlPca1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstPca1 = New EvreRex.TouchList.TouchList
        Me.cmdPcaBack = New EvreRex.TransparentControls.TVistaButton
        Me.cmdPcaGraph = New EvreRex.TransparentControls.TVistaButton
        Me.cmdPcaStartStop = New EvreRex.TransparentControls.TVistaButton
        Me.lblPcaTest = New EvreRex.TransparentControls.TLabel
        Me.pnlOccTest = New EvreRex.TransparentControls.TPanel
        Me.lblOccTitle = New EvreRex.TransparentControls.TLabel
        Me.pnlOccGraph = New EvreRex.TransparentControls.TPanel
        Me.lblOccGraphPeakSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphPeakPress = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphPress = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphPeakTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphPeakPressName = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphCurrentTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccGraphCurrentPressName = New EvreRex.TransparentControls.TLabel
        Me.chtOcc = New EvreRex.LineChart.LineChart
        Me.pnlOccDone = New EvreRex.TransparentControls.TPanel
        Me.lblOccTestPassFail = New EvreRex.TransparentControls.TLabel
        Me.TLabel171 = New EvreRex.TransparentControls.TLabel
        Me.lblOccDonePressureUnit = New EvreRex.TransparentControls.TLabel
        Me.lblOccTestFailMsg = New EvreRex.TransparentControls.TLabel
        Me.cmdOccAbort = New EvreRex.TransparentControls.TVistaButton
        Me.cmdOccSaveData = New EvreRex.TransparentControls.TVistaButton
        Me.lblOccDoneAlarmSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblOccDoneAlarmTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDoneVolume = New EvreRex.TransparentControls.TLabel
        Me.lblOccDonePeakSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblOccDonePressure = New EvreRex.TransparentControls.TLabel
        Me.lblOccDoneBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDonePeakTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDonePeakPressureName = New EvreRex.TransparentControls.TLabel
        Me.cmdOccNextStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdOccRedoStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdOccPrevStep = New EvreRex.TransparentControls.TVistaButton
        Me.pnlOccData = New EvreRex.TransparentControls.TPanel
        Me.lblOccDataInstructions = New EvreRex.TransparentControls.TLabel
        Me.lblOccPumpType = New EvreRex.TransparentControls.TLabel
        Me.TLabel166 = New EvreRex.TransparentControls.TLabel
        Me.lblOccPeakPressUnit = New EvreRex.TransparentControls.TLabel
        Me.lblOccPressUnit = New EvreRex.TransparentControls.TLabel
        Me.lblOccVolume = New EvreRex.TransparentControls.TLabel
        Me.lblOccPeakTime = New EvreRex.TransparentControls.TLabel
        Me.lblOccSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblOccPress = New EvreRex.TransparentControls.TLabel
        Me.lblOccPeakPress = New EvreRex.TransparentControls.TLabel
        Me.cmdOccAlarm = New EvreRex.TransparentControls.TVistaButton
        Me.lblOccDataBolusVolumeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDataPeakTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDataPeakPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDataCurrentTimeName = New EvreRex.TransparentControls.TLabel
        Me.lblOccDataCurrenPressureName = New EvreRex.TransparentControls.TLabel
        Me.lblOccTestTemplate = New EvreRex.TransparentControls.TLabel
        Me.cmdOccSaveTest = New EvreRex.TransparentControls.TVistaButton
        Me.lblOccStatus = New EvreRex.TransparentControls.TLabel
        Me.pnlOcc1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstOcc1 = New EvreRex.TouchList.TouchList
        Me.cmdOccGraph = New EvreRex.TransparentControls.TVistaButton
        Me.cmdOccStartStop = New EvreRex.TransparentControls.TVistaButton
        Me.cmdOccBack = New EvreRex.TransparentControls.TVistaButton
        Me.lblOccTest = New EvreRex.TransparentControls.TLabel
        Me.pnlCleaning = New EvreRex.TransparentControls.TPanel
        Me.lblCleanSecondsRemaining = New EvreRex.TransparentControls.TLabel
        Me.lblCleanSecondsRemainingName = New EvreRex.TransparentControls.TLabel
        Me.lblCleanSeconds = New EvreRex.TransparentControls.TLabel
        Me.lblCleanSecondsName = New EvreRex.TransparentControls.TLabel
        Me.lblCleaningInstructions = New EvreRex.TransparentControls.TLabel
        Me.cmdCleanStartStop = New EvreRex.TransparentControls.TVistaButton
        Me.cmdCleanBack = New EvreRex.TransparentControls.TVistaButton
        Me.lblCleaningCycleTitle = New EvreRex.TransparentControls.TLabel
        Me.tmrStartupSound = New System.Windows.Forms.Timer
        Me.tmrDebounce = New System.Windows.Forms.Timer
        Me.pnlAutoSequence = New EvreRex.TransparentControls.TPanel
        Me.cmdAsListPrint = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsListEdit = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsListStart = New EvreRex.TransparentControls.TVistaButton
        Me.pnlAsList = New EvreRex.TransparentControls.TPanel
        Me.lblAsListFilename = New EvreRex.TransparentControls.TLabel
        Me.pnlAsList1 = New EvreRex.TransparentControls.TPanelVista
        Me.pnlAsListPrintSelect = New EvreRex.TransparentControls.TPanelVista
        Me.lblAsListPrintTextPrompt = New EvreRex.TransparentControls.TLabel
        Me.cmdAsListPrintPdf = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsListPrintLocal = New EvreRex.TransparentControls.TVistaButton
        Me.lstAsList1 = New EvreRex.TouchList.TouchList
        Me.pnlAs2 = New EvreRex.TransparentControls.TPanelVista
        Me.lstAs2 = New EvreRex.TouchList.TouchList
        Me.pnlAs1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstAs1 = New EvreRex.TouchList.TouchList
        Me.cmdAsListBack = New EvreRex.TransparentControls.TVistaButton
        Me.lblAutoSequences = New EvreRex.TransparentControls.TLabel
        Me.pnlAsEdit = New EvreRex.TransparentControls.TPanel
        Me.pnlAsEditEdit = New EvreRex.TransparentControls.TPanel
        Me.cmdAsEditEditTitle = New EvreRex.TransparentControls.TVistaButton
        Me.TPanelVista3 = New EvreRex.TransparentControls.TPanelVista
        Me.optShowSettings = New EvreRex.TransparentControls.TRadioButton
        Me.optShowInstructions = New EvreRex.TransparentControls.TRadioButton
        Me.cmdAsEditEditDone = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditEditCancel = New EvreRex.TransparentControls.TVistaButton
        Me.lblAsEditEditStepType = New EvreRex.TransparentControls.TLabel
        Me.optAsEditEditInstrStep = New EvreRex.TransparentControls.TRadioButton
        Me.optAsEditEditOccStep = New EvreRex.TransparentControls.TRadioButton
        Me.optAsEditEditPcaStep = New EvreRex.TransparentControls.TRadioButton
        Me.optAsEditEditFlowStep = New EvreRex.TransparentControls.TRadioButton
        Me.pnlAsEditEditInstr = New EvreRex.TransparentControls.TPanel
        Me.txtAsEditEditInstructions = New EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline
        Me.txtAsEditEditTitle = New EvreRex.RoundTextBox.RoundTextBox
        Me.pnlAsEditSettings1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstAsEditSettings1 = New EvreRex.TouchList.TouchList
        Me.txtAsEditDutManuf = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtAsEditDutModel = New EvreRex.RoundTextBox.RoundTextBox
        Me.lblAsEditDutModel = New EvreRex.TransparentControls.TLabel
        Me.lblAsEditDutManuf = New EvreRex.TransparentControls.TLabel
        Me.pnlAsEditAdd = New EvreRex.TransparentControls.TPanel
        Me.cmdAsEditAddCancel = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditAddOk = New EvreRex.TransparentControls.TVistaButton
        Me.optAsAddEnd = New EvreRex.TransparentControls.TRadioButton
        Me.optAsAddAfter = New EvreRex.TransparentControls.TRadioButton
        Me.optAsAddBefore = New EvreRex.TransparentControls.TRadioButton
        Me.optAsAddStart = New EvreRex.TransparentControls.TRadioButton
        Me.lblAddStepText = New EvreRex.TransparentControls.TLabel
        Me.cmdAsEditCancel = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditClear = New EvreRex.TransparentControls.TVistaButton
        Me.lblAsEditTitle = New EvreRex.TransparentControls.TLabel
        Me.cmdAsEditMoveStepDown = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditMoveStepUp = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditEditStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditCopyStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditDeleteStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditAddStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdAsEditSave = New EvreRex.TransparentControls.TVistaButton
        Me.pnlAsEdit1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstAsEdit1 = New EvreRex.TouchList.TouchList
        Me.pnlInstrTest = New EvreRex.TransparentControls.TPanel
        Me.optInstrFailed = New EvreRex.TransparentControls.TRadioButton
        Me.optInstrPassed = New EvreRex.TransparentControls.TRadioButton
        Me.cmdInstrAbort = New EvreRex.TransparentControls.TVistaButton
        Me.lblInstrTitle = New EvreRex.TransparentControls.TLabel
        Me.txtInstrInstructions = New EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline
        Me.cmdInstrNextStep = New EvreRex.TransparentControls.TVistaButton
        Me.cmdInstrPrevStep = New EvreRex.TransparentControls.TVistaButton
        Me.pnlSystemUpdates = New EvreRex.TransparentControls.TPanel
        Me.pnlSysUpdatesFtp = New EvreRex.TransparentControls.TPanel
        Me.lblSysUpdatesConnecting = New EvreRex.TransparentControls.TLabel
        Me.cmdSysUpdatesRefresh = New EvreRex.TransparentControls.TVistaButton
        Me.lblSysUpdatesFtpConnect = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesInternetConnect = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesNetworkConnect = New EvreRex.TransparentControls.TLabel
        Me.cmdSysUpdatesCancel = New EvreRex.TransparentControls.TVistaButton
        Me.cmdSysUpdatesUpdate = New EvreRex.TransparentControls.TVistaButton
        Me.lblSysUpdatesFtpModule = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFtpBackplane = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFtpSoftware = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFtpOs = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFrameModule = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFrameBackplane = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFrameSoftware = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFrameOs = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesModuleName = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesBackplaneName = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesSoftwareName = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesOsName = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesFtpVersion = New EvreRex.TransparentControls.TLabel
        Me.lblSysUpdatesSystemVersion = New EvreRex.TransparentControls.TLabel
        Me.pnlSysUpdates2 = New EvreRex.TransparentControls.TPanelVista
        Me.lstSysUpdates2 = New EvreRex.TouchList.TouchList
        Me.pnlSysUpdates1 = New EvreRex.TransparentControls.TPanelVista
        Me.lstSysUpdates1 = New EvreRex.TouchList.TouchList
        Me.lblSystemUpdatesTitle = New EvreRex.TransparentControls.TLabel
        Me.cmdSysUpdatesBack = New EvreRex.TransparentControls.TVistaButton
        Me.pnlTransferFiles = New EvreRex.TransparentControls.TPanel
        Me.cmdTransferFilesBack = New EvreRex.TransparentControls.TVistaButton
        Me.imgNewFolder1 = New EvreRex.TransparentControls.TImageButton
        Me.imgFolderUp1 = New EvreRex.TransparentControls.TImageButton
        Me.imgDelete1 = New EvreRex.TransparentControls.TImageButton
        Me.TLabel2 = New EvreRex.TransparentControls.TLabel
        Me.TLabel1 = New EvreRex.TransparentControls.TLabel
        Me.imgCopy1to2 = New EvreRex.TransparentControls.TImageButton
        Me.imgCopy2to1 = New EvreRex.TransparentControls.TImageButton
        Me.imgNewFolder2 = New EvreRex.TransparentControls.TImageButton
        Me.imgFolderUp2 = New EvreRex.TransparentControls.TImageButton
        Me.imgDelete2 = New EvreRex.TransparentControls.TImageButton
        Me.lstDriveList2 = New System.Windows.Forms.ListBox
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.hdrName = New System.Windows.Forms.ColumnHeader
        Me.hdrModified = New System.Windows.Forms.ColumnHeader
        Me.imgDriveSelect2 = New EvreRex.TransparentControls.TImageButton
        Me.lblFilePath2 = New EvreRex.TransparentControls.TLabel
        Me.lblFilePath1 = New EvreRex.TransparentControls.TLabel
        Me.tmrLookForFlashDrive = New System.Windows.Forms.Timer
        Me.tabMain.SuspendLayout()
        Me.tbViewAll.SuspendLayout()
        Me.pnlViewAllCh4.SuspendLayout()
        Me.pnlViewAll4Occ.SuspendLayout()
        Me.pnlViewAll4Flow.SuspendLayout()
        Me.pnlViewAll4Pca.SuspendLayout()
        Me.pnlViewAll4Cleaning.SuspendLayout()
        Me.pnlViewAllCh3.SuspendLayout()
        Me.pnlViewAll3Occ.SuspendLayout()
        Me.pnlViewAll3Flow.SuspendLayout()
        Me.pnlViewAll3Pca.SuspendLayout()
        Me.pnlViewAll3Cleaning.SuspendLayout()
        Me.pnlViewAllCh2.SuspendLayout()
        Me.pnlViewAll2Occ.SuspendLayout()
        Me.pnlViewAll2Flow.SuspendLayout()
        Me.pnlViewAll2Pca.SuspendLayout()
        Me.pnlViewAll2Cleaning.SuspendLayout()
        Me.pnlViewAllCh1.SuspendLayout()
        Me.pnlViewAll1Occ.SuspendLayout()
        Me.pnlViewAll1Flow.SuspendLayout()
        Me.pnlViewAll1Cleaning.SuspendLayout()
        Me.pnlViewAll1Pca.SuspendLayout()
        Me.tbSystemTools.SuspendLayout()
        Me.pnlSettingsTab.SuspendLayout()
        Me.pnlNetInfo.SuspendLayout()
        CType(Me.cboDhcp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettingsSystemSetup.SuspendLayout()
        Me.pnlSystemSetup.SuspendLayout()
        CType(Me.lstSystemSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettingsSystemMaintenance.SuspendLayout()
        Me.pnlSystemMaintenance.SuspendLayout()
        CType(Me.lstSystemMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettings3.SuspendLayout()
        CType(Me.lstSettings3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettings2.SuspendLayout()
        CType(Me.lstSettings2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettings1.SuspendLayout()
        CType(Me.lstSettings1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettingsSystemInfo.SuspendLayout()
        CType(Me.cboSendCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboComPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCommand.SuspendLayout()
        Me.pnlCmd4.SuspendLayout()
        CType(Me.lstCmd4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCmd3.SuspendLayout()
        CType(Me.lstCmd3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCmd2.SuspendLayout()
        CType(Me.lstCmd2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCmd1.SuspendLayout()
        CType(Me.lstCmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFlowTest.SuspendLayout()
        Me.pnlFlowData.SuspendLayout()
        Me.TPanelVista1.SuspendLayout()
        Me.pnlFlowDone.SuspendLayout()
        Me.TPanelVista2.SuspendLayout()
        Me.pnlFlowGraph.SuspendLayout()
        Me.pnlFlowInstr.SuspendLayout()
        Me.pnlFlow1.SuspendLayout()
        CType(Me.lstFlow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDebugCommunications.SuspendLayout()
        Me.pnlConfiguring.SuspendLayout()
        Me.pnlASResults.SuspendLayout()
        Me.pnlAsResults1.SuspendLayout()
        Me.pnlAsResultsPrintSelect.SuspendLayout()
        CType(Me.lstAsResults1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDutInfo.SuspendLayout()
        Me.pnlPcaTest.SuspendLayout()
        Me.pnlPcaGraph.SuspendLayout()
        Me.pnlPcaData.SuspendLayout()
        Me.pnlPcaDone.SuspendLayout()
        Me.pnlPca1.SuspendLayout()
        CType(Me.lstPca1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOccTest.SuspendLayout()
        Me.pnlOccGraph.SuspendLayout()
        Me.pnlOccDone.SuspendLayout()
        Me.pnlOccData.SuspendLayout()
        Me.pnlOcc1.SuspendLayout()
        CType(Me.lstOcc1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCleaning.SuspendLayout()
        Me.pnlAutoSequence.SuspendLayout()
        Me.pnlAsList.SuspendLayout()
        Me.pnlAsList1.SuspendLayout()
        Me.pnlAsListPrintSelect.SuspendLayout()
        CType(Me.lstAsList1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAs2.SuspendLayout()
        CType(Me.lstAs2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAs1.SuspendLayout()
        CType(Me.lstAs1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAsEdit.SuspendLayout()
        Me.pnlAsEditEdit.SuspendLayout()
        Me.TPanelVista3.SuspendLayout()
        Me.pnlAsEditEditInstr.SuspendLayout()
        Me.pnlAsEditSettings1.SuspendLayout()
        CType(Me.lstAsEditSettings1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAsEditAdd.SuspendLayout()
        Me.pnlAsEdit1.SuspendLayout()
        CType(Me.lstAsEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInstrTest.SuspendLayout()
        Me.pnlSystemUpdates.SuspendLayout()
        Me.pnlSysUpdatesFtp.SuspendLayout()
        Me.pnlSysUpdates2.SuspendLayout()
        CType(Me.lstSysUpdates2, System.ComponentModel.ISupportInitialize).BeginInit()
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()
        InitializeComponentPart10()
        InitializeComponentPart11()
        InitializeComponentPart12()
    End Sub

End Class
