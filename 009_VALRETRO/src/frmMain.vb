' Declares the main form's controls and the working state that its other code shares: touch-list
' styles, string lists, arrays of running extremes and of bolus and occlusion figures, chart axes
' and data series, serial ports, and native entry points into coredll and WinINet. No method body
' appears here, so nothing in this part runs by itself; the fields only carry data between the
' handlers, timers and setup code of the same partial class. Every reference field, list and
' unsized array starts as Nothing, and every number and flag starts at zero or False, so each must
' be created, sized or set before it is read. Controls marked Friend WithEvents connect to any
' Handles clauses in the class as soon as they are assigned.
Imports System.Threading
Imports System.Runtime.InteropServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The tab control's pages are declared as separate fields below it. Because every field here
    ''' is WithEvents, a handler bound with Handles follows whatever instance the field holds, and
    ''' reassigning a field moves the handler to the new instance.
    ''' </summary>
    Friend WithEvents tabMain As EvreRex.ToolBar.TabControl
    Friend WithEvents tbCh1 As EvreRex.ToolBar.TabPage
    Friend WithEvents tbCh2 As EvreRex.ToolBar.TabPage
    Friend WithEvents tbCh3 As EvreRex.ToolBar.TabPage
    Friend WithEvents tbCh4 As EvreRex.ToolBar.TabPage
    Friend WithEvents tbViewAll As EvreRex.ToolBar.TabPage
    Friend WithEvents tbSystemTools As EvreRex.ToolBar.TabPage
    ''' <summary>
    ''' Declaring a list after its panel does not place it inside that panel; the parent is set only
    ''' where a control is added to another control's Controls collection.
    ''' </summary>
    Friend WithEvents pnlCommand As EvreRex.TransparentControls.TPanel
    Friend WithEvents lblIdle As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlCmd1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstCmd1 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlCmd2 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstCmd2 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlCmd4 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstCmd4 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlCmd3 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstCmd3 As EvreRex.TouchList.TouchList
    Friend WithEvents lblDateTime As EvreRex.TransparentControls.TLabel
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly. A slow handler delays every other UI event, including the Tick of tmrCmd,
    ''' tmrReadData and tmrLookForFlashDrive.
    ''' </summary>
    Friend WithEvents tmrDateTime As System.Windows.Forms.Timer
    Friend WithEvents pnlFlowTest As EvreRex.TransparentControls.TPanel
    Friend WithEvents lblFlowTest As EvreRex.TransparentControls.TLabel
    Friend WithEvents cmdFlowBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdFlowGraph As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdFlowStartStop As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlFlow1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstFlow1 As EvreRex.TouchList.TouchList
    Friend WithEvents tmrCmd As System.Windows.Forms.Timer
    Friend WithEvents lblDebugCommPort As EvreRex.TransparentControls.TLabel
    Friend WithEvents cboComPort As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cmdExit As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cboSendCommand As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cmdSendDropDown As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents chkDebugTerminal As EvreRex.TransparentControls.TCheckBox
    Friend WithEvents txtComInput As EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline
    Friend WithEvents cmdClearDebugText As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents msgError As EvreRex.MessageBox.MessageBox
    Friend WithEvents pnlFlowData As EvreRex.TransparentControls.TPanel
    Friend WithEvents msgPrimeDrain As EvreRex.MessageBox.MessageBox
    Friend WithEvents tmrReadData As System.Windows.Forms.Timer
    Friend WithEvents lblFlowSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFlowDataTime As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlSettings2 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSettings2 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlSettings1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSettings1 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlSettings3 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstSettings3 As EvreRex.TouchList.TouchList
    Friend WithEvents pnlSettingsSystemSetup As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdSystemSetupBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblSystemSetupTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDataTotalVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDataBasalFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDataTimeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlPcaDone As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdPcaNextStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdPcaRedoStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdPcaPrevStep As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblPcaTestPassFail As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlPcaGraph As EvreRex.TransparentControls.TPanel
    Friend WithEvents chtPca As EvreRex.LineChart.LineChart
    Friend WithEvents pnlOccTest As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdOccGraph As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdOccStartStop As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdOccBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents lblOccTest As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlOcc1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lstOcc1 As EvreRex.TouchList.TouchList
    Friend WithEvents lblPcaDoneBolusFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBolusDurationName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBolusIntervalName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBolusVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAvgName As EvreRex.TransparentControls.TLabel
    ''' <summary>
    ''' Each letter A to D has five labels: the bare letter plus Flow, Volume, Duration and
    ''' Interval. The Avg set has the same four plus lblPcaDoneAvgName. These are independent
    ''' fields, so filling one set leaves the others as they were.
    ''' </summary>
    Friend WithEvents lblPcaDoneDFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneDVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneDDuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneDInterval As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneD As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneCFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneCVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneCDuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneCInterval As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneC As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAvgFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAvgVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAvgDuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAvgInterval As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBDuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBInterval As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneB As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneADuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneAInterval As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneA As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBolusCount As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBolusCountName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneTotalVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneBasalFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblPcaDoneTimeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlOccData As EvreRex.TransparentControls.TPanel
    Friend WithEvents lblOccDataInstructions As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccPeakTime As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblOccSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3PcaSecondsName As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlViewAll3Flow As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents TLabel89 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel90 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel91 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowAvgFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowInstFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowAvgFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3FlowSecondsName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3Test As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll3Name As EvreRex.TransparentControls.TLabel
    ''' <summary>
    ''' Each view-all value label has a matching label whose name adds Name, for example
    ''' lblViewAll2PcaSeconds and lblViewAll2PcaSecondsName, and the two are set separately.
    ''' </summary>
    Friend WithEvents pnlViewAllCh2 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents pnlViewAll2Flow As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents TLabel73 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel75 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel83 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowAvgFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowInstFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowAvgFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2FlowSecondsName As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlViewAll2Pca As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lblViewAll2PcaBolusDuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusDurationName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusCount As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaBolusCountName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaInstFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2PcaSecondsName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2Test As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll2Name As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlViewAllCh1 As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents pnlViewAll1Pca As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lblViewAll1PcaBolusDuration As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusDurationName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusVolumeName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusCount As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaBolusCountName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaInstFlowName As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaSeconds As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1PcaSecondsName As EvreRex.TransparentControls.TLabel
    Friend WithEvents pnlViewAll1Flow As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents TLabel125 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel127 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel128 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1FlowInstFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1FlowAvgFlow As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblViewAll1FlowVolume As EvreRex.TransparentControls.TLabel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' An ImageList scales every image it holds to its single ImageSize, and images are referred to
    ''' by their position in the list.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tmrLookForFlashDrive As System.Windows.Forms.Timer
    ''' <summary>
    ''' These buttons come in sets ending in 1 and 2. imgCopy1to2 and imgCopy2to1 are separate
    ''' controls, so each direction has its own Click handler.
    ''' </summary>
    Friend WithEvents imgDelete1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgDelete2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgFolderUp1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgFolderUp2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgNewFolder1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgNewFolder2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgCopy1to2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgCopy2to1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents TLabel1 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel2 As EvreRex.TransparentControls.TLabel

#Region "Variables"

    Private x As String
    Private StartTime As Integer
    Private StartTime2 As Integer

    ''' <summary>
    ''' Starts False, so any code that checks it stays silent until the flag is set.
    ''' </summary>
    Private SoundEnabled As Boolean

    ''' <summary>
    ''' Declared as Long, but KernelIoControl takes an Integer. The value fits in 32 bits, so the
    ''' implicit narrowing keeps it unchanged.
    ''' </summary>
    Const IOCTL_HAL_GET_HIVE_CLEAN_FLAG As Long = &H10100C4

    ''' <summary>
    ''' Both buffers are declared as String, and their sizes are passed separately in nInBufSize and
    ''' lnOutBufferSize. The function returns True on success and writes the number of bytes it
    ''' filled into lpBytesReturned, which is ByRef so that the count can come back.
    ''' </summary>
    Declare Function KernelIoControl Lib "coredll" (ByVal dwIoControlCode As Integer, _
    ByVal lpInBuf As String, ByVal nInBufSize As Integer, ByVal lpOutBuf As String, _
    ByVal lnOutBufferSize As Integer, ByRef lpBytesReturned As Integer) As Boolean

    ''' <summary>
    ''' The calling thread waits inside this native call until it returns, so a call from the UI
    ''' thread stops painting and timer ticks until then.
    ''' </summary>
    Declare Function TouchCalibrate Lib "coredll.dll" () As Boolean
    ''' <summary>
    ''' hKey takes a predefined root handle such as HKEY_CURRENT_USER. That constant has no As
    ''' clause, so it takes the type of its hex literal: &amp;H80000001 is an Integer with the value
    ''' -2147483647, which matches this Integer parameter bit for bit. The function returns 0 on
    ''' success.
    ''' </summary>
    Declare Function RegFlushKey Lib "coredll.dll" (ByVal hKey As Integer) As Integer

    Private myProcessTerminalSub As ProcessTerminalDelegate

    'Registry Types
    Public Const HKEY_CURRENT_USER = &H80000001

    ''' <summary>
    ''' Passed as lAccessType to InternetOpenW, this value makes WinINet connect directly without a
    ''' proxy. These constants have no As clause and are typed as Integer from their literals.
    ''' </summary>
    Private Const INTERNET_OPEN_TYPE_DIRECT = 1
    ''' <summary>
    ''' INTERNET_SERVICE_HTTP and INTERNET_SERVICE_FTP are the lService values for InternetConnectW
    ''' and choose the protocol that the connection handle speaks.
    ''' </summary>
    Private Const INTERNET_SERVICE_HTTP = 3

    Private Const INTERNET_SERVICE_FTP = 1

    ''' <summary>
    ''' Windows CE exposes WinINet only through its Unicode entry points, so the W names are spelled
    ''' out. Returns 0 when the session cannot be opened. A nonzero handle is released with
    ''' InternetCloseHandle, after every handle that was made from it. The strings are wide, as the W
    ''' names take them; Nothing passes a null pointer.
    ''' </summary>
    Private Declare Function InternetOpenW Lib "wininet.dll" (<MarshalAs(UnmanagedType.LPWStr)> ByVal sAgent As String, _
        ByVal lAccessType As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal sProxyName As String, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal sProxyBypass As String, ByVal lFlags As Integer) As Integer
    ''' <summary>
    ''' Returns 0 on failure. The handle it returns is made from the session handle, so it has to be
    ''' closed before that session. Unlike the two other WinINet declarations, this one is Public.
    ''' </summary>
    Public Declare Function InternetConnectW Lib "wininet.dll" (ByVal hInternetSession As Integer, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal sServerName As String, ByVal nServerPort As Integer, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal sUserName As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal sPassword As String, _
        ByVal lService As Integer, ByVal lFlags As Integer, ByVal lContext As Integer) As Integer
    ''' <summary>
    ''' Returns nonzero on success. A handle must not be used after it has been passed here.
    ''' </summary>
    Private Declare Function InternetCloseHandle Lib "wininet.dll" (ByVal hInet As Integer) As Integer


    ''' <summary>
    ''' Ch1 to Ch4 are private, and Channels is the one public way to reach the channels. It stays
    ''' Nothing until a list is assigned.
    ''' </summary>
    Private Ch1 As Channel
    Private Ch2 As Channel
    Private Ch3 As Channel
    Private Ch4 As Channel
    Public Channels As List(Of Channel)
    Private ChAs As Channel

    ''' <summary>
    ''' SerialPort raises DataReceived and ErrorReceived on a worker thread, not on the UI thread. A
    ''' handler attached through these WithEvents fields has to marshal to the form before it
    ''' touches any control.
    ''' </summary>
    Friend WithEvents ComPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ComPort2 As System.IO.Ports.SerialPort
    Friend WithEvents ComPort3 As System.IO.Ports.SerialPort
    Friend WithEvents ComPort4 As System.IO.Ports.SerialPort
    Friend WithEvents ComBackPlane As System.IO.Ports.SerialPort
    ''' <summary>
    ''' Storing a port in this array only copies the reference. Events still come from whatever
    ''' object the WithEvents field holds, so replacing an array element does not move any handler.
    ''' </summary>
    Private ComPorts() As System.IO.Ports.SerialPort
    ''' <summary>
    ''' Nothing until created. Its order is independent of ComPorts, so keeping a name at the same
    ''' index as its port is up to the code that fills both.
    ''' </summary>
    Private ComPortNames As List(Of String)

#Region "Debug Touchlist Variables"

    ''' <summary>
    ''' Each list has a normal and a selected pair of row style and item style. Styling a
    ''' highlighted row means setting both selected styles, because a row style and an item style
    ''' are separate objects.
    ''' </summary>
    Private CommandRowStyle As EvreRex.TouchList.RowStyle
    Private CommandItemStyleText As EvreRex.TouchList.ItemStyleText
    Private CommandSelectedRowStyle As EvreRex.TouchList.RowStyle
    Private CommandSelectedItemStyleText As EvreRex.TouchList.ItemStyleText
