Imports System.IO

''' <summary>
''' What the forms share: the language pack, the dialogs, the sounds, the data paths, the number
''' formats and the state handed between threads. The objects (language pack, dialogs, sounds)
''' are made by the program's start.
''' </summary>
Public Module Globals

#Region "Language, dialogs and sounds"
    Public CurrentLanguage As LanguagePack.LanguagePack

    Public fNumpad75x75 As frmNumpad_75x75
    Public fKeypad55x45 As frmKeypad_55x45_v2
    Public fDuration As frmDuration_v3
    Public fDateTime As frmDateTime
    Public fLoadSave As frmLoadSave_v3

    Public sndKeyClick As SoundClip
    Public sndError As SoundClip
    Public sndOptSelect As SoundClip
    Public sndQuestion As SoundClip
    Public sndTabSelect As SoundClip

    ''' <summary>
    ''' Texts of the "please wait" panel, taken from the language pack by LoadLanguagePack.
    ''' </summary>
    Public ConfiguringTestText As String = ""
    Public LoadingDataText As String = ""
    Public SavingDataText As String = ""
    Public CopyingFileText As String = ""
#End Region

#Region "Paths"
    ''' <summary>
    ''' The program's folder on the device's disk; the other paths lie below it.
    ''' </summary>
    Public Const DataRootPath As String = "\Hard Disk\IPA-3400"
    Public FrameProfileFilePath As String = DataRootPath & "\Configuration\FrameProfile.json"
    Public LanguagePackDirectory As String = DataRootPath & "\LanguagePacks"
    ''' <summary>
    ''' A folder below the load/save dialog's root, like the "\Configuration" it opens by default.
    ''' </summary>
    Public AutoSequenceFolderPath As String = "\Configuration"
    ''' <summary>
    ''' Where an update or restore archive is laid for the device to apply at its next boot.
    ''' </summary>
    Public SystemUpdateFilePath As String = "\Hard Disk\IPA-3400-UPDATE.zip"
    Public UpdateFileName As String = ""
    Public ModuleErrorLogPath As String = DataRootPath & "\Data\ModuleErrors.log"

    ''' <summary>
    ''' The drive and folder the load/save dialog showed last; C: is the device's own disk.
    ''' </summary>
    Public LastLoadSaveDrive As String = "C:"
    Public LastLoadSavePath As String = ""

    ''' <summary>
    ''' The two panes of the file transfer form: root, folder below it, selected folder and file,
    ''' and the sort order.
    ''' </summary>
    Public RootPath1 As String = DataRootPath
    Public RootPath2 As String = DataRootPath
    Public StartPath1 As String = ""
    Public StartPath2 As String = ""
    Public LastPath2 As String = ""
    Public FilePath1 As String = ""
    Public FilePath2 As String = ""
    Public FullFilename1 As String = ""
    Public FullFilename2 As String = ""
    Public SortByName1 As Boolean = True
    Public SortByName2 As Boolean = True
#End Region

#Region "Units and number formats"
    ''' <summary>
    ''' Pressures are measured in PSI and shown times PressureMultiplier in PressureUnit; the
    ''' frame profile's unit sets all four.
    ''' </summary>
    Public PressureMultiplier As Single = 1
    Public PressureUnit As String = "PSI"
    Public PressureFormat As String = "#0.000"
    Public PressureRoundingDecimals As Integer = 3

    Public FlowFormat As String = "##0.00"
    Public FlowRoundingDecimals As Integer = 2
    Public VolumeFormat As String = "##0.00"
    Public VolumeRoundingDecimals As Integer = 2
    Public PercentErrorFormat As String = "##0.00"
    Public PercentErrorRoundingDecimals As Integer = 2
#End Region

