' Event handlers and helpers for three areas of the main form: the auto-sequence edit and results
' panels, the system-updates panel, and loading frame and channel data. Per-channel state lives in
' Channels, indexed 0 to 3, and the same index selects the matching run timer, autosave file and
' status arrays. A test run follows a fixed order: StartSequence resets every step and starts the
' channel's timer, the results panel colours each step from its StepComplete and StepPassed flags,
' and SaveResults rolls those flags into one pass verdict before writing. Saved results are read
' back as JSON on a worker thread, which takes its inputs from the fields LoadChannelIndex and
' LoadTestFilename and reports through LoadCompleteFlag. The updates panel probes network, web and
' file-server reachability in stages, and it copies a chosen update or restore archive before
' offering a reboot.
Option Explicit On
Option Strict On

Imports EvreRex.Keyboard
Imports EvreRex.LineChart
Imports EvreRex.TouchList
Imports EvreRex.ErrorInformation
Imports EvreRex.TransparentControls
Imports EvreRex.ToolBar
Imports System.IO.Ports
Imports System.Threading.Thread
Imports System.Collections

Imports LanguagePack
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports OpenNETCF.Net
Imports GARSALIX.Components.PDF4NET
Imports System.Drawing.Printing
Imports System.Net
Imports System.Net.Dns
Imports System.Net.NetworkInformation
Imports EDTFTPnetCF

Imports Newtonsoft.Json


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "SETUP Panel"
#Region "Class Variables"

    ' Declared once, in frmMain.vb.
'    Public Declare Function KernelIoControl Lib "coredll" (ByVal dwIoControlCode As Long, _
'                                                    ByVal lpInBuf As String, _
'                                                    ByVal nInBufSize As Long, _
'                                                    ByVal lpOutBuf As String, _
'                                                    ByVal lnOutBufferSize As Long, _
'                                                    ByVal lpBytesReturned As Long) As Boolean

#End Region

#End Region
#Region "AUTO SEQUENCE Panel"
#Region "Class Variables"
    ' Declared once, in frmMain.SystemMaintenance.vb.