#End Region

#Region "Flow Test Touchlist Variables"
    Private FlowRowStyle As EvreRex.TouchList.RowStyle
    Private FlowItemStyleText1 As EvreRex.TouchList.ItemStyleText
    Private FlowItemStyleText2 As EvreRex.TouchList.ItemStyleText

    Private FlowSelectedRowStyle As EvreRex.TouchList.RowStyle
    Private FlowSelectedItemStyleText1 As EvreRex.TouchList.ItemStyleText
    Private FlowSelectedItemStyleText2 As EvreRex.TouchList.ItemStyleText

#End Region

#Region "Settings Touchlist Variables"
    Private SettingsRowStyle As EvreRex.TouchList.RowStyle
    Private SettingsItemStyleText As EvreRex.TouchList.ItemStyleText

    Private SettingsSelectedRowStyle As EvreRex.TouchList.RowStyle
    Private SettingsSelectedItemStyleText As EvreRex.TouchList.ItemStyleText

#End Region

#Region "Automated Sequence Touchlist Variables"

    ''' <summary>
    ''' There is one selected row style for each of the four step kinds Instr, Flow, Pca and Occ,
    ''' plus a standard style and a blank style. Each of these six styles has a matching Integer
    ''' index field below.
    ''' </summary>
    Private StandardAsRowStyle As EvreRex.TouchList.RowStyle

    Private SelectedAsInstrRowStyle As EvreRex.TouchList.RowStyle
    Private SelectedAsFlowRowStyle As EvreRex.TouchList.RowStyle
    Private SelectedAsPcaRowStyle As EvreRex.TouchList.RowStyle
    Private SelectedAsOccRowStyle As EvreRex.TouchList.RowStyle
    Private BlankAsRowStyle As EvreRex.TouchList.RowStyle

    Private StepNumberItemStyle As EvreRex.TouchList.ItemStyleText
    Private StepTitleItemStyle As EvreRex.TouchList.ItemStyleText

    Private StepNumberItemStyleSelected As EvreRex.TouchList.ItemStyleText
    Private StepTitleItemStyleSelected As EvreRex.TouchList.ItemStyleText

    Private StepInstrItemStyle As EvreRex.TouchList.ItemStyleText

    Private FlowFlowRateItemStyle As EvreRex.TouchList.ItemStyleText
    Private FlowVTBIItemStyle As EvreRex.TouchList.ItemStyleText
    Private FlowDurationItemStyle As EvreRex.TouchList.ItemStyleText

    Private PcaBasalFlowRateItemStyle As EvreRex.TouchList.ItemStyleText
    Private PcaDurationItemStyle As EvreRex.TouchList.ItemStyleText
    Private OccPumpTypeItemStyle As EvreRex.TouchList.ItemStyleText

    ''' <summary>
    ''' This item style is an ItemStyleLabel, while the other item styles in this region are
    ''' ItemStyleText.
    ''' </summary>
    Private BlankRowItemStyle As EvreRex.TouchList.ItemStyleLabel


    ''' <summary>
    ''' These indexes start at 0, which is a valid position, so one that is read before it is set
    ''' points at the first entry and raises no error.
    ''' </summary>
    Private StandardRowIndex As Integer
    Private SelectedRowInstrIndex As Integer
    Private SelectedRowFlowIndex As Integer
    Private SelectedRowPcaIndex As Integer
    Private SelectedRowOccIndex As Integer
    Private BlankAsRowIndex As Integer

    ''' <summary>
    ''' The four result row styles, Complete, Incomplete, Passed and Failed, each have a matching
    ''' ItemStyleLabel and a matching index field.
    ''' </summary>
    Private AsResultsCompleteRowStyle As EvreRex.TouchList.RowStyle
    Private AsResultsIncompleteRowStyle As EvreRex.TouchList.RowStyle
    Private AsResultsPassedRowStyle As EvreRex.TouchList.RowStyle
    Private AsResultsFailedRowStyle As EvreRex.TouchList.RowStyle

    Private AsResultsStepTitleItemStyle As EvreRex.TouchList.ItemStyleText

    Private AsResultsIncompleteItemStyle As EvreRex.TouchList.ItemStyleLabel
    Private AsResultsCompleteItemStyle As EvreRex.TouchList.ItemStyleLabel
    Private AsResultsPassedItemStyle As EvreRex.TouchList.ItemStyleLabel
    Private AsResultsFailedItemStyle As EvreRex.TouchList.ItemStyleLabel

    Private CompleteRowIndex As Integer
    Private IncompleteRowIndex As Integer
    Private PassedRowIndex As Integer
    Private FailedRowIndex As Integer

#End Region

#Region "Command List Variables"
    ''' <summary>
    ''' The four command lists are separate List(Of String) objects and stay Nothing until created,
    ''' so adding to one changes none of the others.
    ''' </summary>
    Private m_Cmd1 As List(Of String)
    Private m_Cmd2 As List(Of String)
    Private m_Cmd3 As List(Of String)
    Private m_Cmd4 As List(Of String)
#End Region

#Region "Flow List Variables"
    ''' <summary>
    ''' Assigning one of the lists below to this field shares that same List instance and does not
    ''' copy it, so an edit through either field shows in both.
    ''' </summary>
    Private m_ActiveFlowMenu As List(Of String)
    Private m_Flow1 As List(Of String)
    Private m_Flow1_a As List(Of String)
    Private m_Flow1TestParameter As List(Of String)
    Private m_Flow1LimitType As List(Of String)
    Private m_Flow1Limits As List(Of String)
    Private m_Flow1StartCondition As List(Of String)
    Private m_Flow1EndCondition As List(Of String)
#End Region

#Region "PCA List Variables"
    ''' <summary>
    ''' Each region here has its own Active list field, and the sharing rule described for
    ''' m_ActiveFlowMenu holds for each of them.
    ''' </summary>
    Private m_ActivePcaMenu As List(Of String)
    Private m_Pca1 As List(Of String)
    Private m_Pca1_a As List(Of String)
    Private m_Pca1TestParameter As List(Of String)
    Private m_Pca1LimitType As List(Of String)
    Private m_Pca1LimitTolerance As List(Of String)
#End Region

#Region "Occ List Variables"
    Private m_ActiveOccMenu As List(Of String)
    Private m_Occ1 As List(Of String)
    Private m_Occ1PumpType As List(Of String)
    Private m_Occ1TestParameter As List(Of String)
    Private m_Occ1StartCondition As List(Of String)
#End Region

#Region "Settings List Variables"
    Private m_ActiveSettingsMenu As List(Of String)
    Private m_Settings1 As List(Of String)
    Private m_Settings2 As List(Of String)
    Private m_Settings3 As List(Of String)
#End Region

#Region "System Setup List Variables"
    ''' <summary>
    ''' The option lists for pressure, volume, languages and density are independent objects. A
    ''' lookup by index into one of them returns the entry at that position only in that list.
    ''' </summary>
    Private m_ActiveSystemSetupMenu As List(Of String)
    Private m_SystemSetup As List(Of String)
    Private m_SystemSetupPressure As List(Of String)
    Private m_SystemSetupVolume As List(Of String)
    Private m_SystemSetupLanguages As List(Of String)
    Private m_SystemSetupDensity As List(Of String)
#End Region

#Region "System Maintenance List Variables"
    Private m_SystemMaintenance As List(Of String)
#End Region

#Region "Automated Sequence List Variables"
    ''' <summary>
    ''' m_As1, m_As2 and m_AsList1 are distinct fields, and each is Nothing until it is created.
    ''' </summary>
    Private m_As1 As List(Of String)
    Private m_As2 As List(Of String)

    Private m_AsList1 As List(Of String)

    Private m_ActiveAsEditStepMenu As List(Of String)

