Imports EvreRex.Common.Objects
Imports System.IO.Ports
Imports EvreRex.RoundTextBox
Imports EvreRex.TouchList
Imports System.Threading
Imports System.Data.OleDb
Imports EvreRex.TouchList.Objects
Imports VALRETRO.ucGraphHost
Imports GARSALIX.Components.PDF4NET
Imports GARSALIX.Components.PDF4NET.PDFDocument
Imports GARSALIX.Components.PDF4NET.Fonts
Imports GARSALIX.Components.PDF4NET.Graphics
Imports GARSALIX.Components.PDF4NET.PDFFile
Imports GARSALIX.Components.PDF4NET.Graphics.Shapes
Imports GARSALIX.Components.PDF4NET.IO
Imports GARSALIX.Components.PDF4NET.Graphics.Text
Imports GARSALIX.Components.PDF4NET.Graphics.Fonts
Imports VALRETRO.Questionnaire
Imports VALRETRO.Sample


Imports EvreRex.Common.Communications
Imports EvreRex.Common
Imports VALRETRO.SampleFlow.IfElseCollection
Imports EvreRex.Common3500
Imports VALRETRO.GasSettings

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Variables"
#End Region


End Class
