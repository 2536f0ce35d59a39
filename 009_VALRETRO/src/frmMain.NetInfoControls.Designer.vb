Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblNetInfoNetworkNameName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoMacAddressName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoDefaultGatewayName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoSubnetMaskName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoIpAddressName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoNetworkName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoMacAddress As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoDefaultGateway As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoSubnetMask As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblNetInfoIpAddress As EvreRex.TransparentControls.TLabel
    Friend WithEvents cmdNetInfoRenew As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdNetInfoCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdNetInfoOk As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cboDhcp As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents lblNetInfoAddressTypeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents cmdAsListPrint As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlAsListPrintSelect As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents cmdAsListPrintPdf As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsListPrintLocal As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblAsListPrintTextPrompt As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblAsListFilename As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlAsResultsPrintSelect As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents TLabel193 As EvreRex.TransparentControls.TLabel
    Friend WithEvents cmdAsResultsPrintPdf As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsResultsPrintLocal As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents TVistaButton1 As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblFlowDataWeightUnit As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataWeightMeas As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataWeight As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDoneWeightMeas As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDoneWeight As EvreRex.TransparentControls.TLabel
    Friend WithEvents cmdAsEditEditTitle As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblFlowTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents txtAsEditDutModel As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents lblAsEditDutManuf As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblAsEditDutModel As EvreRex.TransparentControls.TLabel
    Friend WithEvents txtAsEditDutManuf As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents pnlTransferFiles As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdTransferFilesBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblFilePath2 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFilePath1 As EvreRex.TransparentControls.TLabel
    Friend WithEvents imgDriveSelect2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents lstDriveList2 As System.Windows.Forms.ListBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents hdrName As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView2 As System.Windows.Forms.ListView

End Class