#End Region

#Region "System Updates Variables List Varaiables"
    Private m_SysUpdates1 As List(Of String)
    Private m_SysUpdates2 As List(Of String)
#End Region

    ''' <summary>
    ''' Both indexes start at 0, which is a valid position in any non-empty list, so an unset index
    ''' silently addresses the first item.
    ''' </summary>
    Private Index As Integer
    Private AsEditIndex As Integer

    ''' <summary>
    ''' These arrays have no bounds, so reading any element before a ReDim throws
    ''' NullReferenceException. Any code that reads several of them at one index needs each of them
    ''' sized at least that far.
    ''' </summary>
    Private LastSecond() As Long
    Private LastSecondRaw() As Long
    ''' <summary>
    ''' A Single holds integers exactly only up to 16777216, and above that a small step is lost:
    ''' 16777216 + 1 is stored as 16777216. A running volume kept here loses its small increments
    ''' once it grows that large.
    ''' </summary>
    Private LastVolumeRaw() As Single
    ''' <summary>
    ''' When extremes are tracked, a Max value must start below every reading and a Min value above
    ''' every reading. A freshly sized Single array holds 0 in every slot, so a Min value left at 0
    ''' stays 0 for all positive readings.
    ''' </summary>
    Private MaxPress() As Single
    Private MinPress() As Single
    Private MaxInstFlow() As Single
    Private MinInstFlow() As Single
    Private MaxVolume() As Single
    Private MinVolume() As Single
    Private MaxAvgFlow() As Single
    Private MinAvgFlow() As Single
    Private MaxPercentError() As Single
    Private MinPercentError() As Single

    ''' <summary>
    ''' The Flow-prefixed extremes are separate arrays from the ones above, so updating one set does
    ''' not change the other.
    ''' </summary>
    Private FlowMaxInstFlow() As Single
    Private FlowMinInstFlow() As Single
    Private FlowMaxVolume() As Single
    Private FlowMinVolume() As Single
    Private FlowMaxAvgFlow() As Single
    Private FlowMinAvgFlow() As Single
    Private FlowMaxPercentError() As Single
    Private FlowMinPercentError() As Single

    ''' <summary>
    ''' Like the other arrays, these start as Nothing. After ReDim they read False and 0 until they
    ''' are written.
    ''' </summary>
    Private BolusDetected() As Boolean
    Private BolusCount() As Integer

    Private BolusAvgFlow() As Single

    ''' <summary>
    ''' Times and intervals are Long while volumes and flows are Single. Any arithmetic that mixes
    ''' them widens the result to Single and inherits its precision limit.
    ''' </summary>
    Private BolusStartTime() As Long
    Private BolusEndTime() As Long
    Private BolusTotalTime() As Long

    Private BolusStartVolume() As Single
    Private BolusTotalVolume() As Single
    Private BolusTotalInterval() As Long

    Private BolusAvgAvgFlow() As Single

    ''' <summary>
    ''' OccMaxSeconds is Long and OccAlarmSeconds is Integer, so comparing them widens the Integer
    ''' to Long and loses nothing.
    ''' </summary>
    Private OccMaxSeconds() As Long
    Private OccMaxPressure() As Single
    Private OccAlarmSeconds() As Integer

    ''' <summary>
    ''' Each chart has a Long X axis and Single Y axes, so X values stay exact integers while Y
    ''' values carry Single precision.
    ''' </summary>
    Private FlowXAxis As EvreRex.LineChart.LinearXAxisLong
    Private FlowYAxisAvgFlow As EvreRex.LineChart.LinearYAxisFloat
    Private FlowYAxisInstFlow As EvreRex.LineChart.LinearYAxisFloat
    Private FlowYAxisVolume As EvreRex.LineChart.LinearYAxisFloat
    Private FlowYAxisPercentError As EvreRex.LineChart.LinearYAxisFloat

    ''' <summary>
    ''' Each of these is a list of DataSeries, not a single series. A chart can therefore draw
    ''' several series per quantity, and a list that is Nothing has to be created before a series is
    ''' added.
    ''' </summary>
    Private datFlowAvgFlow As List(Of EvreRex.LineChart.DataSeries)
    Private datFlowInstFlow As List(Of EvreRex.LineChart.DataSeries)
    Private datFlowVolume As List(Of EvreRex.LineChart.DataSeries)
    Private datFlowPercentError As List(Of EvreRex.LineChart.DataSeries)

    Private PcaXAxis As EvreRex.LineChart.LinearXAxisLong
    Private PcaYAxisInstFlow As EvreRex.LineChart.LinearYAxisFloat
    Private datPcaInstFlow As List(Of EvreRex.LineChart.DataSeries)

    Private OccXAxis As EvreRex.LineChart.LinearXAxisLong
    Private OccYAxisPressure As EvreRex.LineChart.LinearYAxisFloat
    Private datOccPressure As List(Of EvreRex.LineChart.DataSeries)

    ''' <summary>
    ''' Holds one flag per slot once sized and starts False in every slot.
    ''' </summary>
    Private OcclusionDetected() As Boolean

    ''' <summary>
    ''' Starts at 0, so any wait based on it is no wait at all until it is set.
    ''' </summary>
    Private MinMaxDelay As Integer

