' Builds and handles the touch-list flow-test settings menus and talks to four channel modules
' over serial ports. Build_m_Flow1 turns a channel's flow settings into "label:,value" strings and
' makes that list the active menu. ReCreateTouchListRows_Flow then sizes the list rows to match it
' before a reload. The shared selection handler compares the active menu list by reference to tell
' which menu was touched, then edits the channel's settings, clears its template filename and
' rebuilds or swaps menus. ModuleWrite is the single path for module commands: FindModules uses it
' to detect and query modules, and the command panel uses it to send typed commands.
Imports System.Threading
Imports System.IO.Ports

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form


    '***** Flow (Test Initialization Program) *****'
    Public Sub InitFlowMenu()

        ' Build_m_Flow1 must run before the row rebuild, because it sets m_ActiveFlowMenu and
        ' ReCreateTouchListRows_Flow takes its row count from that list; the channel is the one
        ' whose tab is selected.
        Build_m_Flow1(Channels(Me.tabMain.SelectedTabIndex))
        ReCreateTouchListRows_Flow()
        Me.lstFlow1.ReloadData()

    End Sub
    ''' <summary>
    ''' Row order here is the index contract used by the selection handler for m_Flow1: 0 flow rate,
    ''' 1 volume (FlowVolumeTBI), 2 duration, 3 tolerance, 4 back pressure, 5 start condition, 6 end
    ''' condition. Each entry is a label and a value joined by ":,".
    ''' </summary>
    Private Sub Build_m_Flow1(ByVal tempChannel As Channel)

        ' A new list instance is made on every build, so a menu reference held from an earlier
        ' build no longer matches m_Flow1 by Is.
        m_Flow1 = New List(Of String)
        With tempChannel.Settings.Flow
            Dim strLimitParameter As String
            Dim strLimitUnit As String

            ' The limit parameter's display name and unit are chosen once and used only in the
            ' tolerance row; a parameter with no case here, such as None, shows "Null".
            Select Case .FlowLimitParameter
                Case LimitParameterType.AverageFlow
                    strLimitParameter = CurrentLanguage.strAvgFlow
                    strLimitUnit = " mL/hr"
                Case LimitParameterType.InstantFlow
                    strLimitParameter = CurrentLanguage.strInstFlow
                    strLimitUnit = " mL/hr"
                Case LimitParameterType.Volume
                    strLimitParameter = CurrentLanguage.strVolume
                    strLimitUnit = " mL"
                Case Else
                    strLimitParameter = "Null"
                    strLimitUnit = "Null"
            End Select

            m_Flow1.Add(CurrentLanguage.strFlowRate & ":," & Format(.FlowFlowRate, FlowFormat) & " mL/hr")
            m_Flow1.Add(CurrentLanguage.strVolumeTBI & ":," & Format(.FlowVolumeTBI, VolumeFormat) & " mL")
            m_Flow1.Add(CurrentLanguage.strTestDuration & ":," & Seconds2Time(.FlowDuration))
            ' In meter mode no tolerance applies, so the row reads None whatever the limit type
            ' and limit values are.
            If .FlowMeterMode = True Then
                m_Flow1.Add(CurrentLanguage.strTestTolerance & ":," & CurrentLanguage.strNone)
            Else
                Select Case .FlowLimitType
                    Case LimitThresholdType.Percent
                        ' Example: AverageFlow with upper 5 and lower 3 gives the average-flow
                        ' label followed by " +5% / -3%".
                        m_Flow1.Add(CurrentLanguage.strTestTolerance & ":," & strLimitParameter & " +" & CStr(.FlowLimitUpper) & "% / -" & CStr(.FlowLimitLower) & "%")
                    Case LimitThresholdType.Value
                        ' Value limits show the unit only once, after the lower bound; for
                        ' example, InstantFlow with upper 20 and lower 10 gives " +20 / -10
                        ' mL/hr".
                        m_Flow1.Add(CurrentLanguage.strTestTolerance & ":," & strLimitParameter & " +" & CStr(.FlowLimitUpper) & " / -" & CStr(.FlowLimitLower) & strLimitUnit)
                End Select
            End If
            ' Back pressure is stored in a base unit and scaled by PressureMultiplier for display;
            ' the selection handler divides by the same multiplier when saving, so both sides must
            ' stay in step.
            m_Flow1.Add(CurrentLanguage.strBackPressure & ":," & Format(.FlowBackPressure * PressureMultiplier, PressureFormat) & " " & PressureUnit)
            ' strLimitParameter is reused from here on as a scratch string for the start and end
            ' condition text.
            Select Case .FlowStartCondition
                Case StartConditionType.Automatic
                    strLimitParameter = CurrentLanguage.strAutomatic
                Case StartConditionType.Manual
                    strLimitParameter = CurrentLanguage.strManual
            End Select
            m_Flow1.Add(CurrentLanguage.strStartCondition & ":," & strLimitParameter)
            Select Case .FlowEndCondition
                Case EndConditionType.Duration
                    strLimitParameter = CurrentLanguage.strDuration
                Case EndConditionType.Volume
                    strLimitParameter = CurrentLanguage.strVolume
                Case EndConditionType.DurationOrVolume
                    strLimitParameter = CurrentLanguage.strDurationOrVolume
                Case EndConditionType.DurationAndVolume
                    strLimitParameter = CurrentLanguage.strDurationAndVolume
            End Select
            m_Flow1.Add(CurrentLanguage.strEndCondition & ":," & strLimitParameter)

            ' Both active-menu fields point at this same instance, and the selection handler
            ' recognizes the main menu by reference equality with m_Flow1, so a copy would not
            ' match.
            m_ActiveFlowMenu = m_Flow1
            m_ActiveAsEditStepMenu = m_Flow1

            lblFlowTest.Text = CurrentLanguage.lblFlowTest
            lblFlowTest.Font = New Font(FontFamily.GenericSansSerif, 36, FontStyle.Bold)

            lblFlowStatus.Visible = True
            lblFlowStatus.BringToFront()
            Me.cmdFlowSaveTest.Enabled = True

        End With

    End Sub
    ''' <summary>
    ''' Existing rows are cleared so that, after each rebuild, there is exactly one empty row per
    ''' entry of the active menu.
    ''' </summary>
    Private Sub ReCreateTouchListRows_Flow()

        If Not lstFlow1.Rows Is Nothing Then
            lstFlow1.Rows.Clear()
        End If

        For i As Integer = 0 To m_ActiveFlowMenu.Count - 1
            Dim NewRow As New EvreRex.TouchList.Row(0, 0)
            lstFlow1.Rows.Add(NewRow)
        Next

    End Sub
    ''' <summary>
    ''' Detects which of the four channel modules respond, then reads each responding module's
    ''' identity and service data into Channels(i).ModuleInfo and sets each tab's enabled state and
    ''' title.
    ''' </summary>
    Private Sub FindModules()

        Dim Response As String
        Dim ResetHasFailed As Boolean
        Dim ChannelIndex As Integer

        Const RESET_DELAY As Integer = 25
        Const INFO_DELAY As Integer = 25
        Const COMM_TIMEOUT As Integer = 50

        ' Each channel gets at most two version queries, and ModuleWrite itself writes each query
        ' up to twice, so an absent module costs up to four timeouts before the loop moves on.
        For ChannelIndex = 0 To 3

            ResetHasFailed = False

            Do

                Response = ModuleWrite(ChannelIndex, "SYS:VER?" & Chr(13), RESET_DELAY, COMM_TIMEOUT)

                ' A module counts as present when its version reply contains "7319"; it is then
                ' enabled, its overview label is set to idle and IdleChannel is called. The
                ' timeout text from ModuleWrite never contains this string.
                If InStr(Response, "7319") <> 0 Then
                    Channels(ChannelIndex).Enabled = True
                    Select Case ChannelIndex
                        Case 0
                            lblViewAll1Test.Text = CurrentLanguage.strIdle
                        Case 1
                            lblViewAll2Test.Text = CurrentLanguage.strIdle
                        Case 2
                            lblViewAll3Test.Text = CurrentLanguage.strIdle
                        Case 3
                            lblViewAll4Test.Text = CurrentLanguage.strIdle
                    End Select
                    IdleChannel(ChannelIndex)

                    Exit Do

                Else
                    If ResetHasFailed Then
                        Exit Do
                    Else
                        ResetHasFailed = True
                    End If
                End If

            Loop

        Next ChannelIndex

        ' In the second pass, each tab's state follows Channels(i).Enabled, and only enabled
        ' channels are queried for details.
        For ChannelIndex = 0 To 3

            tabMain.TabPages(ChannelIndex).Enabled = Channels(ChannelIndex).Enabled

            If Channels(ChannelIndex).Enabled = False Then
                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & CStr(ChannelIndex + 1) & " " & CurrentLanguage.strDisabled
            Else
                ' Any exception here disables the channel and retitles its tab, for example when
                ' CInt gets a timeout message instead of a number. The tab page is disabled as
                ' well.
                Try
                    Channels(ChannelIndex).ModuleInfo.FirmwareVersion = Replace(ModuleWrite(ChannelIndex, "sys:ver?" & Chr(13), INFO_DELAY, COMM_TIMEOUT), Chr(13), "")
                    If FrameInfo.Model = "GMCI" Then
                        ' The serial number reply is prefixed with "7319", plus "991" when the
                        ' frame model is "GMCI"; a reply N becomes "7319991N" there and "7319N"
                        ' otherwise.
                        Channels(ChannelIndex).ModuleInfo.SerialNumber = "7319" & "991" & Replace(ModuleWrite(ChannelIndex, "sys:sn?" & Chr(13), INFO_DELAY, COMM_TIMEOUT), Chr(13), "")
                    Else
                        Channels(ChannelIndex).ModuleInfo.SerialNumber = "7319" & Replace(ModuleWrite(ChannelIndex, "sys:sn?" & Chr(13), INFO_DELAY, COMM_TIMEOUT), Chr(13), "")
                    End If

                    ' The slices take a reply laid out as YYYYMMDD and rebuild it as MM/DD/YYYY:
                    ' characters 5-6 give the month, 7-8 the day and 1-4 the year.
                    Channels(ChannelIndex).ModuleInfo.CalibrationDate = ModuleWrite(ChannelIndex, "sys:last?" & Chr(13), INFO_DELAY, COMM_TIMEOUT)
                    Dim DateMonth As String = Strings.Right(Strings.Left(Channels(ChannelIndex).ModuleInfo.CalibrationDate, 6), 2)
                    Dim DateDay As String = Strings.Right(Strings.Left(Channels(ChannelIndex).ModuleInfo.CalibrationDate, 8), 2)
                    Dim DateYear As String = Strings.Left(Channels(ChannelIndex).ModuleInfo.CalibrationDate, 4)
                    Channels(ChannelIndex).ModuleInfo.CalibrationDate = DateMonth & "/" & DateDay & "/" & DateYear

                    ' The due date goes through the same slicing as the calibration date.
                    Channels(ChannelIndex).ModuleInfo.CalibrationDue = ModuleWrite(ChannelIndex, "sys:next?" & Chr(13), INFO_DELAY, COMM_TIMEOUT)
                    DateMonth = Strings.Right(Strings.Left(Channels(ChannelIndex).ModuleInfo.CalibrationDue, 6), 2)
                    DateDay = Strings.Right(Strings.Left(Channels(ChannelIndex).ModuleInfo.CalibrationDue, 8), 2)
                    DateYear = Strings.Left(Channels(ChannelIndex).ModuleInfo.CalibrationDue, 4)
                    Channels(ChannelIndex).ModuleInfo.CalibrationDue = DateMonth & "/" & DateDay & "/" & DateYear

                    Channels(ChannelIndex).ModuleInfo.RunTime = CInt(ModuleWrite(ChannelIndex, "sys:odm?" & Chr(13), INFO_DELAY, COMM_TIMEOUT))
                    Channels(ChannelIndex).ModuleInfo.CleanTime = CInt(ModuleWrite(ChannelIndex, "sys:lc?" & Chr(13), INFO_DELAY, COMM_TIMEOUT))

                    Channels(ChannelIndex).ModuleInfo.HardwareRevision = Replace(ModuleWrite(ChannelIndex, "sys:hard?" & Chr(13), INFO_DELAY, COMM_TIMEOUT), Chr(13), "")
                Catch ex As Exception
                    sndError.Play()
                    ShowMessage(CurrentLanguage.strErrorReadingFromModule, CurrentLanguage.strErrorReadingFromModuleMsg & " " & ChannelIndex + 1 & ".", MessageBoxType.Ok)
                    Channels(ChannelIndex).Enabled = False
                    tabMain.TabPages(ChannelIndex).Enabled = False

                    tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & CStr(ChannelIndex + 1) & " " & CurrentLanguage.strDisabled
                End Try

            End If

        Next ChannelIndex

    End Sub
    ''' <summary>
    ''' Shows the DUT asset label only when the channel's PumpId is non-empty, and hides it
    ''' otherwise so an earlier channel's asset does not stay on screen.
    ''' </summary>
    Private Sub ConfigureCommandPanel(ByVal ChannelIndex As Integer)

        If Channels(ChannelIndex).DutInfo.PumpId <> "" Then

            Me.lblDutAsset.Visible = True
            Me.lblDutAsset.BringToFront()
            Me.lblDutAsset.Text = CurrentLanguage.strDutAssetNum & Channels(ChannelIndex).DutInfo.PumpId
        Else
            Me.lblDutAsset.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Sends one command and collects the reply up to a carriage return, waiting CommTimeout
    ''' milliseconds per attempt and pausing CommDelay afterwards. It returns the reply trimmed and
    ''' stripped of CR and LF. After two consecutive timeouts it returns a "Comm Timeout: N
    ''' Characters Received." text instead, which callers must not treat as data.
    ''' </summary>
    Private Function ModuleWrite(ByVal ChannelIndex As Integer, ByVal Command As String, Optional ByVal CommDelay As Integer = 0, Optional ByVal CommTimeout As Integer = 50) As String

        Dim Response As String
        Dim StartTicks As Integer
        Dim ColonCommand As Boolean
        Dim WriteResend As Boolean = False

        Response = "" 'Starts as empty string but any return should be just a character not ""
        ColonCommand = False

        ' The port is opened on first use and left open for later calls.
        If ComPorts(ChannelIndex).IsOpen = False Then
            ComPorts(ChannelIndex).Open()
        End If

        ' Stale bytes are discarded so the reply read below belongs to this command; the retry at
        ' ReWrite does not discard them again.
        ComPorts(ChannelIndex).DiscardInBuffer()
        ComPorts(ChannelIndex).DiscardOutBuffer()