'    Public Const HKEY_LOCAL_MACHINE As Int32 = &H80000002
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Moves the selected step one place down by inserting a second reference to it below its
    ''' neighbour and then removing the original. There must be a step below the selection, because
    ''' List.Insert accepts an index no greater than Count.
    ''' </summary>
    Private Sub cmdAsEditMoveStepDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditMoveStepDown.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        Dim NewLocationIndex As Integer
        ' Example: steps A,B,C with A selected (index 0). Inserting at 2 gives A,B,A,C, and
        ' removing index 0 leaves B,A,C, so A ends up at index 1.
        NewLocationIndex = (lstAsEdit1.SelectedIndex + 2)

        Dim StepData As AutoSequenceStep
        StepData = ChAs.CurrentSequence.Item(lstAsEdit1.SelectedIndex)

        ChAs.CurrentSequence.Insert(NewLocationIndex, StepData)
        ' The removal has to come after the insert. The insert lands below the original, so the
        ' original's index has not shifted and SelectedIndex still points at it.
        ChAs.CurrentSequence.RemoveAt(lstAsEdit1.SelectedIndex)

        ReCreateTouchListRows_As(lstAsEdit1)
        lstAsEdit1.Refresh()

        ' The step now sits at index SelectedIndex + 1, which is NewLocationIndex - 1. The rows
        ' are rebuilt before this so the new index is in range.
        lstAsEdit1.SelectedIndex = NewLocationIndex - 1

        ConfigureAsEditPanel()
    End Sub
    ''' <summary>
    ''' Prepares one channel for a run. Each step gets an empty DataBucket and cleared result flags,
    ''' so no readings or verdicts from an earlier run carry over. The channel's run timer then
    ''' drives the sequence from the Configuring state.
    ''' </summary>
    Private Sub StartSequence(ByVal ChannelIndex As Integer)
        For Each TempStep As AutoSequenceStep In Channels(ChannelIndex).CurrentSequence
            TempStep.DataBucket = New List(Of Readings)
            TempStep.StepComplete = False
            TempStep.StepPassed = False
            TempStep.StepStopped = False
        Next

        Channels(ChannelIndex).TestDate = DateTime.Now
        StepStatus(ChannelIndex) = StepStatusType.Configuring
        ' Stores a ModuleInfo built from the live module info at start time, so the run is tied to
        ' the module state it began with.
        Channels(ChannelIndex).LoadedModuleInfo = New ModuleInfo(Channels(ChannelIndex).ModuleInfo)

        ' Only indexes 0 to 3 start a timer. Any other index resets the steps but leaves no timer
        ' running.
        Select Case ChannelIndex
            Case 0
                tmrCh1RunSequence.Enabled = True
            Case 1
                tmrCh2RunSequence.Enabled = True
            Case 2
                tmrCh3RunSequence.Enabled = True
            Case 3
                tmrCh4RunSequence.Enabled = True
        End Select

        ModuleError(ChannelIndex) = False
    End Sub
    ''' <summary>
    ''' Gathers a channel's sequence, frame, module and device-under-test data into one SequenceData
    ''' and computes the overall verdict. It then writes either to the channel's fixed autosave file
    ''' or to a name the user picks.
    ''' </summary>
    Private Sub SaveResults(ByVal ChannelIndex As Integer, ByVal AutoSaveMode As Boolean)
        Dim Filename As String
        Dim TestSettings As New JsonSerializer()
        Dim ResultData As New SequenceData

        ResultData.CurrentSequence = Channels(ChannelIndex).CurrentSequence
        ResultData.SingleTest = Channels(ChannelIndex).SingleTest
        ResultData.FrameInfo = FrameInfo
        ResultData.ModuleInfo = Channels(ChannelIndex).ModuleInfo
        ResultData.DutInfo = Channels(ChannelIndex).DutInfo
        ResultData.TestDate = Channels(ChannelIndex).TestDate

        ' The verdict starts as passed. Any step that is not complete fails the whole sequence. A
        ' complete step counts against it only when it failed and none of its flow, PCA or OCC
        ' meter modes is set.
        ResultData.SequencePassed = True
        For Each TempStep As AutoSequenceStep In Channels(ChannelIndex).CurrentSequence
            If TempStep.StepComplete = False Then
                ResultData.SequencePassed = False
                Exit For
            Else
                ' Example: a complete step with FlowMeterMode True is accepted whatever its
                ' StepPassed value. A complete step with all three modes False and StepPassed
                ' False makes SequencePassed False.
                If TempStep.Settings.Flow.FlowMeterMode = False Then
                    If TempStep.Settings.Pca.PcaMeterMode = True Then
                        Continue For
                    End If

                    If TempStep.Settings.Occ.OccMeterMode = True Then
                        Continue For
                    End If

                    If Not TempStep.StepPassed Then
                        ResultData.SequencePassed = False
                        Exit For
                    End If
                End If
            End If
        Next

        ' Autosave needs no user input, and each channel overwrites its own file under the
        ' _AutoSave folder on every call.
        If AutoSaveMode = True Then
            Select Case ChannelIndex
                Case 0
                    Filename = "\Hard Disk\IPA-3400\Data\_AutoSave\Ch1AutoSave.dat"
                Case 1
                    Filename = "\Hard Disk\IPA-3400\Data\_AutoSave\Ch2AutoSave.dat"
                Case 2
                    Filename = "\Hard Disk\IPA-3400\Data\_AutoSave\Ch3AutoSave.dat"
                Case 3
                    Filename = "\Hard Disk\IPA-3400\Data\_AutoSave\Ch4AutoSave.dat"
            End Select
        Else
            Filename = ShowLoadSave(CurrentLanguage.strEnterFilename, ".dat", "\Data", True)
        End If

        ' An empty name from the dialog skips the write, and TestSaved stays unchanged. In Visual
        ' Basic a Nothing string also equals "", so a channel index outside 0 to 3 in autosave
        ' mode saves nothing.
        If Filename <> "" Then
            SaveData(ResultData, Filename)
            TestSaved(ChannelIndex) = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the results rows for the channel and ends with no row selected on either branch.
    ''' </summary>
    Private Sub ConfigureAsResultsPanel(ByVal ChannelIndex As Integer)
        ReCreateTouchLIstRows_AsResults(ChannelIndex)

        If lstAsResults1.SelectedIndex > -1 Then
            lstAsResults1.SelectedIndex = -1
        Else
            lstAsResults1.SelectedIndex = 0
        End If

        lstAsResults1.SelectedIndex = -1

    End Sub
    ''' <summary>
    ''' Builds one row per step, in sequence order, and picks its style from the step flags.
    ''' Incomplete steps get the Incomplete style. Complete steps with any meter mode get the
    ''' neutral Complete style. Other complete steps get Passed or Failed.
    ''' </summary>
    Private Sub ReCreateTouchLIstRows_AsResults(ByVal ChannelIndex As Integer)
        If lstAsResults1.Rows IsNot Nothing Then lstAsResults1.Rows.Clear()
        AsResultsCompleteItemStyle.Text = CurrentLanguage.strComplete
        AsResultsIncompleteItemStyle.Text = CurrentLanguage.strIncomplete
        AsResultsPassedItemStyle.Text = CurrentLanguage.strPassed
        AsResultsFailedItemStyle.Text = CurrentLanguage.strFailed

        Dim TempRow As Row
        For Each TempStep As AutoSequenceStep In Channels(ChannelIndex).CurrentSequence
            ' The meter-mode test here covers all three modes, so these steps show no pass or
            ' fail. This matches SaveResults, which also leaves them out of the verdict.
            If Not TempStep.StepComplete Then
                TempRow = New Row(IncompleteRowIndex, IncompleteRowIndex)
            Else
                If TempStep.Settings.Flow.FlowMeterMode OrElse _
                   TempStep.Settings.Pca.PcaMeterMode OrElse _
                   TempStep.Settings.Occ.OccMeterMode Then
                    TempRow = New Row(CompleteRowIndex, CompleteRowIndex)
                Else
                    If TempStep.StepPassed Then
                        TempRow = New Row(PassedRowIndex, PassedRowIndex)
                    Else
                        TempRow = New Row(FailedRowIndex, FailedRowIndex)
                    End If
                End If
            End If
            lstAsResults1.Rows.Add(TempRow)
        Next
        lstAsResults1.JumpToTheTop()
    End Sub
    ''' <summary>
    ''' Supplies the text for each results cell as the list draws it. The channel is taken from the
    ''' selected tab, so the tab order has to match the channel indexes.
    ''' </summary>
    Private Sub lstAsResults1_GatheringItemEvent(ByVal sender As System.Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstAsResults1.GatheringItemEvent

        Dim ChannelIndex As Integer
        ChannelIndex = tabMain.SelectedTabIndex

        args.Item = New RowItem

        Select Case args.RowItemStyle.DisplayMember
            Case StepNumberItemStyle.DisplayMember
                ' Row numbers shown to the user start at 1, so RowIndex 0 displays as step 1.
                args.Item.Data = CurrentLanguage.strStep & " " & CStr(args.RowIndex + 1)
            Case AsResultsStepTitleItemStyle.DisplayMember
                ' RowIndex indexes CurrentSequence directly, which relies on the rows having been
                ' built from this same channel's sequence.
                args.Item.Data = Channels(ChannelIndex).CurrentSequence(args.RowIndex).StepTitle
        End Select
    End Sub
    ''' <summary>
    ''' Both instrument option buttons share this handler. It only debounces the tap and plays the
    ''' selection sound, and it does not act on the checked state.
    ''' </summary>
    Private Sub optInstrPassed_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optInstrFailed.CheckStateChanged, optInstrPassed.CheckStateChanged
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndOptSelect.Play()
    End Sub
    ''' <summary>
    ''' Clearing the selection at once keeps the results list for display only, so no row stays
    ''' highlighted.
    ''' </summary>
    Private Sub lstAsResults1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstAsResults1.SelectedIndexChanged
        lstAsResults1.SelectedIndex = -1
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Fills FrameInfo by sending query commands through ModuleWrite on index 4. It also reads the
    ''' software version from the running assembly and the OS version from the registry, falling
    ''' back to "6.0.0" if that value is absent.
    ''' </summary>
    Private Sub LoadBackPlaneInfo()
        If FrameInfo.Model = "GMCI" Then
            ' The reply is appended to a fixed prefix, and the Model value decides which prefix is
            ' used.
            FrameInfo.SerialNumber = "7316991" & ModuleWrite(4, "sys:sn?" & Chr(13), 25, 50)
        Else
            FrameInfo.SerialNumber = "7316" & ModuleWrite(4, "sys:sn?" & Chr(13), 25, 50)
        End If
        FrameInfo.HardwareRevision = ModuleWrite(4, "sys:hw?:" & Chr(13), 25, 50)
        FrameInfo.BackPlaneFirmwareRevision = ModuleWrite(4, "sys:ver?" & Chr(13), 25, 50)


        FrameInfo.SoftwareVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
        FrameInfo.OsRevision = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "SysVersion", "6.0.0"))

        ' The replies carry line endings, and the firmware reply can also contain NUL characters.
        ' These are stripped so the values show cleanly on the labels.
        FrameInfo.SerialNumber = Replace(FrameInfo.SerialNumber, vbCrLf, "")
        FrameInfo.HardwareRevision = Replace(FrameInfo.HardwareRevision, vbCrLf, "")
        FrameInfo.BackPlaneFirmwareRevision = Replace(FrameInfo.BackPlaneFirmwareRevision, vbCrLf, "")
        FrameInfo.BackPlaneFirmwareRevision = Replace(FrameInfo.BackPlaneFirmwareRevision, Chr(0), "")

        Dim DirectoryName As New System.IO.DirectoryInfo("\Hard Disk\IPA-3400\")
        Dim FileArray() As System.IO.FileInfo
        ' The module firmware name comes from the first .S19 file in the enumeration whose name
        ' contains "7319", cut at the first dot. For example, "ABC7319X.S19" gives "ABC7319X". If
        ' no file matches, ModuleFirmware keeps its previous value.
        FileArray = DirectoryName.GetFiles("*.S19")

        For Each tmpFile As System.IO.FileInfo In FileArray
            If InStr(tmpFile.Name, "7319") > 0 Then
                Dim FileNameParts() As String
                FileNameParts = Split(tmpFile.Name, ".")
                FrameInfo.ModuleFirmware = FileNameParts(0)
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Hands the load to a worker thread. The shared Load fields must be set before Start, because
    ''' the thread reads them rather than taking arguments.
    ''' </summary>
    Private Sub LoadSavedData(ByVal ChannelIndex As Integer, ByVal FileLocation As String)
        Dim LoadFileThread As New System.Threading.Thread(AddressOf thrdLoadSavedData)
        LoadChannelIndex = ChannelIndex
        LoadTestFilename = FileLocation
        LoadCompleteFlag = False
        LoadFileThread.Start()

        ' Keeps only the file name without its folder or extension as the loaded sequence name.
        ' For example, "\Data\Run5.dat" becomes "Run5".
        Dim PathNameParts() As String
        PathNameParts = Split(LoadTestFilename, "\")
        Dim FileNameParts() As String
        FileNameParts = Split(PathNameParts(UBound(PathNameParts)), ".")

        Channels(ChannelIndex).LoadedAutoSequenceFilename = FileNameParts(0)
    End Sub
    ''' <summary>
    ''' Runs on the worker thread started by LoadSavedData. The channel is overwritten only after
    ''' the file parses, so a bad file leaves the previous data in place and clears LoadTestFilename
    ''' to tell the caller. LoadCompleteFlag is set on both paths so a waiting caller never stalls.
    ''' </summary>
    Private Sub thrdLoadSavedData()
        Dim jsonText As String
        Dim TestSettings As New JsonSerializer()
        Dim jsonSettings As New JsonSerializerSettings()
        Dim LoadData As New SequenceData

        Try
            Using file As New System.IO.StreamReader(LoadTestFilename)
                jsonText = file.ReadToEnd()
                ' Default serializer settings are used, so the JSON property names must match the
                ' SequenceData members.
                LoadData = JsonConvert.DeserializeObject(Of SequenceData)(jsonText, jsonSettings)
                ' An empty file deserializes to Nothing and takes the error path too.
                If LoadData Is Nothing Then Throw New System.IO.InvalidDataException()
            End Using
        Catch ex As Exception
            sndError.Play()
            ShowMessage(CurrentLanguage.strInvalidTestFile, CurrentLanguage.strErrorOpeningFile, MessageBoxType.Ok)
            LoadTestFilename = ""
            LoadCompleteFlag = True
            Exit Sub
        End Try

        ' The steps are placed in a new list, so the channel does not hold the deserialized list
        ' object itself.
        Channels(LoadChannelIndex).CurrentSequence = New Generic.List(Of AutoSequenceStep)(LoadData.CurrentSequence)
        ' Frame data from the file goes into LoadedFrameInfo. The live FrameInfo of this
        ' instrument is left unchanged.
        Channels(LoadChannelIndex).LoadedFrameInfo = New FrameInfo(LoadData.FrameInfo)
        Channels(LoadChannelIndex).LoadedModuleInfo = New ModuleInfo(LoadData.ModuleInfo)
        Channels(LoadChannelIndex).DutInfo = New DutInfo(LoadData.DutInfo)
        Channels(LoadChannelIndex).SingleTest = LoadData.SingleTest
        Channels(LoadChannelIndex).TestDate = LoadData.TestDate

        ' Set only after every channel field is assigned, so a caller waiting on the flag sees a
        ' complete channel.
        LoadCompleteFlag = True
    End Sub
    ''' <summary>
    ''' Returns a moving average of instantaneous flow over FrameProfile.FlowAveragingWindow
    ''' samples, kept in a per-channel circular buffer whose write position is
    ''' InstFlowReadingsIndex.
    ''' </summary>
    Public Function CalcAverageInstFlow(ByVal ChannelIndex As Integer, ByVal LatestInstFlow As Single) As Single
        Dim Index As Integer
        Dim Sum As Single = 0
        ' On the first sample the whole window is filled with that reading, so the average starts
        ' at the reading itself instead of being pulled toward zero. Example with a window of 4: a
        ' first reading of 10 gives [10,10,10,10] and an average of 10. A next reading of 14 goes
        ' into slot 1, giving [10,14,10,10] and an average of 11.
        If FirstAveragingSample(ChannelIndex) Then
            For Index = 0 To (FrameProfile.FlowAveragingWindow - 1)
                InstFlowReadings(ChannelIndex)(Index) = LatestInstFlow
            Next
            FirstAveragingSample(ChannelIndex) = False
            InstFlowReadingsIndex(ChannelIndex) = 0
        Else
            InstFlowReadings(ChannelIndex)(InstFlowReadingsIndex(ChannelIndex)) = LatestInstFlow
        End If
        ' The write position advances after each store and wraps to 0 past the last slot. The
        ' buffer must therefore hold at least FlowAveragingWindow entries.
        InstFlowReadingsIndex(ChannelIndex) += 1
        If InstFlowReadingsIndex(ChannelIndex) > (FrameProfile.FlowAveragingWindow - 1) Then InstFlowReadingsIndex(ChannelIndex) = 0

        For Index = 0 To (FrameProfile.FlowAveragingWindow - 1)
            Sum += InstFlowReadings(ChannelIndex)(Index)
        Next

        ' A window of 0 divides by zero here. With Single arithmetic this yields NaN rather than
        ' an exception.
        Sum /= FrameProfile.FlowAveragingWindow

        Return Sum
    End Function

#Region "System Updates Panel"
#Region "Class Variables"
    ''' <summary>
    ''' Standard well-known ports for HTTP and FTP, passed to InternetConnectW.
    ''' </summary>
    Private Const INTERNET_DEFAULT_HTTP_PORT As Integer = 80
    Private Const INTERNET_DEFAULT_FTP_PORT As Integer = 21

    ' Declared once, in frmMain.vb; this second copy of the wininet declarations stays out.
'    Private Declare Function InternetOpenW Lib "wininet.dll" (ByVal sAgent As String, _
'                                                    ByVal lAccessType As Integer, _
'                                                    ByVal sProxyName As String, _
'                                                    ByVal sProxyBypass As String, _
'                                                    ByVal lFlags As Integer) As Integer
'
'    Public Declare Function InternetConnectW Lib "wininet.dll" (ByVal hInternetSession As Integer, _
'                                                    ByVal sServerName As String, _
'                                                    ByVal nServerPort As Integer, _
'                                                    ByVal sUserName As String, _
'                                                    ByVal sPassword As String, _
'                                                    ByVal lService As Integer, _
'                                                    ByVal lFlags As Integer, _
'                                                    ByVal lContext As Integer) As Integer
'
'    Private Declare Function InternetCloseHandle Lib "wininet.dll" (ByRef hInet As Integer) As Integer
#End Region
#Region "Ctrl Handles"
    ''' <summary>
    ''' Returns from the updates panel. PlaySync lets the click sound finish before the panels are
    ''' hidden.
    ''' </summary>
    Private Sub cmdSysUpdatesBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSysUpdatesBack.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.PlaySync()

        Dim ChannelIndex As Integer
        ChannelIndex = tabMain.SelectedTabIndex

        HidePanels()
    End Sub
    ''' <summary>
    ''' Serves both update lists and chooses the string array by the sender's name. Each list's row
    ''' count must not exceed its array.
    ''' </summary>
    Private Sub lstSysUpdates1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstSysUpdates1.GatheringItemEvent, lstSysUpdates2.GatheringItemEvent
        args.Item = New EvreRex.TouchList.RowItem

        Select Case DirectCast(sender, TouchList).Name
            Case lstSysUpdates1.Name
                args.Item.Data = m_SysUpdates1(args.RowIndex)
            Case lstSysUpdates2.Name
                args.Item.Data = m_SysUpdates2(args.RowIndex)
        End Select
    End Sub
    ''' <summary>
    ''' Both lists act as menus. The tapped row is read, and the selection is cleared at once, so
    ''' the same row can be tapped again.
    ''' </summary>
    Private Sub lstSysUpdates1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstSysUpdates1.SelectedIndexChanged, lstSysUpdates2.SelectedIndexChanged
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        Index = DirectCast(sender, TouchList).SelectedIndex

        DirectCast(sender, TouchList).SelectedIndex = -1

        Dim ReturnVal As Boolean
        Select Case DirectCast(sender, TouchList).Name
            Case lstSysUpdates1.Name
                Select Case Index
                    Case 0
                        ConfigureSysUpatesFtpPanel()
                        pnlSysUpdatesFtp.Visible = True
                        pnlSysUpdatesFtp.BringToFront()
                        CheckConnectionStatus()
                    Case 1
                        Dim tmpString As String
                        tmpString = ShowLoadSave(CurrentLanguage.strSelectASystemUpdate, ".zip", "\Update", False)
                        Refresh()
                        ' The path is upper-cased before the Like match, so the check ignores
                        ' case. A non-matching name prompts the user, and a result of 1 abandons
                        ' the update.
                        If tmpString <> "" Then
                            ' Simple check to make sure user picked the correct file
                            If tmpString.ToUpper Like "*IPA-3400-UPDATE*" = False Then
                                sndError.Play()
                                If ShowMessage(CurrentLanguage.strInvalidUpdateFile, CurrentLanguage.strUpdateFileInvalidMsg, MessageBoxType.YesNo) = 1 Then Exit Sub
                            End If

                            ' Refresh is called before the copy because File.Copy blocks this
                            ' thread, and the progress panel would not paint otherwise.
                            lblConfiguringText1.Text = CopyingFileText
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                            Refresh()
                            ' The chosen archive overwrites any file already at
                            ' SystemUpdateFilePath.
                            System.IO.File.Copy(tmpString, SystemUpdateFilePath, True)
                            lblConfiguringText1.Text = ConfiguringTestText
                            pnlConfiguring.Visible = False

                            ' A result of 0 from the Now/Later prompt reboots through
                            ' KernelIoControl with IOCTRL_HAL_REBOOT. Any other result leaves the
                            ' copied file in place for later.
                            If ShowMessage(CurrentLanguage.strSystemUpdates, CurrentLanguage.strSystemUpdateMsg, MessageBoxType.NowLater) = 0 Then
                                ReturnVal = KernelIoControl(IOCTRL_HAL_REBOOT, "", 0, "", 0, New Integer)
                            End If
                        End If
                End Select
            Case lstSysUpdates2.Name
                Select Case Index
                    Case 0
                        Dim tmpString As String
                        ' Restore points follow the same copy and reboot path as updates. They
                        ' have no file-name check and are read from the \Restore folder.
                        tmpString = ShowLoadSave(CurrentLanguage.strSelectARestorePoint, ".zip", "\Restore", False)
                        Refresh()
                        If tmpString <> "" Then
                            lblConfiguringText1.Text = CopyingFileText
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                            Refresh()
                            System.IO.File.Copy(tmpString, SystemUpdateFilePath, True)
                            lblConfiguringText1.Text = ConfiguringTestText
                            pnlConfiguring.Visible = False

                            If ShowMessage(CurrentLanguage.strSystemRestore, CurrentLanguage.strRestoreMsg, MessageBoxType.NowLater) = 0 Then
                                ReturnVal = KernelIoControl(IOCTRL_HAL_REBOOT, "", 0, "", 0, New Integer)
                            End If
                        End If
                End Select
        End Select
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Adds the elapsed amount to both the run-time and clean-time counters before sending the
    ''' commands. The module therefore receives the new totals rather than the increment: a RunTime
    ''' of 100 plus 5 sends "SYS:ODM 105".
    ''' </summary>
    Private Sub UpdateModuleTimes(ByVal ChannelIndex As Integer, ByVal AdditionalTime As Integer)
        Channels(ChannelIndex).ModuleInfo.RunTime += AdditionalTime
        Channels(ChannelIndex).ModuleInfo.CleanTime += AdditionalTime
        ModuleWrite(ChannelIndex, ("SYS:ODM " & CStr(Channels(ChannelIndex).ModuleInfo.RunTime) & Chr(13)), 200, 200)
        ModuleWrite(ChannelIndex, ("SYS:LC " & CStr(Channels(ChannelIndex).ModuleInfo.CleanTime) & Chr(13)), 100, 100)

    End Sub
    ''' <summary>
    ''' Shows this instrument's own firmware, OS and software revisions, which sit beside the server
    ''' revisions that CheckConnectionStatus fills in.
    ''' </summary>
    Private Sub ConfigureSysUpatesFtpPanel()
        cmdSysUpdatesBack.Visible = False

        lblSysUpdatesFrameBackplane.Text = FrameInfo.BackPlaneFirmwareRevision
        lblSysUpdatesFrameModule.Text = FrameInfo.ModuleFirmware
        lblSysUpdatesFrameOs.Text = FrameInfo.OsRevision
        lblSysUpdatesFrameSoftware.Text = FrameInfo.SoftwareVersion
    End Sub
    ''' <summary>
    ''' Probes connectivity in three stages: local network, web host, file server. Each label starts
    ''' as not connected in black and turns green or red as its stage resolves, with a repaint after
    ''' each step. The server revision check runs only when all three stages succeed.
    ''' </summary>
    Public Sub CheckConnectionStatus()
        Dim hInternet As Integer
        Dim hConnection As Integer

        hInternet = 0
        hConnection = 0

        Dim agent As String
        Dim NetworkConnectedText As String
        Dim InternetConnectedText As String
        Dim FtpConnectedText As String
        Dim NetworkNotConnectedText As String
        Dim InternetNotConnectedText As String
        Dim FtpNotConnectedText As String

        agent = "VB OpenUrl"
        NetworkConnectedText = CurrentLanguage.strNetworkConnected
        InternetConnectedText = CurrentLanguage.strInternetConnected
        FtpConnectedText = CurrentLanguage.strFileServerConnected

        NetworkNotConnectedText = CurrentLanguage.strNetworkNotConnected
        InternetNotConnectedText = CurrentLanguage.strInternetNotConnected
        FtpNotConnectedText = CurrentLanguage.strFileServerNotConnected

        ' Resetting the texts here matters because a failed stage only changes colour. The
        ' not-connected text set now is what stays on screen.
        cmdSysUpdatesUpdate.Visible = False
        lblSysUpdatesConnecting.Visible = True
        lblSysUpdatesNetworkConnect.Text = NetworkNotConnectedText
        lblSysUpdatesNetworkConnect.ForeColor = Color.Black
        lblSysUpdatesInternetConnect.Text = InternetNotConnectedText
        lblSysUpdatesInternetConnect.ForeColor = Color.Black
        lblSysUpdatesFtpConnect.Text = FtpNotConnectedText
        lblSysUpdatesFtpConnect.ForeColor = Color.Black
        Refresh()

        ' Server revision labels are blanked so revisions from an earlier check are not shown as
        ' current.
        lblSysUpdatesFtpOs.Text = "---"
        lblSysUpdatesFtpOs.ForeColor = Color.Black
        lblSysUpdatesFtpSoftware.Text = "---"
        lblSysUpdatesFtpSoftware.ForeColor = Color.Black
        lblSysUpdatesFtpBackplane.Text = "---"
        lblSysUpdatesFtpBackplane.ForeColor = Color.Black
        lblSysUpdatesFtpModule.Text = "---"
        lblSysUpdatesFtpModule.ForeColor = Color.Black

        ' Sleep blocks the UI thread for 200 ms between stages, and each preceding Refresh makes
        ' the label change visible first.
        Sleep(200)
        If Connected Then
            lblSysUpdatesNetworkConnect.Text = NetworkConnectedText
            lblSysUpdatesNetworkConnect.ForeColor = Color.Green
            Refresh()
            Sleep(200)

            ' Access type 1 opens a direct connection. In the connects below, service 3 is HTTP
            ' and service 1 is FTP, and both connects share this one session handle.
            hInternet = InternetOpenW(agent, 1, vbNullString, vbNullString, 0)

            ' Web
            If hInternet <> 1 AndAlso _
               InternetConnectW(hInternet, "www.microsoft.com", INTERNET_DEFAULT_HTTP_PORT, vbNullString, vbNullString, 3, 0, 0) <> 0 Then
                lblSysUpdatesInternetConnect.Text = InternetConnectedText
                lblSysUpdatesInternetConnect.ForeColor = Color.Green
                Refresh()

                ' FTP
                If InternetConnectW(hInternet, "ftp.updates.example", INTERNET_DEFAULT_FTP_PORT, vbNullString, vbNullString, 1, 0, 0) <> 0 Then
                    lblSysUpdatesFtpConnect.Text = FtpConnectedText
                    lblSysUpdatesFtpConnect.ForeColor = Color.Green
                Else
                    ' Only the colour changes on failure, so the label keeps its not-connected
                    ' text from the reset above.
                    lblSysUpdatesFtpConnect.ForeColor = Color.Red
                End If
                Refresh()
            Else
                lblSysUpdatesInternetConnect.ForeColor = Color.Red
                lblSysUpdatesFtpConnect.ForeColor = Color.Red
            End If

            ' The session handle is closed on both the success and failure branches of the web
            ' check.
            InternetCloseHandle(hInternet)
        Else
            lblSysUpdatesNetworkConnect.ForeColor = Color.Red
            lblSysUpdatesInternetConnect.ForeColor = Color.Red
            lblSysUpdatesFtpConnect.ForeColor = Color.Red
        End If

        lblSysUpdatesConnecting.Visible = False

        ' Success is judged by comparing label texts with the connected strings, so those texts
        ' must be set only on success.
        If lblSysUpdatesNetworkConnect.Text = NetworkConnectedText AndAlso _
           lblSysUpdatesInternetConnect.Text = InternetConnectedText AndAlso _
           lblSysUpdatesFtpConnect.Text = FtpConnectedText Then
            CheckFtpRevs()
        End If
    End Sub
    ''' <summary>
    ''' Reports a network connection when the host's first resolved address is not the loopback
    ''' address. Any resolution error or an empty address list yields False.
    ''' </summary>
    Public Shared ReadOnly Property Connected() As Boolean
        Get
            Dim hostname As String
            Dim ipaddress As String
            Dim iphe As System.Net.IPHostEntry
            Try
                hostname = System.Net.Dns.GetHostName()
                iphe = System.Net.Dns.GetHostEntry(hostname)
                ipaddress = iphe.AddressList(0).ToString
                ' The comparison is between address strings. Only the first entry of AddressList
                ' is checked.
                Return ipaddress <> net.IPAddress.Parse("127.0.0.1").ToString
            Catch ex As System.Exception
                Return False
            End Try
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Reruns the full staged connection check on demand, with the same debounce as the other
    ''' buttons.
    ''' </summary>
    Private Sub cmdSysUpdatesRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSysUpdatesRefresh.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        CheckConnectionStatus()
    End Sub
#End Region

#Region "Windows Forms Designer"

#End Region

End Class