#Region "State handed between threads and forms"
    Public SaveDataObject As Object
    Public SaveDataFilename As String = ""
    Public SaveCompleteFlag As Boolean = False

    Public LoadCompleteFlag As Boolean = False
    Public LoadChannelIndex As Integer = 0
    Public LoadTestFilename As String = ""

    Public MessageShowing As Boolean = False

    ''' <summary>
    ''' Whether each channel's finished test has been saved.
    ''' </summary>
    Public TestSaved(3) As Boolean
#End Region

#Region "Instant flow averaging"
    ''' <summary>
    ''' Per channel: whether the next reading is the first of the averaging window, the ring
    ''' buffer of the last readings (sized by InitInstantFlowAveraging), its write slot, and the
    ''' last instant flow (kept while the module's valve switches).
    ''' </summary>
    Public FirstAveragingSample(3) As Boolean
    Public InstFlowReadings(3)() As Single
    Public InstFlowReadingsIndex(3) As Integer
    Public LastInstantFlow(3) As Single

    ''' <summary>
    ''' Sizes each channel's ring buffer to the window and starts it afresh.
    ''' </summary>
    Public Sub InitInstantFlowAveraging(ByVal Window As Integer)
        For i As Integer = 0 To 3
            ReDim InstFlowReadings(i)(Window - 1)
            InstFlowReadingsIndex(i) = 0
            FirstAveragingSample(i) = True
        Next
    End Sub
#End Region

#Region "PC link"
    ''' <summary>
    ''' The FTDI handle of the PC link, its receive buffer, and whether the command being
    ''' answered is a query.
    ''' </summary>
    Public hComPc As Integer
    Public strReceiveBuffer As String = ""
    Public boolQueryMode As Boolean = False
#End Region

    ''' <summary>
    ''' Reads a language pack (the LanguagePack's fields as JSON) from LanguagePackDirectory into
    ''' CurrentLanguage; fields the file leaves out keep their English text.
    ''' </summary>
    Public Sub LoadLanguagePack(ByVal FileName As String)
        CurrentLanguage = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LanguagePack.LanguagePack)(
            File.ReadAllText(Path.Combine(LanguagePackDirectory, FileName)))
        ConfiguringTestText = CurrentLanguage.strConfiguringTest
        LoadingDataText = CurrentLanguage.strLoadingData
        SavingDataText = CurrentLanguage.strSavingData
        CopyingFileText = CurrentLanguage.strCopyingFile
    End Sub

    ''' <summary>
    ''' Adds a module's error reply, with the time and channel, to the module error log.
    ''' </summary>
    Public Sub SaveModuleErrorLog(ByVal ChannelIndex As Integer, ByVal Reply As String)
        File.AppendAllText(ModuleErrorLogPath, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                           " Ch" & (ChannelIndex + 1) & " " & Reply & vbCrLf)
    End Sub

    ''' <summary>
    ''' The first adapter's IPv4 gateway, or 0.0.0.0 when it has none.
    ''' </summary>
    Public Function GetDhcpGateway() As String
        Dim nic As OpenNETCF.Net.NetworkInformation.INetworkInterface =
            OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()(0)
        For Each adapter As System.Net.NetworkInformation.NetworkInterface In
                System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If adapter.Name = nic.Name Then
                For Each gateway As System.Net.NetworkInformation.GatewayIPAddressInformation In adapter.GetIPProperties().GatewayAddresses
                    If gateway.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then Return gateway.Address.ToString
                Next
            End If
        Next
        Return "0.0.0.0"
    End Function

End Module

''' <summary>
''' One of the program's sounds. Only one sound plays at a time: Mono's SoundPlayer shares the sound
''' device between its threads and fails when a sound starts while another still plays.
''' </summary>
Public Class SoundClip
    Private Shared ReadOnly PlayLock As New Object
    Private ReadOnly Player As System.Media.SoundPlayer

    Public Sub New(ByVal FileName As String)
        Player = New System.Media.SoundPlayer(FileName)
    End Sub

    ''' <summary>Plays the sound without waiting for it.</summary>
    Public Sub Play()
        System.Threading.ThreadPool.QueueUserWorkItem(Sub(State) PlaySync())
    End Sub

    ''' <summary>Plays the sound and returns when it has played.</summary>
    Public Sub PlaySync()
        SyncLock PlayLock
            Player.PlaySync()
        End SyncLock
    End Sub
End Class
