' Resets per-channel flow readouts, relays serial data to a debug terminal, and runs the settings
' screens of the main form. The top settings lists open System Setup, System Info or System
' Updates. The System Setup list moves between a main menu and pressure, audio volume, language
' and density submenus, each of which edits FrameProfile and saves it. Every menu is a list of
' "label,value" strings that the touch-list handlers split on the comma to fill the Setting and
' Value columns. m_ActiveSystemSetupMenu holds the list on screen, and the shared Index field
' carries the tapped row from the selection handler into SwapSystemSetupMenu.
#Region "Imports"

Imports System.Threading.Timer
Imports EvreRex
Imports Microsoft.Win32

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Puts one channel back to a no-data state: it zeroes the flow screen labels, resets that
    ''' channel's running extremes, gives it an empty reading bucket, and clears its four chart
    ''' series.
    ''' </summary>
    Private Sub ClearFlowData(ByVal ChannelIndex As Integer)

        'Reset graphing labels:
        lblFlowSeconds.Text = Seconds2Time(0)
        ' The flow screen labels are single controls rather than per-channel ones, so they are
        ' reset whichever channel index is passed.
        lblFlowPressure.Text = 0
        lblFlowVolume.Text = 0
        lblFlowDataWeightMeas.Text = 0
        lblFlowAvgFlow.Text = 0
        lblFlowInstFlow.Text = 0
        lblFlowMaxInstFlow.Text = "---"
        lblFlowMinInstFlow.Text = "---"
        lblFlowPercentError.Text = 0

        'Reset variables
        LastVolumeRaw(ChannelIndex) = 0 'mls
        LastSecondRaw(ChannelIndex) = 0
        LastSecond(ChannelIndex) = 0
        ' Each maximum starts at Single.MinValue and each minimum at Single.MaxValue, so the first
        ' value compared with > or < replaces both. For example, a first flow of 12.5 becomes both
        ' the max and the min.
        MaxInstFlow(ChannelIndex) = Single.MinValue
        MinInstFlow(ChannelIndex) = Single.MaxValue
        MaxPress(ChannelIndex) = Single.MinValue
        MinPress(ChannelIndex) = Single.MaxValue
        MaxAvgFlow(ChannelIndex) = Single.MinValue
        MinAvgFlow(ChannelIndex) = Single.MaxValue
        MaxVolume(ChannelIndex) = Single.MinValue
        MinVolume(ChannelIndex) = Single.MaxValue
        ' A new list is assigned rather than clearing the old one, so any other reference to the
        ' previous list keeps its readings.
        Channels(ChannelIndex).DataBucket = New List(Of Readings)

        'Clear data:
        datFlowAvgFlow(ChannelIndex).DataItems.Clear()
        datFlowInstFlow(ChannelIndex).DataItems.Clear()
        datFlowVolume(ChannelIndex).DataItems.Clear()
        datFlowPercentError(ChannelIndex).DataItems.Clear()

        'Reset graph-based labels:
        lblFlowGraphAvgFlow.Text = Format(0, FlowFormat)
        lblFlowGraphInstFlow.Text = Format(0, FlowFormat)
        lblFlowGraphSeconds.Text = Seconds2Time(0)
        lblFlowGraphPercentError.Text = "0.0"

        'Reset Done Screen Text:
        FlowMaxInstFlow(ChannelIndex) = Single.MinValue
        FlowMinInstFlow(ChannelIndex) = Single.MaxValue
        FlowMaxAvgFlow(ChannelIndex) = Single.MinValue
        FlowMinAvgFlow(ChannelIndex) = Single.MaxValue
        FlowMaxVolume(ChannelIndex) = Single.MinValue
        FlowMinVolume(ChannelIndex) = Single.MaxValue
        FlowMaxPercentError(ChannelIndex) = Single.MinValue
        FlowMinPercentError(ChannelIndex) = Single.MaxValue

        FirstAveragingSample(ChannelIndex) = True

        ' Only channels 0 to 3 have View All labels. For any other index the shared labels and the
        ' arrays are still reset, but no View All row changes.
        Select Case ChannelIndex
            Case 0
                lblViewAll1FlowSeconds.Text = Seconds2Time(0)
                lblViewAll1FlowVolume.Text = Format(0, VolumeFormat)
                lblViewAll1FlowAvgFlow.Text = Format(0, FlowFormat)
                lblViewAll1FlowInstFlow.Text = Format(0, FlowFormat)
            Case 1
                lblViewAll2FlowSeconds.Text = Seconds2Time(0)
                lblViewAll2FlowVolume.Text = Format(0, VolumeFormat)
                lblViewAll2FlowAvgFlow.Text = Format(0, FlowFormat)
                lblViewAll2FlowInstFlow.Text = Format(0, FlowFormat)
            Case 2
                lblViewAll3FlowSeconds.Text = Seconds2Time(0)
                lblViewAll3FlowVolume.Text = Format(0, VolumeFormat)
                lblViewAll3FlowAvgFlow.Text = Format(0, FlowFormat)
                lblViewAll3FlowInstFlow.Text = Format(0, FlowFormat)
            Case 3
                lblViewAll4FlowSeconds.Text = Seconds2Time(0)
                lblViewAll4FlowVolume.Text = Format(0, VolumeFormat)
                lblViewAll4FlowAvgFlow.Text = Format(0, FlowFormat)
                lblViewAll4FlowInstFlow.Text = Format(0, FlowFormat)
        End Select

    End Sub ''' Clear all instantaneous flow data and flow charts

    ''' <summary>
    ''' Walks the control tree depth-first and appends every control found below container to
    ''' _ControlList, recursing into any control that has children of its own. Nothing here clears
    ''' _ControlList, so a second call on the same container adds the same controls again.
    ''' </summary>
    Sub GetChildren(ByVal container As Control)
        'Get a list of controls inside each frame:
        Dim Ctrl As Control
        For Each Ctrl In container.Controls
            _ControlList.Add(Ctrl)
            If Ctrl.Controls.Count > 0 Then
                'Get any sub-control children:
                GetChildren(Ctrl)
            End If
        Next
    End Sub ''' Track all frames and controls in the application.

    ''' <summary>
    ''' Appends incoming serial text to the debug terminal box. It is reached through
    ''' myProcessTerminalSub, which Module_DataReceived invokes on the form's thread.
    ''' </summary>
    Private Sub ProcessTerminalCommand(ByRef strCommand As String)
        txtComInput.Text += strCommand
    End Sub '' Debug terminal.

