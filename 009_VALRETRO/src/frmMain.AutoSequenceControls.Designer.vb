Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblOccTestTemplate As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlAs2 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstAs2 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlAs1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstAs1 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlAsList As EvreRex.TransparentControls.TPanel
    Friend WithEvents lstAsList1 As EvreRex.TouchList.TouchList
    Friend WithEvents cmdAsListEdit As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsListStart As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlAsList1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents pnlAsEdit As EvreRex.TransparentControls.TPanel
    Friend WithEvents pnlAsEdit1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstAsEdit1 As EvreRex.TouchList.TouchList
    Friend WithEvents cmdAsEditSave As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditMoveStepDown As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditMoveStepUp As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditEditStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditCopyStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditDeleteStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditAddStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditClear As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblAsEditTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlAsEditEdit As EvreRex.TransparentControls.TPanel
    Friend WithEvents pnlAsEditSettings1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstAsEditSettings1 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlAsEditAdd As EvreRex.TransparentControls.TPanel
    Friend WithEvents optAsAddEnd As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents optAsAddAfter As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents optAsAddBefore As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents optAsAddStart As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents lblAddStepText As EvreRex.TransparentControls.TLabel
    Friend WithEvents cmdAsEditAddCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdAsEditAddOk As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlAsEditEditInstr As EvreRex.TransparentControls.TPanel
    Friend WithEvents txtAsEditEditInstructions As EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline
    Friend WithEvents txtAsEditEditTitle As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents lblAsEditEditStepType As EvreRex.TransparentControls.TLabel
    Friend WithEvents optAsEditEditInstrStep As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents optAsEditEditOccStep As EvreRex.TransparentControls.TRadioButton
    Friend WithEvents optAsEditEditPcaStep As EvreRex.TransparentControls.TRadioButton

End Class
