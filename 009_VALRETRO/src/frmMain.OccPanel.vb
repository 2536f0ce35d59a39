' Drives the PCA and occlusion panels of the main form for the channel on the selected tab of
' tabMain. The tab index is used directly as the channel index into Channels and into the
' per-channel arrays. Clear routines reset a channel's counters, lists and graph series, and blank
' the shared labels. Configure routines repaint the shared controls from the channel's Active
' flag, its StepStatus and its current sequence step. Click handlers share one tmrDebounce gate
' and key-click sound, then hand off to the configure, start, stop or alarm logic.
Imports System.IO.Ports

Imports EvreRex.TButtons
Imports EvreRex.TLabels
Imports EvreRex.RoundComboBox
Imports EvreRex.TPanels
Imports EvreRex.RoundTextBox
Imports EvreRex.RoundTextBoxMultiline
Imports EvreRex

Partial Public Class frmMain
    Inherits Form


#Region " Base class Methods to override "

#End Region

#Region " OS Window events "

#End Region

#Region " Properties "

#End Region

#Region " Member variables "
    ''' <summary>
    ''' Created once and reused for every status change in ConfigureOccPanel, so each repaint
    ''' assigns the same Font object instead of building a new one.
    ''' </summary>
    Private ReadOnly mOccStatusFont As New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)
#End Region