#End Region

#Region "Handles"

    ''' <summary>
    ''' Runs when a module's serial port reports incoming data. Nothing is read unless the debug
    ''' terminal box is checked, and the port read is the one selected in cboComPort rather than
    ''' sender.
    ''' </summary>
    Private Sub Module_DataReceived(ByVal sender As Object, _
                                    ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)

        If chkDebugTerminal.Checked Then

            ' Opens the selected port first if it is closed, because ReadExisting needs an open
            ' port.
            If Not ComPorts(cboComPort.SelectedIndex).IsOpen Then
                ComPorts(cboComPort.SelectedIndex).Open()
            End If
            ' SerialPort raises DataReceived on a worker thread, so the read text is passed
            ' through Invoke to update txtComInput on the UI thread.
            Invoke(myProcessTerminalSub, ComPorts(cboComPort.SelectedIndex).ReadExisting())

        End If

    End Sub

#Region "System Setup"

    ''' <summary>
    ''' The touch list asks for each row's content, and the row index maps straight into
    ''' m_Settings1. The same holds for the next two lists with m_Settings2 and m_Settings3.
    ''' </summary>
    Private Sub lstSettings1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstSettings1.GatheringItemEvent

        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Settings1(args.RowIndex)

    End Sub
    Private Sub lstSettings2_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstSettings2.GatheringItemEvent

        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Settings2(args.RowIndex)

    End Sub
    Private Sub lstSettings3_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstSettings3.GatheringItemEvent

        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Settings3(args.RowIndex)

    End Sub
    ''' <summary>
    ''' Leaves System Setup by hiding the panels after the key click sound.
    ''' </summary>
    Private Sub cmdSystemSetupBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSystemSetupBack.Click

        sndKeyClick.Play()
        HidePanels()

    End Sub
    ''' <summary>
    ''' Top settings menu. While tmrDebounce is enabled, taps are dropped and the selection is
    ''' cleared. Otherwise this handler enables the timer, so a second tap arriving before it is
    ''' turned off again is ignored.
    ''' </summary>
    Private Sub lstSettings1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstSettings1.SelectedIndexChanged

        'Do not allow button to be triggered multiple times in rapid succession:
        If (tmrDebounce.Enabled) Then
            lstSettings1.SelectedIndex = -1
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()
        ' The tapped row is copied before SelectedIndex is reset to -1, and the copy drives the
        ' Select below.
        Dim intSelection As Integer = lstSettings1.SelectedIndex
        lstSettings1.SelectedIndex = -1

        Select Case intSelection

            Case 0

                'System Setup:
                'Rebuild Menu:
                Build_m_SystemSetup()
                ReCreateTouchListRows_SystemSetup()
                lstSystemSetup.ReloadData()

                'Show System Setup Screen:
                pnlSettingsSystemSetup.Visible = True
                pnlSettingsSystemSetup.BringToFront()

            Case 1

                'System Info:
                BuildSystemInfoDataGrid()
                pnlSettingsSystemInfo.Visible = True
                pnlSettingsSystemInfo.BringToFront()

            ' System Updates opens only when no channel is running. The first active channel found
            ' plays the error sound, shows the message, and returns.
            Case 2

                'System Updates:
                Dim objChannel As Channel

                'Ensure no channels are active:
                For Each objChannel In Channels
                    If objChannel.Active Then
                        'Wait until all flow tests are Not Active:
                        sndError.Play()
                        ShowMessage("", CurrentLanguage.strCannotUpdateWhileChannelIsActive, MessageBoxType.Ok)
                        Exit Sub
                    End If
                Next

                pnlSystemUpdates.Visible = True
                pnlSystemUpdates.BringToFront()

        End Select

    End Sub

#Region "Build System Setup Menu"

    ''' <summary>
    ''' Builds the main System Setup menu as "label,value" strings. Their order defines the row
    ''' numbers handled in lstSystemSetup_SelectedIndexChanged: 0 pressure, 1 audio volume, 2 flow
    ''' window, 3 time/date, 4 touch calibration, 5 maintenance, 6 language, 7 grams, 8 restore
    ''' defaults. Neither part may contain a comma, because the gathering handler splits on it.
    ''' </summary>
    Private Sub Build_m_SystemSetup()

        Dim strArray() As String
        Dim strUnit As String

        m_SystemSetup = New List(Of String)
        m_SystemSetup.Add(CurrentLanguage.strPressureUnit + ":," + PressureUnit)
        m_SystemSetup.Add(CurrentLanguage.strAudioVolume + ":," + AudioVolumeText(FrameProfile.AudioVolumeIndex))
        ' A window of 1 shows "1" with strSecond, and a window of 3 shows "3" with strSeconds.
        If FrameProfile.FlowAveragingWindow > 1 Then strUnit = CurrentLanguage.strSeconds Else strUnit = CurrentLanguage.strSecond
        m_SystemSetup.Add(CurrentLanguage.strFlowSamplingWindow + ":," + CStr(FrameProfile.FlowAveragingWindow) + " " + strUnit)
        m_SystemSetup.Add(CurrentLanguage.strSetTimeAndDate + ",")
        m_SystemSetup.Add(CurrentLanguage.strCalibrateTouchScreen + ",")
        m_SystemSetup.Add(CurrentLanguage.strSystemMaintenance + ",")
        ' The language file name is cut at its first dot, so "English.lng" is shown as "English".
        strArray = Split(FrameProfile.SystemLanguage, ".")
        m_SystemSetup.Add(CurrentLanguage.strSystemLanguage + "," + strArray(0))
        If FrameProfile.DensityMode = False Then
            m_SystemSetup.Add("Show Grams,Off")
        Else
            m_SystemSetup.Add("Show Grams,On")
        End If
        m_SystemSetup.Add(CurrentLanguage.strRestoreDefaults + ",")

        ' Makes the main menu the active list and restores the 36 pt title, which
        ' SwapSystemSetupMenu shrinks to 30 pt for submenus.
        m_ActiveSystemSetupMenu = m_SystemSetup
        lblSystemSetupTitle.Text = CurrentLanguage.strSystemSetup
        lblSystemSetupTitle.Font = New Font(FontFamily.GenericSansSerif, 36, FontStyle.Bold)

    End Sub

#End Region

    ''' <summary>
    ''' Fills one cell of the System Setup list. It re-splits the whole active menu on each call,
    ''' then returns column 0 for the "Setting" style and column 1 for the "Value" style of the
    ''' requested row. Every entry needs at least one comma, or strArray(1) is out of range.
    ''' </summary>
    Private Sub lstSystemSetup_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstSystemSetup.GatheringItemEvent

        args.Item = New EvreRex.TouchList.RowItem()
        Dim strArray() As String
        Dim SettingsList, ValuesList As New List(Of String)
        For itemIndex As Integer = 0 To m_ActiveSystemSetupMenu.Count - 1
            strArray = Split(m_ActiveSystemSetupMenu(itemIndex), ",")
            SettingsList.Add(strArray(0))      '' Setting
            ValuesList.Add(strArray(1))        '' Value
        Next

        If args.RowItemStyle.Name.Equals("Setting") Then
            'Setting:
            args.Item.Data = SettingsList.Item(args.RowIndex)
        ElseIf args.RowItemStyle.Name.Equals("Value") Then
            'Value:
            args.Item.Data = ValuesList.Item(args.RowIndex)
        Else
            Debug.Assert(False)
        End If

    End Sub
    ''' <summary>
    ''' Replaces the list's rows with one empty row per entry in the active menu. The text comes
    ''' later through lstSystemSetup_GatheringItemEvent.
    ''' </summary>
    Private Sub ReCreateTouchListRows_SystemSetup()

        If Not lstSystemSetup.Rows Is Nothing Then
            lstSystemSetup.Rows.Clear()
        End If

        For itemIndex As Integer = 0 To m_ActiveSystemSetupMenu.Count - 1
            Dim row As New EvreRex.TouchList.Row(0, 0)
            lstSystemSetup.Rows.Add(row)
        Next

        ' With more than 7 rows the scrollbar shows while scrolling. With 7 or fewer it is turned
        ' off and the list is put back at the top.
        If lstSystemSetup.Rows.Count > 7 Then
            lstSystemSetup.ScrollbarAnimation = TouchList.ScrollbarAnimationType.OnWhileScrolling
        Else
            lstSystemSetup.ScrollbarAnimation = TouchList.ScrollbarAnimationType.Off
            lstSystemSetup.JumpToTheTop()
        End If

    End Sub
    ''' <summary>
    ''' Handles a tap in whichever System Setup menu is on screen. It finds the menu by reference
    ''' comparison of m_ActiveSystemSetupMenu against each built list. A returned numpad string of
    ''' "" means the setting stays unchanged.
    ''' </summary>
    Private Sub lstSystemSetup_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstSystemSetup.SelectedIndexChanged

        'Do not allow button to be triggered multiple times in rapid succession:
        If (tmrDebounce.Enabled) Then
            lstSystemSetup.SelectedIndex = -1
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        ' The volume submenu skips this click because it plays its own click after the new level
        ' is applied.
        If Not m_ActiveSystemSetupMenu Is m_SystemSetupVolume Then
            sndKeyClick.Play()
        End If
        ' Index is a form-level field, and SwapSystemSetupMenu reads it to decide which submenu to
        ' open. It must be set before any swap.
        Index = lstSystemSetup.SelectedIndex
        lstSystemSetup.SelectedIndex = -1

        'Developer Note: Use strNumpadResult = "" to keep current setting unchanged.

        Dim strNumpadResult As String = ""
        Dim objChannel, activeChannel As Channel
        Dim strCurrentLanguage As String
        Dim strSplit() As String

        ' Rows 0, 1, 6 and 7 swap to a submenu. Rows 0 and 2 are refused while any channel is
        ' active. Rows 3 and 4 return early, and the flow window edit is applied after this
        ' Select.
        If m_ActiveSystemSetupMenu Is m_SystemSetup Then
            Select Case Index
                Case 0
                    '' Pressure Setting:
                    For Each objChannel In Channels
                        If objChannel.Active Then
                            sndError.Play()
                            ShowMessage(CurrentLanguage.strTestRunning, CurrentLanguage.strChangePressureMsg, MessageBoxType.Ok)
                            Exit Sub
                        End If
                    Next
                    SwapSystemSetupMenu(args.Selection)
                Case 1
                    '' Bluetooth volume:
                    SwapSystemSetupMenu(args.Selection)
                Case 2
                    '' Flow Sampling:
                    For Each activeChannel In Channels
                        If activeChannel.Active Then
                            sndError.Play()
                            ShowMessage(CurrentLanguage.strTestRunning, CurrentLanguage.strChangeFlowSamplingMsg, MessageBoxType.Ok)
                            Exit Sub
                        End If
                    Next
                    ' Asks for a new averaging window. The value is applied in the save block
                    ' below only if the numpad does not return "".
                    strNumpadResult = ShowNumpad(CurrentLanguage.strEnterNewFlowSamplingWindow, 10, NumPadType.ZeroOnly, False, 1, False)
                Case 3
                    '' Time and Date:
                    If fDateTime.ShowDialog() = DialogResult.OK Then
                        ' The profile is saved only when the date dialog returns OK. The Exit Sub
                        ' skips the shared save and rebuild steps.
                        SaveData(FrameProfile, FrameProfileFilePath)
                    End If
                    Exit Sub
                Case 4
                    '' Touch Screen Calibrate:
                    Select Case ShowMessage("", CurrentLanguage.strCalibrateTouchScreen + "?", MessageBoxType.YesNo)
                        Case MessageBoxResult.Yes
                            '' Launch calibration:
                            TouchCalibrate()
                    End Select
                    Exit Sub
                Case 5
                    '' System Maintenance:
                    strNumpadResult = ShowNumpad(CurrentLanguage.strEnterAccessCode, 9999, NumPadType.ZeroOnly, True, 0, False)
                    ' Maintenance opens only when the entered code equals AccessCode. Any other
                    ' entry plays the error sound and leaves the menu as it is.
                    If strNumpadResult = AccessCode Then
                        Build_m_SystemMaintenance()
                        ReCreateTouchListRows_SystemMaintenance()
                        lstSystemMaintenance.ReloadData()
                        pnlSettingsSystemMaintenance.Visible = True
                        pnlSettingsSystemMaintenance.BringToFront()
                    Else
                        sndError.Play()
                    End If
                Case 6
                    '' System Language:
                    SwapSystemSetupMenu(args.Selection)
                Case 7
                    '' Enable Density Mode: ' Added for TW-073
                    SwapSystemSetupMenu(args.Selection)
                Case 8
                    '' Restore Defaults:
                    Select Case ShowMessage("", CurrentLanguage.strRestoreSettingsToDefault, MessageBoxType.YesNo)
                        Case MessageBoxResult.Yes
                            '' Remember langauge selection and reload default values:
                            strCurrentLanguage = FrameProfile.SystemLanguage
                            ' A new FrameProfile carries the default values. The current language
                            ' is copied onto it so a restore does not switch the interface
                            ' language.
                            FrameProfile = New FrameProfile() ' Restore default values
                            FrameProfile.SystemLanguage = strCurrentLanguage ' Don't revert language preference 
                            '' Reload interface with default or language values:
                            SaveData(FrameProfile, FrameProfileFilePath)
                            ' The defaults are saved first, then reloaded through LoadFrameProfile
                            ' so the form's working values follow them. The menu is then rebuilt
                            ' to show the new values.
                            LoadFrameProfile()
                            ShowMessage("", CurrentLanguage.strDefaultsRestored, MessageBoxType.Ok)
                            Build_m_SystemSetup()
                            Me.ReCreateTouchListRows_SystemSetup()
                            lstSystemSetup.ReloadData()
                    End Select
            End Select
            ' Only row 2 uses the numpad result here. CInt converts the entered text into the
            ' window length.
            Select Case strNumpadResult
                Case ""
                    '' Cancel was pressed or no response recieved, do not update settings:
                Case Else
                    '' Save update to settings:
                    Select Case Index
                        Case 2
                            '' Flow Sampling:
                            FrameProfile.FlowAveragingWindow = CInt(strNumpadResult)
                            ' Averaging is reinitialised with the new window before the profile is
                            ' saved.
                            InitInstantFlowAveraging(FrameProfile.FlowAveragingWindow)
                            SaveData(FrameProfile, FrameProfileFilePath)
                    End Select
            End Select
            '' Stay in System Setup
            If Index = 2 Then
                ' The main menu is rebuilt after row 2 even if the entry was cancelled, so the
                ' flow window text always shows the stored value.
                Build_m_SystemSetup()
                Me.ReCreateTouchListRows_SystemSetup()
                lstSystemSetup.ReloadData()
            End If
        ElseIf m_ActiveSystemSetupMenu Is m_SystemSetupPressure Then
            '' Pressure Unit Setup:
            Select Case Index
                ' Each unit sets its multiplier, label, display format and rounding together, with
                ' PSI as the unit whose multiplier is 1.
                Case 0
                    PressureMultiplier = 51.902817
                    PressureUnit = "mmHg"
                    PressureFormat = "##0.00"
                    PressureRoundingDecimals = 2
                    FrameProfile.PressureUnit = FrameProfile.PressureUnitType.mmHG
                Case 1
                    PressureMultiplier = 1
                    PressureUnit = "PSI"
                    PressureFormat = "#0.000"
                    PressureRoundingDecimals = 3
                    FrameProfile.PressureUnit = FrameProfile.PressureUnitType.PSI
                Case 2
                    PressureMultiplier = 68.94757
                    PressureUnit = "mBar"
                    PressureFormat = "#0.00"
                    PressureRoundingDecimals = 2
                    FrameProfile.PressureUnit = FrameProfile.PressureUnitType.mBar
                Case 3
                    PressureMultiplier = 6.8947573
                    PressureUnit = "kPa"
                    PressureFormat = "##0.00"
                    PressureRoundingDecimals = 2
                    FrameProfile.PressureUnit = FrameProfile.PressureUnitType.kPa
                ' Row 5 changes no unit but still reaches the save, label update and swap back to
                ' the main menu. Row 4 and any other row return and stay in this submenu.
                Case 5
                    '' Exit, no changes
                Case 4
                    '' Leave current unit setting:
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
            ' After a unit is chosen it is saved and pushed to every pressure unit label and the
            ' occlusion chart's axis title.
            SaveData(FrameProfile, FrameProfileFilePath)
            lblFlowPressUnits.Text = PressureUnit
            lblOccPressUnit.Text = PressureUnit
            lblOccPeakPressUnit.Text = PressureUnit
            lblOccDonePressureUnit.Text = PressureUnit
            OccYAxisPressure.Description = CurrentLanguage.strPressure & " (" & PressureUnit & ")"

            SwapSystemSetupMenu(args.Selection)
        ElseIf m_ActiveSystemSetupMenu Is m_SystemSetupVolume Then
            '' Bluetooth Volume Setup:
            Select Case Index
                ' Rows 0, 1, 2 and 4 run an external program with the level from AudioVolumeValue
                ' for that row, then store the row as the profile's volume index.
                Case 0, 1, 2, 4 '0-13
                    Process.Start("AM335X_I2C.exe", "out 2 a 22 " + CStr(AudioVolumeValue(Index)))
                    FrameProfile.AudioVolumeIndex = Index
                    ' PlaySync finishes the click before the profile is saved and the menu swaps
                    ' back.
                    sndKeyClick.PlaySync()
                    SaveData(FrameProfile, FrameProfileFilePath)
                    SwapSystemSetupMenu(args.Selection)
                ' Row 6 returns to the main menu without changing the volume.
                Case 6
                    sndKeyClick.Play()
                    SwapSystemSetupMenu(args.Selection)
                Case Else
                    '' Do Nothing
            End Select
            '1 Language Selection
        ElseIf m_ActiveSystemSetupMenu Is m_SystemSetupLanguages Then
            ' The text before the comma in the tapped row, plus ".lng", becomes the language file
            ' name.
            strSplit = Split(m_SystemSetupLanguages(Index), ",")
            FrameProfile.SystemLanguage = strSplit(0) + ".lng"
            SaveData(FrameProfile, FrameProfileFilePath)
            ' The language pack is loaded before swapping back, so SwapSystemSetupMenu rebuilds
            ' the main menu with the newly loaded strings.
            LoadLanguagePack(FrameProfile.SystemLanguage)
            SwapSystemSetupMenu(args.Selection)
        ElseIf m_ActiveSystemSetupMenu Is m_SystemSetupDensity Then
            Select Case Index
                Case 0  'Enable/Disable Density Units
                    FrameProfile.DensityMode = Not FrameProfile.DensityMode
                    ' Switching grams display on moves the time labels up and shows the weight
                    ' labels, on both the live and Done flow screens. Switching it off moves them
                    ' back down and hides them. Both panels shift by 41 pixels.
                    If FrameProfile.DensityMode = True Then
                        'Show Density Weight Labels
                        lblFlowDataTime.Top = 40
                        lblFlowSeconds.Top = 40
                        lblFlowDataWeight.Visible = True
                        lblFlowDataWeightMeas.Visible = True
                        lblFlowDataWeightUnit.Visible = True
                        lblFlowDoneTime.Top = 79
                        lblFlowDoneSeconds.Top = 79
                        lblFlowDoneWeight.Visible = True
                        lblFlowDoneWeightMeas.Visible = True
                        lblFlowDoneWeightUnit.Visible = True
                    Else
                        'Hide Density Weight Labels
                        lblFlowDataTime.Top = 81
                        lblFlowSeconds.Top = 81
                        lblFlowDataWeight.Visible = False
                        lblFlowDataWeightMeas.Visible = False
                        lblFlowDataWeightUnit.Visible = False
                        lblFlowDoneTime.Top = 120
                        lblFlowDoneSeconds.Top = 120
                        lblFlowDoneWeight.Visible = False
                        lblFlowDoneWeightMeas.Visible = False
                        lblFlowDoneWeightUnit.Visible = False
                    End If
                    'Save the setting
                    SaveData(FrameProfile, FrameProfileFilePath)
                Case 1  'Set Water Density (g/ml)
                    ' Row 1 asks for a water density. It is stored below only when the numpad does
                    ' not return "".
                    strNumpadResult = ShowNumpad("Enter Water Density", 5, NumPadType.WithDecimal, False, 0, False)
                Case 3  'Back to Previous Menu
                    SwapSystemSetupMenu(args.Selection)
                Case 2  'Do Nothing
                    Exit Sub
            End Select
            ' CSng converts the entered text into DensityMultiplier, which is saved straight away.
            Select Case strNumpadResult
                Case ""
                    '' Cancel was pressed or no response recieved, do not update settings:
                Case Else
                    '' Save update to settings:
                    Select Case Index
                        Case 1
                            '' Density Multiplier:
                            FrameProfile.DensityMultiplier = CSng(strNumpadResult)
                            SaveData(FrameProfile, FrameProfileFilePath)
                    End Select
            End Select
            '' Stay in System Setup
            If Index = 0 OrElse Index = 1 Then
                ' updates the units on the touch screen so we know what state the system is stuck ininstead of an odd button appears there is some point to it
                Build_m_SystemSetupDensity()
                ' After a toggle or a density entry, the density menu is rebuilt and its rows
                ' recreated so the shown values match the profile.
                Me.ReCreateTouchListRows_SystemSetup()
                lstSystemSetup.ReloadData()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Moves between the main System Setup menu and its submenus using the Index set by the
    ''' selection handler. From the main menu it opens the chosen submenu and slides left. From any
    ''' submenu it rebuilds the main menu and slides right.
    ''' </summary>
    Private Sub SwapSystemSetupMenu(ByVal selType As EvreRex.TouchList.SelectionType)

        Dim animDirection As TouchList.AnimationDirection

        ' Rows 0 and 1 point the active menu at lists already built. Rows 6 and 7 call their
        ' Build_ routines instead.
        If m_ActiveSystemSetupMenu Is m_SystemSetup Then
            Select Case Index
                Case 0
                    '' Set Pressure Units:
                    m_ActiveSystemSetupMenu = m_SystemSetupPressure
                    lblSystemSetupTitle.Text = CurrentLanguage.strSystemSetup + " > " + CurrentLanguage.strPressureUnit
                Case 1
                    '' Set Audio Volume:
                    m_ActiveSystemSetupMenu = m_SystemSetupVolume
                    lblSystemSetupTitle.Text = CurrentLanguage.strSystemSetup + " > " + CurrentLanguage.strAudioVolume
                Case 6
                    '' Change System Language:
                    Build_m_SystemSetupLanguages()
                    lblSystemSetupTitle.Text = CurrentLanguage.strSystemSetup + " > " + CurrentLanguage.strLanguages
                Case 7
                    '' Density Mode: 'Added for TW-073
                    Build_m_SystemSetupDensity()

            End Select
            ' Submenu titles use 30 pt to fit the "System Setup > name" breadcrumb.
            lblSystemSetupTitle.Font = New Font(FontFamily.GenericSansSerif, 30, FontStyle.Bold)
            animDirection = TouchList.AnimationDirection.Left
        Else
            ' Leaving a submenu always lands on a freshly built main menu, so values changed in
            ' the submenu are shown.
            animDirection = TouchList.AnimationDirection.Right
            Build_m_SystemSetup()
        End If
        Me.ReCreateTouchListRows_SystemSetup()
        lstSystemSetup.ReloadData(animDirection, lstSystemSetup.Rows)
        ' The Back button works only on the main menu, so submenus are left through their own
        ' rows.
        If m_ActiveSystemSetupMenu Is m_SystemSetup Then
            cmdSystemSetupBack.Enabled = True
        Else
            cmdSystemSetupBack.Enabled = False
        End If
        ' The list is reset to the top after every swap, even when it has more than seven rows.
        lstSystemSetup.JumpToTheTop()
    End Sub

    ''' <summary>
    ''' Leaves System Maintenance under the same debounce rule as the setting lists, then hides the
    ''' panels.
    ''' </summary>
    Private Sub cmdSystemMaintenanceBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSystemMaintenanceBack.Click

        'Do not allow button to be triggered multiple times in rapid succession:
        If (tmrDebounce.Enabled) Then
            lstSystemMaintenance.SelectedIndex = -1
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()
        HidePanels()

    End Sub

