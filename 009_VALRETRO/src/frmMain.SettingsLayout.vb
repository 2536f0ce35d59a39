Imports EvreRex.TransparentControls
Imports EvreRex.MessageBox
Imports VALRETRO.VALRETRO
Imports EvreRex.RoundComboBox
Imports EvreRex.Keyboard
Imports VALRETRO.frmMain.Common.Enumerations


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region

#Region "User Interface Definitions"

#End Region


End Class