ReWrite:
        ComPorts(ChannelIndex).Write(Command)
        ' TickCount is masked to 31 bits so it stays non-negative, and elapsed time uses the same
        ' mask, which survives wraparound: a start of 2147483640 and a current value of 5 give
        ' -2147483635 And &H7FFFFFFF = 13 ms.
        StartTicks = (Environment.TickCount And &H7FFFFFFF)

        Response = ""  'Clears previous return.

        ' In debug-terminal mode nothing is read, and the function returns "" at once, skipping
        ' the CommDelay sleep and the clean-up.
        If chkDebugTerminal.Checked = True Then
            'Do not read from COM port in debug mode
            Return Response

        Else

            ' The loop reads whatever has arrived until a carriage return appears anywhere in the
            ' buffer; characters after that CR in the same read stay part of the returned text.
            Do Until InStr(Response, Chr(13)) <> 0

                Response = Response & ComPorts(ChannelIndex).ReadExisting()

                If (((Environment.TickCount And &H7FFFFFFF) - StartTicks) And &H7FFFFFFF) > CommTimeout Then

                    ' The first timeout writes the command once more, with a fresh timer and an
                    ' emptied buffer; a second timeout ends with the timeout text.
                    If WriteResend = False Then
                        WriteResend = True
                        GoTo ReWrite  'Attempts writing command again, before exiting
                    Else
                        Response = "Comm Timeout: " & Response.Length & " Characters Received." & vbCrLf
                        GoTo ExitModuleWrite
                    End If

                End If

            Loop

        End If