#Region "Automated Sequence Variables"
    ''' <summary>
    ''' Holds references to existing controls. Removing a control from this list neither disposes it
    ''' nor takes it off the form.
    ''' </summary>
    Private _ControlList As List(Of Control)
    Private AccessCode As String
    ''' <summary>
    ''' StepStatus, StepResponse and CurrentStep are sized separately, and any code that reads them
    ''' at one index needs all three sized that far.
    ''' </summary>
    Private StepStatus() As StepStatusType
    Private StepResponse() As StepResponseType
    Private CurrentStep() As Integer

#End Region

    ''' <summary>
    ''' The field has the same name as its type. Inside this class the bare name FrameInfo refers to
    ''' the field.
    ''' </summary>
    Private FrameInfo As FrameInfo
    Public FrameProfile As FrameProfile
    ''' <summary>
    ''' FlowLimit and VolumeLimit are Integer while PressureLimit and PercentLimit are Single. A
    ''' fractional value assigned to an Integer limit rounds to even, so 12.5 is stored as 12 and
    ''' 13.5 as 14.
    ''' </summary>
    Private PressureLimit As Single

    Private FlowLimit As Integer
    Private VolumeLimit As Integer
    Private PercentLimit As Single

    ''' <summary>
    ''' If these are passed to Color.FromArgb, each value must lie between 0 and 255, or the call
    ''' throws ArgumentException.
    ''' </summary>
    Public ColorR As Integer
    Public ColorG As Integer
    Public ColorB As Integer

    ''' <summary>
    ''' The two string arrays are sized separately. Using them as matching pairs requires the same
    ''' length and order in both.
    ''' </summary>
    Private AudioVolumeValue() As String
    Private AudioVolumeText() As String

    ''' <summary>
    ''' Being WithEvents, any Handles clause on its events attaches when an instance is assigned to
    ''' this field.
    ''' </summary>
    Friend WithEvents monitor As OpenNETCF.WindowsCE.DeviceStatusMonitor

    Private myDelegate As AddMessage

    Private CopyFlag As Boolean

    Private myProcessComoSub As ProcessComoDelegate

    ''' <summary>
    ''' Starts as Nothing like the other arrays and holds False in every slot after it is sized.
    ''' </summary>
    Private ModuleError() As Boolean

    ''' <summary>
    ''' Starts False and keeps its value between reads because it is a form field.
    ''' </summary>
    Private blBlink As Boolean

#End Region


End Class