#Region " Pca Methods "

    ''' <summary>
    ''' Returns one channel to its pre-test PCA state. The running totals and bolus accumulators in
    ''' the per-channel arrays go to zero, and the shared PCA and bolus labels show zero or "--".
    ''' The channel's own view-all labels are reset, and its DataBucket, Bolus list and graph series
    ''' are emptied so a new run starts with no readings.
    ''' </summary>
    Private Sub ClearPcaData(ByVal ChannelIndex As Integer)

        lblPcaSeconds.Text = Seconds2Time(0)

        lblPcaTotalVolume.Text = 0

        lblPcaAvgFlow.Text = 0

        lblPcaBolusCount.Text = "0"

        ' Zeroed together so no reading from the previous run carries into the next one.
        LastVolumeRaw(ChannelIndex) = 0.0
        LastSecondRaw(ChannelIndex) = 0
        LastSecond(ChannelIndex) = 0

        ' Set to Single.MinValue rather than 0 so any real flow compares greater;
        ' ConfigurePcaGraph leaves the Y-axis maximum untouched while this stays at or below 0.
        MaxInstFlow(ChannelIndex) = Single.MinValue
        lblPcaInstFlow.Text = 0

        BolusDetected(ChannelIndex) = False
        BolusCount(ChannelIndex) = 0
        BolusStartTime(ChannelIndex) = 0
        BolusEndTime(ChannelIndex) = 0
        BolusTotalTime(ChannelIndex) = 0
        BolusStartVolume(ChannelIndex) = 0.0
        BolusTotalVolume(ChannelIndex) = 0.0
        BolusTotalInterval(ChannelIndex) = 0

        ' Both the live bolus table and the done table (four bolus rows plus their averages) are
        ' blanked, so neither shows the previous run.
        lblBolusA.Text = "--"
        lblBolusAFlow.Text = "--"
        lblBolusAVolume.Text = "--"
        lblBolusADuration.Text = "--"
        lblBolusAInterval.Text = "--"
        lblBolusB.Text = "--"
        lblBolusBFlow.Text = "--"
        lblBolusBVolume.Text = "--"
        lblBolusBDuration.Text = "--"
        lblBolusBInterval.Text = "--"
        lblBolusC.Text = "--"
        lblBolusCFlow.Text = "--"
        lblBolusCVolume.Text = "--"
        lblBolusCDuration.Text = "--"
        lblBolusCInterval.Text = "--"
        lblBolusD.Text = "--"
        lblBolusDFlow.Text = "--"
        lblBolusDVolume.Text = "--"
        lblBolusDDuration.Text = "--"
        lblBolusDInterval.Text = "--"
        lblBolusAvgDuration.Text = "--"
        lblBolusAvgFlow.Text = "--"
        lblBolusAvgInterval.Text = "--"
        lblBolusAvgVolume.Text = "--"


        lblPcaDoneA.Text = "--"
        lblPcaDoneAFlow.Text = "--"
        lblPcaDoneAVolume.Text = "--"
        lblPcaDoneADuration.Text = "--"
        lblPcaDoneAInterval.Text = "--"
        lblPcaDoneB.Text = "--"
        lblPcaDoneBFlow.Text = "--"
        lblPcaDoneBVolume.Text = "--"
        lblPcaDoneBDuration.Text = "--"
        lblPcaDoneBInterval.Text = "--"
        lblPcaDoneC.Text = "--"
        lblPcaDoneCFlow.Text = "--"
        lblPcaDoneCVolume.Text = "--"
        lblPcaDoneCDuration.Text = "--"
        lblPcaDoneCInterval.Text = "--"
        lblPcaDoneD.Text = "--"
        lblPcaDoneDFlow.Text = "--"
        lblPcaDoneDVolume.Text = "--"
        lblPcaDoneDDuration.Text = "--"
        lblPcaDoneDInterval.Text = "--"
        lblPcaDoneAvgDuration.Text = "--"
        lblPcaDoneAvgFlow.Text = "--"
        lblPcaDoneAvgInterval.Text = "--"
        lblPcaDoneAvgVolume.Text = "--"

        ' Flags the next sample as the first to be averaged for this channel.
        FirstAveragingSample(ChannelIndex) = True

        'Reset the view-all labels of this channel
        Select Case ChannelIndex
            ' Only indices 0 to 3 have view-all labels; any other index skips this block.
            Case 0
                lblViewAll1PcaSeconds.Text = Seconds2Time(0)
                lblViewAll1PcaInstFlow.Text = Format(0, FlowFormat)
                lblViewAll1PcaBolusCount.Text = "--"
                lblViewAll1PcaBolusDuration.Text = "--"
                lblViewAll1PcaBolusFlow.Text = "--"
                lblViewAll1PcaBolusVolume.Text = "--"
            Case 1
                lblViewAll2PcaSeconds.Text = Seconds2Time(0)
                lblViewAll2PcaInstFlow.Text = Format(0, FlowFormat)
                lblViewAll2PcaBolusCount.Text = "--"
                lblViewAll2PcaBolusDuration.Text = "--"
                lblViewAll2PcaBolusFlow.Text = "--"
                lblViewAll2PcaBolusVolume.Text = "--"
            Case 2
                lblViewAll3PcaSeconds.Text = Seconds2Time(0)
                lblViewAll3PcaInstFlow.Text = Format(0, FlowFormat)
                lblViewAll3PcaBolusCount.Text = "--"
                lblViewAll3PcaBolusDuration.Text = "--"
                lblViewAll3PcaBolusFlow.Text = "--"
                lblViewAll3PcaBolusVolume.Text = "--"
            Case 3
                lblViewAll4PcaSeconds.Text = Seconds2Time(0)
                lblViewAll4PcaInstFlow.Text = Format(0, FlowFormat)
                lblViewAll4PcaBolusCount.Text = "--"
                lblViewAll4PcaBolusDuration.Text = "--"
                lblViewAll4PcaBolusFlow.Text = "--"
                lblViewAll4PcaBolusVolume.Text = "--"
        End Select

        BolusAvgAvgFlow(ChannelIndex) = 0.0

        ' Repaints the blanked labels before the data lists are replaced.
        Me.Refresh()

        ' New lists are assigned instead of clearing the old ones, leaving the channel with zero
        ' readings and zero boluses, which ConfigurePcaGraph treats as LastIndex -1.
        Channels(ChannelIndex).DataBucket = New List(Of Readings)
        Channels(ChannelIndex).Bolus = New List(Of Bolus)


        'Clear the graph
        datPcaInstFlow(ChannelIndex).DataItems.Clear()

        lblPcaGraphBolusCount.Text = "0"
        lblPcaGraphBasalFlow.Text = "0"
        lblPcaGraphBolusFlow.Text = "0"
        lblPcaGraphBolusVolume.Text = "0"
        lblPcaGraphSeconds.Text = Seconds2Time(0)

    End Sub

    ''' <summary>
    ''' Toggles the PCA graph for the selected channel, choosing the direction from the button's
    ''' current localized caption. Showing configures the graph, raises it and flips the caption.
    ''' Hiding clears Graph.Active and hands the panel back to ConfigurePcaPanel. Clicks that arrive
    ''' while tmrDebounce is enabled are dropped.
    ''' </summary>
    Private Sub cmdPcaGraph_Click(sender As Object, e As System.EventArgs) Handles cmdPcaGraph.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        ' The selected tab index is the channel index used for every per-channel array and for
        ' Channels.
        Dim ChannelIndex = tabMain.SelectedTabIndex

        If cmdPcaGraph.Text = CurrentLanguage.strShowGraph Then
            'Show Graph
            ConfigurePcaGraph(ChannelIndex)
            pnlPcaGraph.Visible = True
            pnlPcaGraph.BringToFront()
            cmdPcaGraph.Text = CurrentLanguage.strHideGraph
            ' Graph.Active keeps the show or hide choice per channel, so a later repaint can
            ' restore it.
            Channels(ChannelIndex).Graph.Active = True
        Else
            Channels(ChannelIndex).Graph.Active = False
            ConfigurePcaPanel(ChannelIndex)
        End If

    End Sub

    ''' <summary>
    ''' Sizes the PCA graph axes to the channel's data and shows only that channel's series. Then,
    ''' for an inactive channel with readings, it fills the graph summary labels from the last
    ''' reading and the bolus totals.
    ''' </summary>
    Private Sub ConfigurePcaGraph(ByVal ChannelIndex As Integer)

        'Set the graph's X-Axis range and interval
        Dim LastIndex = Channels(ChannelIndex).DataBucket.Count - 1
        ' With no readings, or under 5 seconds of data, the X axis is held at 5 seconds and the
        ' tick interval is left as it was. Otherwise the axis spans to the last reading, with a
        ' tick interval of a tenth of the reading count, e.g. 200 readings give a tick every 20.
        If LastIndex = -1 = True OrElse Channels(ChannelIndex).DataBucket(LastIndex).Seconds < 5 Then
            PcaXAxis.MaxValue = 5
        Else
            PcaXAxis.MaxValue = CSng(Channels(ChannelIndex).DataBucket(LastIndex).Seconds)
            PcaXAxis.MajorTickInterval = (Channels(ChannelIndex).DataBucket.Count / 10)
        End If
        Dim i As Integer
        ' All four series are hidden first, so switching channels never leaves another channel's
        ' trace on the shared axes.
        For i = 0 To 3
            datPcaInstFlow(i).Visible = False
        Next
        PcaYAxisInstFlow.LimitLines.Clear()
        datPcaInstFlow(ChannelIndex).Visible = True

        'Set Y-Axis range and intervals
        If MaxInstFlow(ChannelIndex) > 0 Then PcaYAxisInstFlow.MaxValue = CSng(MaxInstFlow(ChannelIndex) * 1.1)
        ' The maximum set above is the peak instantaneous flow plus 10%, e.g. 20 gives 22; the
        ' minimum is a small positive value rather than 0.
        PcaYAxisInstFlow.MinValue = 0.01F
        ' The tick interval is the whole-number tenth of the maximum when that is at least 1: 22
        ' gives floor(2.2) = 2. A maximum of 5 floors to 0, so the unrounded 0.5 is used instead.
        PcaYAxisInstFlow.MajorTickInterval = If(Math.Floor(CSng(PcaYAxisInstFlow.MaxValue) / 10) > 0, Math.Floor(CSng(PcaYAxisInstFlow.MaxValue) / 10), CSng(PcaYAxisInstFlow.MaxValue) / 10)

        Dim CurrentStepIndex As Integer = CurrentStep(ChannelIndex)

        ' Summary labels are filled only after the run has ended and at least one reading exists;
        ' while the channel is active they are left alone here.
        If Channels(ChannelIndex).Active = False AndAlso LastIndex >= 0 Then
            lblPcaGraphSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).Seconds)
            lblPcaGraphBasalFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).AvgFlow, FlowFormat)

            lblPcaGraphBolusCount.Text = Channels(ChannelIndex).Bolus.Count
            ' The average bolus volume divides the total by BolusCount, so it is computed only
            ' when the Bolus list has entries; otherwise the labels keep the zeros that
            ' ClearPcaData set.
            If Channels(ChannelIndex).Bolus.Count > 0 Then
                lblPcaGraphBolusFlow.Text = Format(BolusAvgAvgFlow(ChannelIndex), FlowFormat)
                lblPcaGraphBolusVolume.Text = Format((BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex)), VolumeFormat)
            End If

        End If

    End Sub

#End Region

#Region " Occ Methods "

    ''' <summary>
    ''' Starts or stops the occlusion test on the selected channel, decided by the button's
    ''' localized caption. Start acts only while the step is in the Menu state: it primes the
    ''' channel first if needed, then starts the test. Any other caption stops the test.
    ''' </summary>
    Private Sub cmdOccStartStop_Click(sender As Object, e As System.EventArgs) Handles cmdOccStartStop.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        Dim ChannelIndex = tabMain.SelectedTabIndex
        Dim CurrentStepIndex As Integer = CurrentStep(ChannelIndex)

        'Start
        If cmdOccStartStop.Text = CurrentLanguage.strStart Then
            Select Case StepStatus(ChannelIndex)
                Case StepStatusType.Menu

                    ' Priming runs before StartOccTest, so in this path the test does not begin on
                    ' an unprimed channel.
                    If Channels(ChannelIndex).Primed = False Then PrimeChannel(ChannelIndex)

                    'Start the pump and acq
                    StartOccTest(ChannelIndex)

            End Select

            'Stop
        Else
            StopTest(ChannelIndex)

        End If

    End Sub

    ''' <summary>
    ''' Resets one channel's occlusion results: peak pressure and time, alarm time, last second and
    ''' the occlusion flag return to zero or False. The shared result labels show "--", and the
    ''' readings list and pressure series are emptied. Zeroing LastSecond is what keeps cmdOccAlarm
    ''' disabled in ConfigureOccPanel until new data arrives.
    ''' </summary>
    Private Sub ClearOccData(ByVal ChannelIndex As Integer)

        OccMaxPressure(ChannelIndex) = 0.0
        OccMaxSeconds(ChannelIndex) = 0
        OccAlarmSeconds(ChannelIndex) = 0
        LastSecond(ChannelIndex) = 0

        lblOccVolume.Text = "--"
        lblOccPeakPress.Text = "--"
        lblOccPeakTime.Text = "--"
        lblOccPress.Text = "--"
        lblOccSeconds.Text = "--"
        lblOccDoneAlarmSeconds.Text = "--"

        OcclusionDetected(ChannelIndex) = False

        Channels(ChannelIndex).DataBucket = New List(Of Readings)

        'Clear the graph
        datOccPressure(ChannelIndex).DataItems.Clear()
        lblOccGraphPress.Text = Format(0, PressureFormat)
        lblOccGraphSeconds.Text = Seconds2Time(0)
        lblOccGraphPeakPress.Text = Format(0, PressureFormat)
        lblOccGraphPeakSeconds.Text = Seconds2Time(0)

    End Sub

    ''' <summary>
    ''' Repaints the shared occlusion controls from one channel's state. An active channel gets the
    ''' running layout: a Stop caption, the data or graph panel according to Graph.Active, and alarm
    ''' controls chosen by pump type. An inactive channel is shown either as the setup menu or as
    ''' the done panel with its results and limit check. For any channel that passes the tab check,
    ''' the status, template name and step title are set last.
    ''' </summary>
    Private Sub ConfigureOccPanel(ByVal ChannelIndex As Integer)

        ' Calls for a channel whose tab is not on screen return at once, because every control
        ' touched here is shared by all channels.
        If ChannelIndex <> tabMain.SelectedTabIndex Then Exit Sub

        Dim CurrentStepIndex As Integer = CurrentStep(ChannelIndex)

        If Channels(ChannelIndex).Active = True Then

            cmdOccStartStop.Text = CurrentLanguage.strStop
            cmdOccStartStop.Visible = True
            cmdOccBack.Enabled = False
            cmdOccGraph.Visible = True
            cmdOccSaveTest.Visible = False

            If Channels(ChannelIndex).Graph.Active = True Then
                'Show Graph
                cmdOccGraph.Text = CurrentLanguage.strHideGraph
                pnlOccData.Visible = False
                ConfigureOccGraph(ChannelIndex)
                pnlOccGraph.Visible = True
                pnlOccGraph.BringToFront()

            Else
                'Hide Graph
                cmdOccGraph.Text = CurrentLanguage.strShowGraph
                pnlOccGraph.Visible = False
                pnlOccData.BringToFront()
                pnlOccData.Visible = True

            End If

            ' The manual alarm button is usable only once data has arrived (LastSecond above 0)
            ' and no occlusion has been recorded; cmdOccAlarm_Click sets the flag that disables it
            ' again.
            If LastSecond(ChannelIndex) > 0 Then
                If OcclusionDetected(ChannelIndex) = True Then
                    cmdOccAlarm.Enabled = False
                Else
                    cmdOccAlarm.Enabled = True
                End If
            Else
                cmdOccAlarm.Enabled = False
            End If

            ' Only manual pumps show the alarm button and the instructions; other pump types are
            ' labelled auto-reverse and hide them.
            If Channels(ChannelIndex).Settings.Occ.OccPumpType = OccPumpTypeType.Manual Then
                lblOccPumpType.Text = CurrentLanguage.strPumpType & ": " & CurrentLanguage.strManual
                cmdOccAlarm.Visible = True
                lblOccDataInstructions.Visible = True
            Else
                lblOccPumpType.Text = CurrentLanguage.strPumpType & ": " & CurrentLanguage.strAutoReverse
                cmdOccAlarm.Visible = False
                lblOccDataInstructions.Visible = False
            End If

            ' In a sequence the step title is shown and raised above other controls; a single test
            ' hides it.
            If Channels(ChannelIndex).SingleTest = True Then
                lblOccTitle.Visible = False
            Else
                lblOccTitle.Visible = True
                lblOccTitle.BringToFront()
            End If

        Else
            cmdOccStartStop.Text = CurrentLanguage.strStart

            ' Menu shows the setup list, and Stopped, Completed and DoneWait share the done panel;
            ' any other status leaves these controls as they were.
            Select Case StepStatus(ChannelIndex)
                Case StepStatusType.Menu
                    cmdOccStartStop.Enabled = True
                    cmdOccStartStop.Visible = True
                    cmdOccBack.Enabled = True
                    cmdOccGraph.Visible = False
                    cmdOccSaveTest.Visible = True
                    pnlOccData.Visible = False
                    pnlOccGraph.Visible = False
                    pnlOccDone.Visible = False
                    InitOccMenu()
                    lblOccTitle.Visible = False

                Case StepStatusType.Stopped, StepStatusType.Completed, StepStatusType.DoneWait
                    pnlOccDone.Visible = True
                    pnlOccDone.BringToFront()

                    If Channels(ChannelIndex).Graph.Active = True Then
                        ConfigureOccGraph(ChannelIndex)
                        pnlOccGraph.Visible = True
                        pnlOccGraph.BringToFront()
                        cmdOccGraph.Text = CurrentLanguage.strHideGraph
                    End If

                    'Initial values
                    Dim LastIndex = Channels(ChannelIndex).DataBucket.Count - 1
                    ' With no readings, the graph readouts fall back to "--" and zero time.
                    If LastIndex > -1 Then
                        ' Stored pressures are multiplied by PressureMultiplier for display. Peak
                        ' values come from the channel arrays, while current values come from the
                        ' last reading of the current step.
                        lblOccGraphPress.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).Pressure * PressureMultiplier, PressureFormat)
                        lblOccGraphPeakSeconds.Text = Seconds2Time(OccMaxSeconds(ChannelIndex))
                        lblOccGraphPeakPress.Text = Format(OccMaxPressure(ChannelIndex) * PressureMultiplier, PressureFormat)
                        lblOccGraphSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).Seconds)
                    Else
                        lblOccGraphPress.Text = "--"
                        lblOccGraphPeakSeconds.Text = Seconds2Time(0)
                        lblOccGraphPeakPress.Text = "--"
                        lblOccGraphSeconds.Text = Seconds2Time(0)
                    End If

                    'Buttons
                    If Channels(ChannelIndex).SingleTest Then
                        cmdOccPrevStep.Visible = False
                        cmdOccNextStep.Visible = False
                        cmdOccAbort.Visible = False
                        cmdOccSaveData.Visible = True
                    Else
                        cmdOccPrevStep.Visible = True
                        cmdOccNextStep.Visible = True
                        cmdOccAbort.Visible = True
                        cmdOccSaveData.Visible = False
                    End If

                    cmdOccStartStop.Visible = False

                    ' An incomplete step blocks Next and is reported as incomplete. A module error
                    ' message is added when ModuleError is set for the channel, and results are
                    ' filled in only if readings exist.
                    If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepComplete = False Then
                        cmdOccGraph.Visible = True
                        cmdOccSaveTest.Visible = False
                        pnlOccData.Visible = False
                        cmdOccNextStep.Enabled = False
                        lblOccTestPassFail.Text = CurrentLanguage.strTestIncomplete
                        lblOccTestPassFail.ForeColor = Color.Red
                        If ModuleError(ChannelIndex) Then
                            lblOccTestFailMsg.Visible = True
                            lblOccTestFailMsg.Text = CurrentLanguage.strModuleErrorDetected
                            lblOccTestFailMsg.ForeColor = Color.Red
                        Else
                            lblOccTestFailMsg.Visible = False
                        End If
                        ' Back is enabled only for a single test, in both the incomplete and
                        ' complete branches, so a sequence is left through the step buttons.
                        If Channels(ChannelIndex).SingleTest Then cmdOccBack.Enabled = True Else cmdOccBack.Enabled = False
                        If LastIndex < 0 Then
                            lblOccDonePressure.Text = "--"
                            lblOccDonePeakSeconds.Text = "--"
                            lblOccDoneVolume.Text = "--"
                        Else
                            lblOccDonePressure.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).OccMaxPressure * PressureMultiplier, PressureFormat)
                            lblOccDonePeakSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).OccMaxSeconds)
                            lblOccDoneVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).Volume, VolumeFormat)
                            lblOccDoneAlarmSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).AlarmSeconds)
                        End If

                    Else
                        ' A completed step enables Next and shows the step's stored peak pressure,
                        ' peak time, final volume and alarm time.
                        cmdOccGraph.Visible = True
                        cmdOccSaveTest.Visible = False
                        cmdOccNextStep.Enabled = True
                        pnlOccData.Visible = False
                        If Channels(ChannelIndex).SingleTest Then cmdOccBack.Enabled = True Else cmdOccBack.Enabled = False
                        lblOccDonePressure.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).OccMaxPressure * PressureMultiplier, PressureFormat)
                        lblOccDonePeakSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).OccMaxSeconds)
                        lblOccDoneVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).Volume, VolumeFormat)
                        lblOccDoneAlarmSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(LastIndex).AlarmSeconds)

                        'Test Limits
                        Dim LimitCheck As String
                        Dim UpperLimit As String
                        Dim LowerLimit As String
                        Dim LimitUnit As String
                        Dim LimitType As String
                        ' Compares the channel array's OccMaxPressure with the step's limits in
                        ' stored units, and multiplies only for display. For example, limits of 10
                        ' and 20 with a peak of 25 read as above limits. Pressure is the only
                        ' limit parameter handled; any other parameter yields "NULL" in every
                        ' part.
                        Select Case Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Occ.OccLimitParameter
                            Case LimitParameterType.Pressure
                                If OccMaxPressure(ChannelIndex) > Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Occ.OccUpperLimit Then
                                    LimitCheck = CurrentLanguage.strAboveTestLimits
                                ElseIf OccMaxPressure(ChannelIndex) < Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Occ.OccLowerLimit Then
                                    LimitCheck = CurrentLanguage.strBelowTestLimits
                                Else
                                    LimitCheck = CurrentLanguage.strWithinTestLimits
                                End If
                                UpperLimit = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Occ.OccUpperLimit * PressureMultiplier, PressureFormat)
                                LowerLimit = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Occ.OccLowerLimit * PressureMultiplier, PressureFormat)
                                LimitUnit = PressureUnit
                                LimitType = CurrentLanguage.strPressure
                            Case Else
                                LimitCheck = "NULL"
                                UpperLimit = "NULL"
                                LowerLimit = "NULL"
                                LimitUnit = "NULL"
                                LimitType = "NULL"
                        End Select

                        ' Meter mode hides the verdict entirely. Otherwise the pass or fail
                        ' verdict comes from the step's StepPassed flag, not from LimitCheck, and
                        ' the limit message appears beside it in green or red.
                        If Channels(ChannelIndex).Settings.Occ.OccMeterMode = False Then
                            If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepComplete Then
                                If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepPassed Then
                                    lblOccTestPassFail.Visible = True
                                    lblOccTestPassFail.Text = CurrentLanguage.strTestPassed
                                    lblOccTestPassFail.ForeColor = Color.Green
                                    lblOccTestFailMsg.Visible = Me.Visible
                                    lblOccTestFailMsg.ForeColor = Color.Green
                                    lblOccTestFailMsg.Text = LimitType & " " & LimitCheck & " (" & LowerLimit & "-" & UpperLimit & ") " & LimitUnit
                                Else
                                    lblOccTestPassFail.Visible = True
                                    lblOccTestPassFail.Text = CurrentLanguage.strTestFailed
                                    lblOccTestPassFail.ForeColor = Color.Red
                                    lblOccTestFailMsg.Visible = True
                                    lblOccTestFailMsg.Text = LimitType & " " & LimitCheck & " (" & LowerLimit & "-" & UpperLimit & ") " & LimitUnit
                                    lblOccTestFailMsg.ForeColor = Color.Red
                                End If
                            Else
                                lblOccTestPassFail.Visible = True
                                lblOccTestPassFail.Text = CurrentLanguage.strTestIncomplete
                                lblOccTestPassFail.ForeColor = Color.Red
                                lblOccTestFailMsg.Visible = False
                            End If
                        Else
                            lblOccTestPassFail.Visible = False
                            lblOccTestFailMsg.Visible = False
                        End If
                    End If
                    If Channels(ChannelIndex).SingleTest = True Then
                        lblOccTitle.Visible = False
                    Else
                        lblOccTitle.Visible = True
                        lblOccTitle.BringToFront()
                    End If
            End Select
        End If

        ' The test template filename is shown whatever the state.
        lblOccTestTemplate.Text = Channels(ChannelIndex).OccTestTemplateFilename

        ' Status text and colour follow StepStatus, all in the shared bold font; DoneWait reads as
        ' complete or stopped depending on whether the current step finished.
        Select Case StepStatus(ChannelIndex)
            Case StepStatusType.Completed
                lblOccStatus.Text = CurrentLanguage.strComplete
                lblOccStatus.ForeColor = Color.Blue
                lblOccStatus.Font = mOccStatusFont
            Case StepStatusType.Menu
                lblOccStatus.Text = CurrentLanguage.strStatusSetup
                lblOccStatus.ForeColor = Color.Orange
                lblOccStatus.Font = mOccStatusFont
            Case StepStatusType.Running
                lblOccStatus.Text = CurrentLanguage.strStatusRunning
                lblOccStatus.ForeColor = Color.Green
                lblOccStatus.Font = mOccStatusFont
            Case StepStatusType.Stopped
                lblOccStatus.Text = CurrentLanguage.strStopped
                lblOccStatus.ForeColor = Color.Red
                lblOccStatus.Font = mOccStatusFont
            Case StepStatusType.DoneWait
                If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepComplete Then
                    lblOccStatus.Text = CurrentLanguage.strComplete
                    lblOccStatus.ForeColor = Color.Blue
                    lblOccStatus.Font = mOccStatusFont
                Else
                    lblOccStatus.Text = CurrentLanguage.strStopped
                    lblOccStatus.ForeColor = Color.Red
                    lblOccStatus.Font = mOccStatusFont
                End If
        End Select

        ' Raised after the text changes so the status label sits above the panels brought forward
        ' earlier.
        lblOccStatus.BringToFront()

        ' The title needs a non-empty sequence and a valid step. For example, step index 1 of 5
        ' becomes strStep followed by "2/5: " and the step title, with the occlusion-test prefix
        ' stripped.
        If Channels(ChannelIndex).CurrentSequence.Count <> 0 AndAlso CurrentStepIndex > -1 Then
            lblOccTitle.Text = CurrentLanguage.strStep & " " & CurrentStepIndex + 1 & "/" & Channels(ChannelIndex).CurrentSequence.Count & ": " & Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepTitle
            lblOccTitle.Text = lblOccTitle.Text.Replace(CurrentLanguage.strOcclTest & " - ", "")
        End If

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Manual occlusion alarm for the selected channel. It marks the occlusion and disables the
    ''' button so it fires once. It then copies the elapsed time shown in lblOccSeconds as the alarm
    ''' time, stores that time in seconds, and sends two commands to the channel's module.
    ''' </summary>
    Private Sub cmdOccAlarm_Click(sender As Object, e As System.EventArgs) Handles cmdOccAlarm.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        ' Set before the commands go out, so ConfigureOccPanel keeps the alarm button disabled on
        ' later repaints.
        OcclusionDetected(ChannelIndex) = True
        cmdOccAlarm.Enabled = False

        lblOccDoneAlarmSeconds.Text = lblOccSeconds.Text

        'Convert Seconds label back from h, m, s format
        Dim parsedTime As String = lblOccSeconds.Text
        ' Removing the unit letters and splitting on ':' expects three fields: hours, minutes and
        ' seconds. For example, text of the form 1h:02m:03s becomes 1:02:03, giving 1*3600 + 2*60
        ' + 3 = 3723.
        parsedTime = parsedTime.Replace("h", "")
        parsedTime = parsedTime.Replace("m", "")
        parsedTime = parsedTime.Replace("s", "")
        Dim arrTime() As String = Split(parsedTime, ":")
        OccAlarmSeconds(ChannelIndex) = CInt(arrTime(0)) * 3600 + CInt(arrTime(1)) * 60 + CInt(arrTime(2))

        'Kill the channel
        ModuleWrite(ChannelIndex, "MODE:FLOWHI" & vbCr, 0, 50)
        ' Sent after the mode command, with both commands ending in a carriage return and taking
        ' the same two trailing arguments.
        ModuleWrite(ChannelIndex, "R" & vbCr, 0, 50)

    End Sub

    ''' <summary>
    ''' Rebuilds the occlusion setup list for the selected channel. Build_m_Occ1 runs on that
    ''' channel first, then the touch rows are recreated and lstOcc1 is reloaded. ConfigureOccPanel
    ''' calls this when a channel in the Menu state is shown.
    ''' </summary>
    Private Sub InitOccMenu()

        Dim ChannelIndex As Integer = Me.tabMain.SelectedTabIndex

        Me.Build_m_Occ1(Channels(ChannelIndex))
        Me.ReCreateTouchListRows_Occ()
        Me.lstOcc1.ReloadData()

    End Sub

#End Region

End Class
