Imports System.IO
Imports System.IO.Ports
Imports EvreRex.LineChart

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Start"

    ''' <summary>
    ''' The program's form, made by the start as My.Forms.frmMain. The channels, the per-channel
    ''' arrays and the list styles exist before InitializeComponent, because adding the first tab
    ''' page already raises tabMain_SelectedTabIndexChanged, which reads them.
    ''' </summary>
    Public Sub New()
        Ch1 = New Channel()
        Ch2 = New Channel()
        Ch3 = New Channel()
        Ch4 = New Channel()
        Channels = New List(Of Channel) From {Ch1, Ch2, Ch3, Ch4}
        ChAs = New Channel()

        ReDim LastSecond(3), LastSecondRaw(3), LastVolumeRaw(3)
        ReDim MaxPress(3), MinPress(3), MaxInstFlow(3), MinInstFlow(3), MaxVolume(3), MinVolume(3)
        ReDim MaxAvgFlow(3), MinAvgFlow(3), MaxPercentError(3), MinPercentError(3)
        ReDim FlowMaxInstFlow(3), FlowMinInstFlow(3), FlowMaxVolume(3), FlowMinVolume(3)
        ReDim FlowMaxAvgFlow(3), FlowMinAvgFlow(3), FlowMaxPercentError(3), FlowMinPercentError(3)
        ReDim BolusDetected(3), BolusCount(3), BolusAvgFlow(3), BolusStartTime(3), BolusEndTime(3)
        ReDim BolusTotalTime(3), BolusStartVolume(3), BolusTotalVolume(3), BolusTotalInterval(3)
        ReDim BolusAvgAvgFlow(3), OccMaxSeconds(3), OccMaxPressure(3), OccAlarmSeconds(3)
        ReDim OcclusionDetected(3), ModuleError(3), StepStatus(3), StepResponse(3)
        ' A step index of -1 means the channel has no step yet.
        CurrentStep = New Integer() {-1, -1, -1, -1}

        CommandRowStyle = New EvreRex.TouchList.RowStyle()
        CommandSelectedRowStyle = New EvreRex.TouchList.RowStyle()
        FlowRowStyle = New EvreRex.TouchList.RowStyle()
        FlowSelectedRowStyle = New EvreRex.TouchList.RowStyle()
        SettingsRowStyle = New EvreRex.TouchList.RowStyle()
        SettingsSelectedRowStyle = New EvreRex.TouchList.RowStyle()
        StandardAsRowStyle = New EvreRex.TouchList.RowStyle()
        SelectedAsInstrRowStyle = New EvreRex.TouchList.RowStyle()
        SelectedAsFlowRowStyle = New EvreRex.TouchList.RowStyle()
        SelectedAsPcaRowStyle = New EvreRex.TouchList.RowStyle()
        SelectedAsOccRowStyle = New EvreRex.TouchList.RowStyle()
        BlankAsRowStyle = New EvreRex.TouchList.RowStyle()
        AsResultsCompleteRowStyle = New EvreRex.TouchList.RowStyle()
        AsResultsIncompleteRowStyle = New EvreRex.TouchList.RowStyle()
        AsResultsPassedRowStyle = New EvreRex.TouchList.RowStyle()
        AsResultsFailedRowStyle = New EvreRex.TouchList.RowStyle()
        CommandItemStyleText = New EvreRex.TouchList.ItemStyleText()
        CommandSelectedItemStyleText = New EvreRex.TouchList.ItemStyleText()
        FlowItemStyleText1 = New EvreRex.TouchList.ItemStyleText()
        FlowItemStyleText2 = New EvreRex.TouchList.ItemStyleText()
        FlowSelectedItemStyleText1 = New EvreRex.TouchList.ItemStyleText()
        FlowSelectedItemStyleText2 = New EvreRex.TouchList.ItemStyleText()
        SettingsItemStyleText = New EvreRex.TouchList.ItemStyleText()
        SettingsSelectedItemStyleText = New EvreRex.TouchList.ItemStyleText()
        StepNumberItemStyle = New EvreRex.TouchList.ItemStyleText()
        StepTitleItemStyle = New EvreRex.TouchList.ItemStyleText()
        StepNumberItemStyleSelected = New EvreRex.TouchList.ItemStyleText()
        StepTitleItemStyleSelected = New EvreRex.TouchList.ItemStyleText()
        StepInstrItemStyle = New EvreRex.TouchList.ItemStyleText()
        FlowFlowRateItemStyle = New EvreRex.TouchList.ItemStyleText()
        FlowVTBIItemStyle = New EvreRex.TouchList.ItemStyleText()
        FlowDurationItemStyle = New EvreRex.TouchList.ItemStyleText()
        PcaBasalFlowRateItemStyle = New EvreRex.TouchList.ItemStyleText()
        PcaDurationItemStyle = New EvreRex.TouchList.ItemStyleText()
        OccPumpTypeItemStyle = New EvreRex.TouchList.ItemStyleText()
        AsResultsStepTitleItemStyle = New EvreRex.TouchList.ItemStyleText()
        BlankRowItemStyle = New EvreRex.TouchList.ItemStyleLabel()
        AsResultsIncompleteItemStyle = New EvreRex.TouchList.ItemStyleLabel()
        AsResultsCompleteItemStyle = New EvreRex.TouchList.ItemStyleLabel()
        AsResultsPassedItemStyle = New EvreRex.TouchList.ItemStyleLabel()
        AsResultsFailedItemStyle = New EvreRex.TouchList.ItemStyleLabel()

        FrameInfo = New FrameInfo()
        FrameProfile = New FrameProfile()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The start, in the order the code depends on: the shared objects, the list styles, the
    ''' charts, the frame profile and its language, the menus, the serial lines, the modules and
    ''' the backplane, then the screen, the timers and the PC link.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LayDataFolder()

        ' The English texts serve until the frame profile names the language pack.
        CurrentLanguage = New LanguagePack.LanguagePack()
        fNumpad75x75 = New frmNumpad_75x75()
        fKeypad55x45 = New frmKeypad_55x45_v2()
        fDuration = New frmDuration_v3()
        fDateTime = New frmDateTime()
        fDateTime.Translate()
        fLoadSave = New frmLoadSave_v3()
        sndKeyClick = New SoundClip(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "KeyClick.wav"))
        sndError = New SoundClip(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Error.wav"))
        sndOptSelect = New SoundClip(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OptSelect.wav"))
        sndQuestion = New SoundClip(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Question.wav"))
        sndTabSelect = New SoundClip(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TabSelect.wav"))

        BuildTouchLists()
        BuildCharts()

        ' Audio volume rows 0, 1, 2 and 4 of the volume menu (3 and 5 are blank) and the device's
        ' levels 0-13 they set.
        AudioVolumeText = New String() {CurrentLanguage.strHigh, CurrentLanguage.strMedium, CurrentLanguage.strLow, "", CurrentLanguage.strSilent}
        AudioVolumeValue = New String() {"13", "9", "5", "", "0"}
        ' The largest entries the numpads accept: flow in mL/h (the code caps flow limits at
        ' 1600), volume in mL, back pressure in PSI, tolerance in percent; and the seconds before
        ' minimums and maximums are kept.
        FlowLimit = 1600
        VolumeLimit = 9999
        PressureLimit = 50
        PercentLimit = 100
        MinMaxDelay = 0

        LoadFrameProfile()
        LoadLanguagePack(FrameProfile.SystemLanguage)
        BuildMenus()
        ' The System Maintenance access code, which System Maintenance keeps in the registry.
        AccessCode = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SyraLor", "AccessCode", ""))
        LaySecurityKeys()
        LayNetworkKeys()

        ' The serial lines: the four modules, then the backplane.
        Dim PortSetting As String = Environment.GetEnvironmentVariable("VALRETRO_PORTS")
        If String.IsNullOrEmpty(PortSetting) Then
            ComPortNames = New List(Of String) From {"COM1", "COM2", "COM3", "COM4", "COM5"}
        Else
            ComPortNames = New List(Of String)(Split(PortSetting, ","))
        End If
        ComPort1 = New SerialPort(ComPortNames(0))
        ComPort2 = New SerialPort(ComPortNames(1))
        ComPort3 = New SerialPort(ComPortNames(2))
        ComPort4 = New SerialPort(ComPortNames(3))
        ComBackPlane = New SerialPort(ComPortNames(4))
        ComPorts = New SerialPort() {ComPort1, ComPort2, ComPort3, ComPort4, ComBackPlane}
        myProcessTerminalSub = AddressOf ProcessTerminalCommand
        For Each Port As SerialPort In ComPorts
            AddHandler Port.DataReceived, AddressOf Module_DataReceived
            cboComPort.Items.Add(Port.PortName)
        Next

        For i As Integer = 0 To 3
            tabMain.TabPages(i).Title = CurrentLanguage.strChannel & " " & (i + 1)
        Next
        tabMain.TabPages(4).Title = CurrentLanguage.strViewAll
        tabMain.TabPages(5).Title = CurrentLanguage.strSystemTools

        FindModules()
        LoadBackPlaneInfo()
        If Not Channels.Exists(Function(c) c.Enabled) Then
            sndError.Play()
            ShowMessage(CurrentLanguage.strNoModulesDetected, CurrentLanguage.strNoModulesDetectedMsg, MessageBoxType.Ok)
        End If

        ConfigureBC(Me)
        PlacePanels()

        ' The first channel with a module opens on its main menu; with none, System Tools.
        HidePanels()
        pnlAsEdit.Visible = False
        Dim FirstTab As Integer = Channels.FindIndex(Function(c) c.Enabled)
        If FirstTab = -1 Then FirstTab = 5
        If tabMain.SelectedTabIndex = FirstTab Then
            ConfigureTabs()
            ConfigureCommandPanel(FirstTab)
            pnlCommand.Visible = True
            pnlCommand.BringToFront()
        Else
            tabMain.SelectedTabIndex = FirstTab
        End If

        tmrReadData.Enabled = True
        tmrDateTime.Enabled = True
        OpenPcLink()
    End Sub

    ''' <summary>
    ''' On a fresh machine the program's folder on the device's disk is laid from the copy
    ''' shipped beside the program; files already there are kept.
    ''' </summary>
    Private Sub LayDataFolder()
        Dim Shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IPA-3400")
        For Each Folder As String In New String() {"Configuration", "Data", "Data\_AutoSave", "LanguagePacks", "Update", "Restore", "ModelInfo"}
            Directory.CreateDirectory(DataRootPath & "\" & Folder)
        Next
        If Not Directory.Exists(Shipped) Then Exit Sub
        For Each ShippedFile As String In Directory.GetFiles(Shipped, "*", SearchOption.AllDirectories)
            Dim Target As String = DataRootPath & Replace(ShippedFile.Substring(Shipped.Length), "/", "\")
            If Not File.Exists(Target) Then File.Copy(ShippedFile, Target)
        Next
    End Sub

    ''' <summary>
    ''' The menus whose rows do not depend on a channel's settings, in the row order their
    ''' SelectedIndexChanged handlers read: the channel main menu, System Tools, the flow, PCA
    ''' and occlusion choice lists, the pressure unit and audio volume lists, AutoSequences and
    ''' System Updates. A "setting,value" row is split in two columns; "," is a blank row.
    ''' </summary>
    Private Sub BuildMenus()
        With CurrentLanguage
            m_Cmd1 = New List(Of String)(Split(.m_Cmd1_array, ","))
            m_Cmd2 = New List(Of String)(Split(.m_Cmd2_array, ","))
            m_Cmd3 = New List(Of String)(Split(.m_Cmd3_array, ","))
            m_Cmd4 = New List(Of String)(Split(.m_Cmd4_array, ","))
            m_Settings1 = New List(Of String) From {.strSystemSetup, .strSystemInfo, .strSystemUpdates}
            m_Settings2 = New List(Of String) From {.strRemoteMode, .strTransferFiles}
            m_Settings3 = New List(Of String) From {.strNetworkSettings}

            m_Flow1TestParameter = New List(Of String) From {.strVolume & ",", .strInstantFlow & ",", .strAverageFlow & ",", .strNone & ",", ",", "," & .strDone}
            m_Flow1LimitType = New List(Of String) From {.strPercent & ",", .strValue & ",", ",", "," & .strDone}
            m_Flow1StartCondition = New List(Of String) From {.strAutomatic & ",", .strManual & ",", ",", "," & .strDone}
            m_Flow1EndCondition = New List(Of String) From {.strDuration & ",", .strVolume & ",", .strDurationOrVolume & ",", .strDurationAndVolume & ",", ",", "," & .strDone}
            m_Pca1TestParameter = New List(Of String) From {.strVolume & ",", .strFlow & ",", .strNone & ",", ",", "," & .strDone}
            m_Pca1LimitType = New List(Of String) From {.strValue & ",", .strPercent & ",", ",", "," & .strDone}
            m_Occ1PumpType = New List(Of String) From {.strManual & ",", ",", ",", "," & .strDone}
            m_Occ1TestParameter = New List(Of String) From {.strPressure & ",", .strNone & ",", ",", "," & .strDone}
            m_Occ1StartCondition = New List(Of String) From {.strManual & ",", .strAutomatic & ",", ",", "," & .strDone}

            m_SystemSetupPressure = New List(Of String) From {"mmHg,", "PSI,", "mBar,", "kPa,", ",", .strBack & ","}
            m_SystemSetupVolume = New List(Of String)
            For Each Level As String In AudioVolumeText
                m_SystemSetupVolume.Add(Level & ",")
            Next
            m_SystemSetupVolume.Add(",")
            m_SystemSetupVolume.Add(.strBack & ",")

            m_As1 = New List(Of String) From {.strSelectAutoSequence, .strNewAutoSequence}
            m_As2 = New List(Of String) From {.strCurrentAutoSequence}
            m_SysUpdates1 = New List(Of String) From {.strFtp, .strUsb}
            m_SysUpdates2 = New List(Of String) From {.strSystemRestore}
        End With

        For Each Menu As KeyValuePair(Of EvreRex.TouchList.TouchList, List(Of String)) In New Dictionary(Of EvreRex.TouchList.TouchList, List(Of String)) From {
                {lstCmd1, m_Cmd1}, {lstCmd2, m_Cmd2}, {lstCmd3, m_Cmd3}, {lstCmd4, m_Cmd4},
                {lstSettings1, m_Settings1}, {lstSettings2, m_Settings2}, {lstSettings3, m_Settings3},
                {lstAs1, m_As1}, {lstAs2, m_As2}, {lstSysUpdates1, m_SysUpdates1}, {lstSysUpdates2, m_SysUpdates2}}
            Menu.Key.Rows.Clear()
            For i As Integer = 0 To Menu.Value.Count - 1
                Menu.Key.Rows.Add(New EvreRex.TouchList.Row(0, 1))
            Next
            Menu.Key.ReloadData()
        Next
    End Sub

    ''' <summary>
    ''' The axes and the four channels' series of the flow, PCA and occlusion charts. Each series
    ''' hangs on its axis and stays hidden until a graph shows its channel.
    ''' </summary>
    Private Sub BuildCharts()
        FlowXAxis = New LinearXAxisLong()
        FlowYAxisAvgFlow = New LinearYAxisFloat()
        FlowYAxisInstFlow = New LinearYAxisFloat()
        FlowYAxisVolume = New LinearYAxisFloat()
        FlowYAxisPercentError = New LinearYAxisFloat()
        PcaXAxis = New LinearXAxisLong()
        PcaYAxisInstFlow = New LinearYAxisFloat()
        OccXAxis = New LinearXAxisLong()
        OccYAxisPressure = New LinearYAxisFloat()

        FlowXAxis.Description = CurrentLanguage.strTime & " (s)"
        PcaXAxis.Description = FlowXAxis.Description
        OccXAxis.Description = FlowXAxis.Description
        FlowYAxisAvgFlow.Description = CurrentLanguage.strAvgFlow & " (mL/hr)"
        FlowYAxisInstFlow.Description = CurrentLanguage.strInstFlow & " (mL/hr)"
        FlowYAxisVolume.Description = CurrentLanguage.strVolume & " (mL)"
        FlowYAxisPercentError.Description = CurrentLanguage.strError & " (%)"
        PcaYAxisInstFlow.Description = CurrentLanguage.strInstFlow & " (mL/hr)"
        OccYAxisPressure.Description = CurrentLanguage.strPressure & " (" & PressureUnit & ")"

        chtFlow.XAxis = FlowXAxis
        chtPca.XAxis = PcaXAxis
        chtOcc.XAxis = OccXAxis
        datFlowAvgFlow = NewSeries(chtFlow, FlowYAxisAvgFlow)
        datFlowInstFlow = NewSeries(chtFlow, FlowYAxisInstFlow)
        datFlowVolume = NewSeries(chtFlow, FlowYAxisVolume)
        datFlowPercentError = NewSeries(chtFlow, FlowYAxisPercentError)
        datPcaInstFlow = NewSeries(chtPca, PcaYAxisInstFlow)
        datOccPressure = NewSeries(chtOcc, OccYAxisPressure)
    End Sub

    ''' <summary>
    ''' Adds an axis to a chart and one hidden series per channel on it.
    ''' </summary>
    Private Function NewSeries(ByVal Chart As LineChart, ByVal Axis As YAxis) As List(Of DataSeries)
        Chart.YAxes.Add(Axis)
        NewSeries = New List(Of DataSeries)
        For i As Integer = 0 To 3
            Dim Series As New DataSeries()
            Series.Name = CurrentLanguage.strChannel & " " & (i + 1)
            Series.YAxis = Axis
            Series.Visible = False
            Chart.ChartData.Add(Series)
            NewSeries.Add(Series)
        Next
    End Function

    ''' <summary>
    ''' The designer leaves the panels spread over its canvas; on the 800x480 screen each full
    ''' panel covers the tab pages' area above the tab bar (the update and sequence editor panels
    ''' the whole screen), the please-wait panel sits in its middle, and each sub-panel lies whole
    ''' inside its parent beside the controls the same state shows. The form fills the screen.
    ''' </summary>
    Private Sub PlacePanels()
        StartPosition = FormStartPosition.Manual
        Location = New Point(0, 0)
        ClientSize = New Size(800, 480)
        For Each Panel As Control In New Control() {pnlCommand, pnlFlowTest, pnlPcaTest, pnlOccTest, pnlCleaning,
                pnlInstrTest, pnlSettingsSystemInfo, pnlDebugCommunications, pnlASResults, pnlDutInfo, pnlAutoSequence,
                pnlSystemUpdates, pnlTransferFiles, pnlAsEdit, pnlSettingsSystemSetup, pnlSettingsSystemMaintenance, pnlNetInfo}
            Panel.Location = New Point(0, 0)
        Next
        pnlSysUpdatesFtp.Location = New Point(0, 80)
        pnlConfiguring.Location = New Point((800 - pnlConfiguring.Width) \ 2, (420 - pnlConfiguring.Height) \ 2)
        ' A test's data, result and graph panels lie under its header, as the code places the PCA
        ' result; the sequence editor's step panel likewise, its instructions where its settings
        ' list is; the pop-ups are centred on the lists they cover.
        For Each Panel As Control In New Control() {pnlFlowData, pnlFlowDone, pnlFlowGraph, pnlPcaData, pnlPcaGraph,
                pnlOccData, pnlOccDone, pnlOccGraph, pnlAsEditEdit}
            Panel.Location = New Point(0, 80)
        Next
        pnlAsEditEditInstr.Location = New Point(pnlAsEditSettings1.Left, pnlAsEditSettings1.Top)
        pnlAsEditAdd.Location = New Point(pnlAsEdit1.Left + (pnlAsEdit1.Width - pnlAsEditAdd.Width) \ 2, pnlAsEdit1.Top + (pnlAsEdit1.Height - pnlAsEditAdd.Height) \ 2)
        ' The add-step choices on the right and the running flow's units end at their box's edge.
        optAsAddBefore.Left = pnlAsEditAdd.Width - optAsAddBefore.Width
        optAsAddAfter.Left = optAsAddBefore.Left
        For Each Unit As Control In New Control() {TLabel11, TLabel14, TLabel20, TLabel21}
            Unit.Width = TPanelVista1.Width - Unit.Left
        Next
        pnlAsListPrintSelect.Location = New Point((pnlAsList1.Width - pnlAsListPrintSelect.Width) \ 2, (pnlAsList1.Height - pnlAsListPrintSelect.Height) \ 2)
        pnlAsResultsPrintSelect.Location = New Point((pnlAsResults1.Width - pnlAsResultsPrintSelect.Width) \ 2, (pnlAsResults1.Height - pnlAsResultsPrintSelect.Height) \ 2)
        ' Each View All quadrant shows one test's readings under its name and test labels, and
        ' only while that test runs on its channel.
        For Each Panel As Control In New Control() {pnlViewAll1Flow, pnlViewAll1Pca, pnlViewAll1Occ, pnlViewAll1Cleaning,
                pnlViewAll2Flow, pnlViewAll2Pca, pnlViewAll2Occ, pnlViewAll2Cleaning, pnlViewAll3Flow, pnlViewAll3Pca,
                pnlViewAll3Occ, pnlViewAll3Cleaning, pnlViewAll4Flow, pnlViewAll4Pca, pnlViewAll4Occ, pnlViewAll4Cleaning}
            Panel.Location = New Point(0, Panel.Parent.Height - Panel.Height)
            Panel.Visible = False
        Next
        ' Nothing shows the flow test's instruction panel; the editor's panels show when a step is
        ' added or edited.
        pnlFlowInstr.Visible = False
        pnlAsEditEdit.Visible = False
        pnlAsEditAdd.Visible = False
    End Sub

#End Region

End Class
