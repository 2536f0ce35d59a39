Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlSystemSetup As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSystemSetup As EvreRex.TouchList.TouchList
    Friend WithEvents pnlSettingsSystemMaintenance As EvreRex.TransparentControls.TPanel
    Friend WithEvents pnlSystemMaintenance As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSystemMaintenance As EvreRex.TouchList.TouchList
    Friend WithEvents cmdSystemMaintenanceBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents TLabel4 As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlDebugCommunications As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdDebugBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblDebugCommsTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents tmrCh1RunSequence As System.Windows.Forms.Timer
    Friend WithEvents tmrCh2RunSequence As System.Windows.Forms.Timer
    Friend WithEvents tmrCh3RunSequence As System.Windows.Forms.Timer
    Friend WithEvents tmrCh4RunSequence As System.Windows.Forms.Timer
    Friend WithEvents lblFlowDataPressure As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataTimeUnit As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowPressure As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowPressUnits As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowVolumeUnit As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataAverageFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel11 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowAvgFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel14 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataInstantFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel16 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowPercentError As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowPercentErrorParam As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataMinInst As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataMaxInst As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowMinInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowMaxInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel21 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel20 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TPanelVista1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lblFlowMeasurements As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlConfiguring As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lblConfiguringText2 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblConfiguringText1 As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlFlowGraph As EvreRex.TransparentControls.TPanel
    Friend WithEvents chtFlow As EvreRex.LineChart.LineChart
    Friend WithEvents cmdFlowGraphVolume As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdFlowGraphPercentError As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdFlowGraphAvgInst As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlASResults As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdAsResultsBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsResultsNextDut As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsResultsPrintReport As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsResultsSaveResults As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlDutInfo As EvreRex.TransparentControls.TPanel
    Friend WithEvents lblDutInformationTitle As EvreRex.TransparentControls.TLabel

End Class