ExitModuleWrite:
        Thread.Sleep(CommDelay)

        ' Assigning to the function name sets the return value; Trim removes outer whitespace
        ' including CR and LF, and the Replace calls remove any inner ones.
        ModuleWrite = Response.Trim
        If InStr(ModuleWrite, Chr(13)) > 0 Then ModuleWrite = ModuleWrite.Replace(Chr(13), "")
        If InStr(ModuleWrite, Chr(10)) > 0 Then ModuleWrite = ModuleWrite.Replace(Chr(10), "")

    End Function
    ''' <summary>
    ''' Starts explorer.exe, closes the form and ends the application; the handler is wired to both
    ''' cmdExit and TVistaButton1.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click, TVistaButton1.Click

        sndKeyClick.Play()
        Process.Start("explorer.exe", "")
        Me.Close()

        Application.Exit()

    End Sub
    '****** Command Panel **********
    Private Sub cmdSendDropDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendDropDown.Click

        Dim Response As String

        sndKeyClick.Play()

        ' The combo box index is used directly as the channel index into ComPorts. In debug mode
        ' ModuleWrite reads nothing, so only the write happens; otherwise the reply is appended to
        ' the text box with no separator.
        If chkDebugTerminal.Checked = True Then
            Response = ModuleWrite(cboComPort.SelectedIndex, cboSendCommand.Text & Chr(13), 0, 50)
        Else
            txtComInput.Text = txtComInput.Text & ModuleWrite(cboComPort.SelectedIndex, cboSendCommand.Text & Chr(13), 0, 50)
        End If


    End Sub

    Private Sub cmdClearDebugText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearDebugText.Click

        Me.txtComInput.Text = ""

    End Sub

    '*************************************************************************************************************

    Private Sub lstFlow1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstFlow1.SelectedIndexChanged, lstAsEditSettings1.SelectedIndexChanged

        ' The handler is shared by the flow list and the as-edit settings list; the as-edit list
        ' only acts while the edit-flow-step option is checked.
        If CType(sender, EvreRex.TouchList.TouchList).Name = lstAsEditSettings1.Name Then
            If optAsEditEditFlowStep.Checked = False Then Exit Sub
        End If

        ' tmrDebounce acts as a lockout: while it is enabled, taps are cleared and ignored, and
        ' the first accepted tap enables it.
        If tmrDebounce.Enabled = True Then
            CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
            Exit Sub
        ElseIf tmrDebounce.Enabled = False Then
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()

        Dim OuterTabPageIndex As Integer = Me.tabMain.SelectedTabIndex
        Dim tempChannel As Channel
        Dim tempList As New List(Of String)

        ' The flow list edits the channel of the selected tab and the as-edit list edits ChAs;
        ' which list is currently shown decides the branch below.
        Select Case CType(sender, EvreRex.TouchList.TouchList).Name
            Case lstFlow1.Name
                tempList = m_ActiveFlowMenu
                tempChannel = Channels(OuterTabPageIndex)
            Case lstAsEditSettings1.Name
                tempList = m_ActiveAsEditStepMenu
                tempChannel = ChAs
        End Select
        Dim Response As String = ""

        ' The form field Index keeps the tapped row, because the list's selection is reset to -1
        ' right after.
        Index = CType(sender, EvreRex.TouchList.TouchList).SelectedIndex
        CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1

        ' In the main menu, rows are indexed as laid out by Build_m_Flow1: rows 3, 5 and 6 go to
        ' SwapFlowMenus, rows 0, 1 and 4 take a numpad value, and row 2 uses the duration dialog.
        If tempList Is Me.m_Flow1 Then
            'Flow Info
            Select Case Index
                Case 3, 5, 6
                    SwapFlowMenus(sender)
                Case 0, 1, 4
                    Dim SetPointMin As Single
                    Dim SetPointMax As Single
                    Dim NumPadMode As NumPadType
                    Dim TitleUnit As String
                    TitleUnit = "null"
                    Select Case Index
                        Case 4 'BackPressure
                            ' Back-pressure bounds are passed in display units, scaled and rounded
                            ' with the same multiplier and decimal count used for display.
                            SetPointMin = Math.Round(PressureLimit * PressureMultiplier, PressureRoundingDecimals)
                            SetPointMax = Math.Round(-3.867 * PressureMultiplier, PressureRoundingDecimals)
                            NumPadMode = NumPadType.Full
                            TitleUnit = CurrentLanguage.strBackPressureSetting & " (" & PressureUnit & ")"
                        Case 0 'FlowRate
                            ' SetPointMax stays at 0 for flow rate and volume.
                            SetPointMin = FlowLimit
                            NumPadMode = NumPadType.WithDecimal
                            TitleUnit = CurrentLanguage.strFlowRate & " (mL/hr)"
                        Case 1 'VTBI
                            SetPointMin = VolumeLimit
                            NumPadMode = NumPadType.WithDecimal
                            TitleUnit = CurrentLanguage.strVTBI & " (mL)"
                    End Select
                    Response = ShowNumpad(CurrentLanguage.strEnter & " " & TitleUnit, SetPointMin, NumPadMode, False, SetPointMax, False)
                Case 2 'TestDuration
                    Dim OldDuration As Integer = tempChannel.Settings.Flow.FlowDuration
                    ' The duration is applied directly, and the template link is broken only when
                    ' the value actually changed.
                    tempChannel.Settings.Flow.FlowDuration = SetTestDuration(tempChannel.Settings.Flow.FlowDuration, CurrentLanguage.strEnterNewTestDuration)
                    If OldDuration <> tempChannel.Settings.Flow.FlowDuration Then
                        tempChannel.FlowTestTemplateFilename = ""
                        Me.lblFlowTestTemplate.Text = ""
                    End If
            End Select

            ' An empty response means nothing was entered, so settings and the template link stay
            ' as they are; any entry, even one equal to the old value, clears the template
            ' filename.
            If Response <> "" Then
                Select Case Index
                    Case 0
                        tempChannel.Settings.Flow.FlowFlowRate = CSng(Response)
                    Case 1
                        tempChannel.Settings.Flow.FlowVolumeTBI = CSng(Response)
                    Case 4
                        ' The entry is in display units, so it is divided back to the stored unit;
                        ' with a multiplier of 2, an entry of 10 stores 5.
                        tempChannel.Settings.Flow.FlowBackPressure = CSng(Response) / PressureMultiplier
                    Case 5

                    Case 6

                End Select

                tempChannel.FlowTestTemplateFilename = ""
                lblFlowTestTemplate.Text = ""
            End If

            ' Only the value rows rebuild the main menu text here; rows are recreated for
            ' whichever list raised the event before that list reloads.
            If Index = 0 OrElse Index = 1 OrElse Index = 2 OrElse Index = 4 Then
                Build_m_Flow1(tempChannel)
                Select Case CType(sender, EvreRex.TouchList.TouchList).Name
                    Case lstFlow1.Name
                        ReCreateTouchListRows_Flow()
                    Case lstAsEditSettings1.Name
                        ReCreateTouchListRows_AsStepEdit()
                End Select
                CType(sender, EvreRex.TouchList.TouchList).ReloadData()
            End If

        ElseIf tempList Is Me.m_Flow1TestParameter Then
            'Flow Type
            Select Case Index
                ' In the test-type menu, row 0 is volume, 1 instant flow, 2 average flow and 3
                ' meter mode with no limit parameter; row 5 changes nothing but still swaps menus,
                ' and any other row is ignored.
                Case 0 'Volume
                    tempChannel.Settings.Flow.FlowLimitParameter = LimitParameterType.Volume
                    tempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.Volume
                    tempChannel.FlowTestTemplateFilename = ""
                    lblFlowTestTemplate.Text = ""
                    tempChannel.Settings.Flow.FlowMeterMode = False
                Case 1 'InstantFlow
                    tempChannel.Settings.Flow.FlowLimitParameter = LimitParameterType.InstantFlow
                    tempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.InstantFlow
                    tempChannel.FlowTestTemplateFilename = ""
                    lblFlowTestTemplate.Text = ""
                    tempChannel.Settings.Flow.FlowMeterMode = False
                    ' Switching to a flow parameter caps both limits at 1600; switching to volume
                    ' leaves the limits unchanged.
                    If tempChannel.Settings.Flow.FlowLimitUpper > 1600 Then tempChannel.Settings.Flow.FlowLimitUpper = 1600
                    If tempChannel.Settings.Flow.FlowLimitLower > 1600 Then tempChannel.Settings.Flow.FlowLimitLower = 1600
                Case 2 'AverageFlow
                    tempChannel.Settings.Flow.FlowLimitParameter = LimitParameterType.AverageFlow
                    tempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.AverageFlow
                    tempChannel.FlowTestTemplateFilename = ""
                    lblFlowTestTemplate.Text = ""
                    tempChannel.Settings.Flow.FlowMeterMode = False
                    If tempChannel.Settings.Flow.FlowLimitUpper > 1600 Then tempChannel.Settings.Flow.FlowLimitUpper = 1600
                    If tempChannel.Settings.Flow.FlowLimitLower > 1600 Then tempChannel.Settings.Flow.FlowLimitLower = 1600

                Case 3
                    tempChannel.Settings.Flow.FlowLimitParameter = LimitParameterType.None
                    ' Meter mode still graphs average flow and sets FlowMeterMode, so the main
                    ' menu shows no tolerance and the limits entry is refused.
                    tempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.AverageFlow
                    tempChannel.FlowTestTemplateFilename = ""
                    lblFlowTestTemplate.Text = ""
                    tempChannel.Settings.Flow.FlowMeterMode = True

                Case 5

                Case Else
                    Index = -1
                    Exit Sub
            End Select
            SwapFlowMenus(sender)

        ElseIf tempList Is Me.m_Flow1LimitType Then
            'Flow Limit Type
            Select Case Index
                ' Switching limit type clamps both existing limits to the new maximum:
                ' PercentLimit for percent, and FlowLimit or VolumeLimit for value, depending on
                ' the limit parameter.
                Case 0 'Percent
                    tempChannel.Settings.Flow.FlowLimitType = LimitThresholdType.Percent
                    If tempChannel.Settings.Flow.FlowLimitUpper > PercentLimit Then tempChannel.Settings.Flow.FlowLimitUpper = PercentLimit
                    If tempChannel.Settings.Flow.FlowLimitLower > PercentLimit Then tempChannel.Settings.Flow.FlowLimitLower = PercentLimit
                    tempChannel.FlowTestTemplateFilename = ""
                    lblFlowTestTemplate.Text = ""
                Case 1 'Value
                    tempChannel.Settings.Flow.FlowLimitType = LimitThresholdType.Value
                    Dim MyLimit As Single
                    Select Case tempChannel.Settings.Flow.FlowLimitParameter
                        Case LimitParameterType.AverageFlow, LimitParameterType.InstantFlow, LimitParameterType.Flow
                            MyLimit = FlowLimit
                        Case LimitParameterType.Volume
                            MyLimit = VolumeLimit
                    End Select
                    If tempChannel.Settings.Flow.FlowLimitUpper > MyLimit Then tempChannel.Settings.Flow.FlowLimitUpper = MyLimit
                    If tempChannel.Settings.Flow.FlowLimitLower > MyLimit Then tempChannel.Settings.Flow.FlowLimitLower = MyLimit
                    tempChannel.FlowTestTemplateFilename = ""
                    lblFlowTestTemplate.Text = ""

                ' Row 3 changes no setting and only swaps menus.
                Case 3

                Case Else 'No Actions
                    Index = -1
                    Exit Sub
            End Select
            SwapFlowMenus(sender)

        ElseIf tempList Is Me.m_Flow1Limits Then
            'Flow Limits
            Select Case Index
                ' In the limits menu, rows 0 and 4 swap menus, while rows 1 and 2 are the upper
                ' and lower limits, entered on the numpad with a bound set by the current limit
                ' type and parameter.
                Case 0, 4 'Limit Type
                    SwapFlowMenus(sender)
                Case 1, 2 'Upper, Lower
                    Dim MyLimit As Single
                    Dim TitleUnit As String = ""
                    Select Case tempChannel.Settings.Flow.FlowLimitType
                        Case LimitThresholdType.Percent
                            MyLimit = PercentLimit
                            TitleUnit = "%"
                        Case LimitThresholdType.Value
                            Select Case tempChannel.Settings.Flow.FlowLimitParameter
                                Case LimitParameterType.Volume
                                    MyLimit = VolumeLimit
                                    TitleUnit = "mL"
                                Case LimitParameterType.AverageFlow, LimitParameterType.InstantFlow, LimitParameterType.Flow
                                    MyLimit = FlowLimit
                                    TitleUnit = "mL/hr"
                                Case Else
                                    TitleUnit = "NULL"
                            End Select
                        Case Else
                            TitleUnit = "NULL"
                    End Select
                    ' MyLimit stays 0 and the title unit reads NULL when the type or parameter
                    ' matches none of the cases above.
                    Response = ShowNumpad(CurrentLanguage.strEnterNewLimitTolerance & " (" & TitleUnit & ")", MyLimit, NumPadType.WithDecimal, False, 0, False)
            End Select

            If Response <> "" Then
                Select Case Index
                    Case 1
                        tempChannel.Settings.Flow.FlowLimitUpper = CSng(Response)
                    Case 2
                        tempChannel.Settings.Flow.FlowLimitLower = CSng(Response)
                End Select

                tempChannel.FlowTestTemplateFilename = ""
                lblFlowTestTemplate.Text = ""
            End If

            ' Rows 1 and 2 rebuild the limits menu whether or not a value was entered.
            If Index > 0 And Index < 3 Then
                Build_m_Flow1Limits(tempChannel)
                ReCreateTouchListRows_Flow()
                CType(sender, EvreRex.TouchList.TouchList).ReloadData()
            End If

        ElseIf tempList Is Me.m_Flow1EndCondition Then

            'End Condition
            Select Case Index
                ' In the end-condition menu, rows 0 to 3 set the condition and break the template
                ' link, row 5 only swaps menus, and any other row clears the selection and
                ' returns.
                Case 0 'Duration
                    tempChannel.Settings.Flow.FlowEndCondition = EndConditionType.Duration
                    tempChannel.FlowTestTemplateFilename = ""
                Case 1 'Volume
                    tempChannel.Settings.Flow.FlowEndCondition = EndConditionType.Volume
                    tempChannel.FlowTestTemplateFilename = ""
                Case 2 'DurationOrVolume
                    tempChannel.Settings.Flow.FlowEndCondition = EndConditionType.DurationOrVolume
                    tempChannel.FlowTestTemplateFilename = ""
                Case 3 'DurationAndVolume
                    tempChannel.Settings.Flow.FlowEndCondition = EndConditionType.DurationAndVolume
                    tempChannel.FlowTestTemplateFilename = ""
                Case 5

                Case Else 'No Action
                    CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
                    Exit Sub
            End Select

            SwapFlowMenus(sender)
        ElseIf tempList Is Me.m_Flow1StartCondition Then
            'Start Condition
            Select Case Index
                ' In the start-condition menu, rows 0 and 1 set the condition, row 3 only swaps
                ' menus, and any other row is ignored.
                Case 0 'Automatic
                    tempChannel.Settings.Flow.FlowStartCondition = StartConditionType.Automatic
                    tempChannel.FlowTestTemplateFilename = ""
                Case 1
                    tempChannel.Settings.Flow.FlowStartCondition = StartConditionType.Manual
                    tempChannel.FlowTestTemplateFilename = ""

                Case 3

                Case Else
                    CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
                    Exit Sub
            End Select
            SwapFlowMenus(sender)
        ElseIf tempList Is Me.m_Flow1_a Then
            'Flow
            Select Case Index
                ' In m_Flow1_a, rows 0 and 3 swap menus; row 1 (test limits) is refused in meter
                ' mode, in line with the None tolerance shown then.
                Case 0, 3 'TestType, StartCondition
                    SwapFlowMenus(sender)
                Case 1 'TestLimits
                    If tempChannel.Settings.Flow.FlowMeterMode = True Then
                        CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
                        Exit Sub
                    Else
                        SwapFlowMenus(sender)
                    End If
                Case Else
                    CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
                    Exit Sub
            End Select
        End If
    End Sub

End Class
