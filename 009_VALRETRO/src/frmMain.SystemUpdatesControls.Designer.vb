Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents optInstrPassed As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents TLabel158 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel157 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel78 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel165 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel159 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccPressUnit As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel166 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccPeakPressUnit As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccDonePressureUnit As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel171 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOsVersion As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOsVersionName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblBackPlaneFirmwareRevision As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblBackPlaneFirmwareRevisionName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBolusCountName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphElapsedTimeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBolusVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBolusVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBolusFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBolusFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBasalFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBasalFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaGraphBolusCount As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlSystemUpdates As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdSysUpdatesBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlSysUpdates1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSysUpdates1 As EvreRex.TouchList.TouchList
    Friend WithEvents lblSystemUpdatesTitle As EvreRex.TransparentControls.TLabel

    Friend WithEvents pnlSysUpdates2 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSysUpdates2 As EvreRex.TouchList.TouchList

    Friend WithEvents pnlSysUpdatesFtp As EvreRex.TransparentControls.TPanel

    Friend WithEvents lblSysUpdatesModuleName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesBackplaneName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesSoftwareName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesOsName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFtpVersion As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesSystemVersion As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFtpModule As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFtpBackplane As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFtpSoftware As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFtpOs As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFrameModule As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFrameBackplane As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFrameSoftware As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFrameOs As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesFtpConnect As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesInternetConnect As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblSysUpdatesNetworkConnect As EvreRex.TransparentControls.TLabel

    Friend WithEvents cmdSysUpdatesCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdSysUpdatesUpdate As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdSysUpdatesRefresh As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblSysUpdatesConnecting As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlNetInfo As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdNetInfoBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblNetworkSettingsName As EvreRex.TransparentControls.TLabel
End Class