#Region "Build System Maintenance Menu"
    ''' <summary>
    ''' Builds the maintenance menu in the same "label,value" form as the setup menu.
    ''' </summary>
    Private Sub Build_m_SystemMaintenance()

        m_SystemMaintenance = New List(Of String)
        m_SystemMaintenance.Add(CurrentLanguage.strSetSerialNumber + ",")
        m_SystemMaintenance.Add(CurrentLanguage.strSetAccessCode + ",")
        m_SystemMaintenance.Add(CurrentLanguage.strDebugCommunications + ",")
        ' The saved-password row is read from the registry on each build, so it shows the current
        ' system value rather than a stored one.
        Dim strRegValue As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Comm\Security", "DisallowSavedNetworkPasswords", Nothing))
        Dim strValue As String
        ' The registry value disallows saving, so "0" is shown as On and "1" as Off. A missing or
        ' other value shows "NULL".
        Select Case strRegValue
            Case "0"
                strValue = CurrentLanguage.strOn
            Case "1"
                strValue = CurrentLanguage.strOff
            Case Else
                strValue = "NULL"
        End Select
        m_SystemMaintenance.Add(CurrentLanguage.strSaveNetworkPasswords + ":," + strValue)
        m_SystemMaintenance.Add(CurrentLanguage.strClearSavedPasswords + ",")
        ' The lone comma gives an empty row with blank Setting and Value cells.
        m_SystemMaintenance.Add(",") 'Add As Empty Line for Teseting

    End Sub
#End Region

    ''' <summary>
    ''' Fills one cell of the maintenance list the same way as the System Setup list: it splits
    ''' every entry on its comma, then picks the column by row style.
    ''' </summary>
    Private Sub lstSystemMaintenance_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstSystemMaintenance.GatheringItemEvent

        args.Item = New EvreRex.TouchList.RowItem()
        Dim strArray() As String
        Dim SettingsList, ValuesList As New List(Of String)
        For itemIndex As Integer = 0 To m_SystemMaintenance.Count - 1
            strArray = Split(m_SystemMaintenance(itemIndex), ",")
            SettingsList.Add(strArray(0))      '' Setting
            ValuesList.Add(strArray(1))        '' Value
        Next

        If args.RowItemStyle.Name.Equals("Setting") Then
            'Setting:
            args.Item.Data = SettingsList.Item(args.RowIndex)
        ElseIf args.RowItemStyle.Name.Equals("Value") Then
            'Value:
            args.Item.Data = ValuesList.Item(args.RowIndex)
        Else
            Debug.Assert(False)
        End If

    End Sub
    ''' <summary>
    ''' Recreates one empty row per maintenance entry. Unlike the setup list, it leaves the
    ''' scrollbar mode and scroll position as they are.
    ''' </summary>
    Private Sub ReCreateTouchListRows_SystemMaintenance()

        If Not lstSystemMaintenance.Rows Is Nothing Then
            lstSystemMaintenance.Rows.Clear()
        End If

        For itemIndex As Integer = 0 To m_SystemMaintenance.Count - 1
            Dim row As New EvreRex.TouchList.Row(0, 0)
            lstSystemMaintenance.Rows.Add(row)
        Next

    End Sub

    ''' <summary>
    ''' Leaves the debug screen. A tap during the debounce period is dropped without clearing any
    ''' list selection.
    ''' </summary>
    Private Sub cmdDebugBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebugBack.Click

        'Do not allow button to be triggered multiple times in rapid succession:
        If (tmrDebounce.Enabled) Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()
        HidePanels()

    End Sub

#End Region

#End Region

End Class ''' frmMain
