' Redraws the PCA test panel of the main form for one channel and handles the buttons that leave
' the info panels. Channel state is held in form-level tables indexed by channel (Channels,
' CurrentStep, StepStatus, ModuleError and the Bolus* accumulators), and every channel shares one
' set of PCA controls. ConfigurePcaPanel reads that state and sets captions, visibility and
' results, so it has to be called again after any change to a channel's step, status or graph
' mode. The button handlers use tmrDebounce as a gate so that a repeated tap within the timer
' period is ignored.
Imports OpenNETCF.IO
Imports System.io
Imports OpenNETCF.Net
Imports System.Drawing.Drawing2D
Imports EvreRex.TransparentControls
Imports GARSALIX.Components.PDF4NET.Graphics
Imports GARSALIX.Components.PDF4NET.Graphics.Fonts
Imports GARSALIX.Components.PDF4NET
Imports GARSALIX.Components.PDF4NET.Objects
Imports GARSALIX.Components.PDF4NET.VectorGraphics
Imports GARSALIX.Components.PDF4NET.PDFFile

Partial Public Class frmMain
    Inherits Form
#Region "Controls"

#Region "DutInfo"
    ''' <summary>
    ''' Moves the selected tab's channel to its next step and hides the DUT info panel; the debounce
    ''' check ignores the click while tmrDebounce is running, and the first accepted click starts
    ''' the timer and plays the key sound.
    ''' </summary>
    Private Sub cmdDutInfoNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDutInfoNext.Click
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If
        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex
        ' Indexes CurrentStep by the selected tab, so the step that advances always belongs to the
        ' channel shown on screen.
        CurrentStep(tabMain.SelectedTabIndex) += 1     'Start running test

        pnlDutInfo.Visible = False
    End Sub
#End Region

#Region "Back"
    ''' <summary>
    ''' Shared by the system-info and transfer-files Back buttons, with the same debounce gate as
    ''' the other handlers.
    ''' </summary>
    Private Sub cmdSystemInfoBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSystemInfoBack.Click, cmdTransferFilesBack.Click
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If

        HidePanels()
        ' Stops flash-drive polling once the panels are hidden, so the drive check does not keep
        ' running after the user has left the transfer screen.
        tmrLookForFlashDrive.Enabled = False
    End Sub

#End Region


#End Region

#Region "Subs"

#Region "Channel Panels"
    ''' <summary>
    ''' Sets every PCA control from the state of one channel, and chooses a layout by whether the
    ''' channel is running (Active) or by its StepStatus when it is not.
    ''' </summary>
    Private Sub ConfigurePcaPanel(ByVal ChannelIndex As Integer)

        ' The controls are shared by all channels, so updates for a channel whose tab is not
        ' selected are dropped and the visible panel is not overwritten by a background channel.
        If ChannelIndex <> tabMain.SelectedTabIndex Then Exit Sub

        Dim CurrentStepIndex As Integer = CurrentStep(ChannelIndex)

        ' The title is only rebuilt when the sequence has steps and the index is valid; the number
        ' shown is 1-based, so step index 2 of a five-step sequence reads "Step 3/5: <title>".
        If (Channels(ChannelIndex).CurrentSequence.Count <> 0) AndAlso (CurrentStepIndex > -1) Then
            lblPcaTitle.Text = CurrentLanguage.strStep & " " & CurrentStepIndex + 1 & "/" & Channels(ChannelIndex).CurrentSequence.Count & ": " & Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepTitle
            ' Removes the PCA test prefix from the step title so the label does not repeat it.
            lblPcaTitle.Text = lblPcaTitle.Text.Replace(CurrentLanguage.strPcaTest & " - ", "")
        End If

        ' While the channel is running, the button becomes Stop, Back is locked and the Graph
        ' button switches between the live data and graph panels.
        If Channels(ChannelIndex).Active Then
            cmdPcaStartStop.Text = CurrentLanguage.strStop
            cmdPcaStartStop.Visible = True
            cmdPcaBack.Enabled = False
            cmdPcaGraph.Visible = True
            cmdPcaSaveTest.Visible = False

            If Channels(ChannelIndex).Graph.Active Then
                cmdPcaGraph.Text = CurrentLanguage.strHideGraph
                pnlPcaData.Visible = False
                pnlPcaGraph.Visible = True
                pnlPcaGraph.BringToFront()
            Else
                cmdPcaGraph.Text = CurrentLanguage.strShowGraph
                pnlPcaGraph.Visible = False
                pnlPcaData.Visible = True
                pnlPcaData.BringToFront()
            End If
            ' Called after choosing the visible panel so the graph is set up for this channel
            ' whether or not it is currently shown.
            ConfigurePcaGraph(ChannelIndex)

            ' A single test has no step sequence to count through, so the step title is hidden.
            If Channels(ChannelIndex).SingleTest Then
                lblPcaTitle.Visible = False
            Else
                lblPcaTitle.Visible = True
                lblPcaTitle.BringToFront()
            End If

        Else
            ' When not running, the layout depends on StepStatus: Menu shows the setup list, and
            ' the three finished states share the results view.
            Select Case StepStatus(ChannelIndex)
                Case StepStatusType.Menu
                    cmdPcaStartStop.Text = CurrentLanguage.strStart
                    cmdPcaStartStop.Enabled = True
                    cmdPcaStartStop.Visible = True
                    cmdPcaGraph.Visible = False
                    cmdPcaSaveTest.Visible = True
                    cmdPcaBack.Enabled = True
                    pnlPcaData.Visible = False
                    pnlPcaGraph.Visible = False
                    pnlPcaDone.Visible = False
                    ' Rebuilds the setup list for the selected channel every time the menu state
                    ' is shown.
                    InitPcaMenu()
                    lblPcaTitle.Visible = False
                Case StepStatusType.Stopped, StepStatusType.Completed, StepStatusType.DoneWait
                    ' A single test offers Save Data, while a sequence step offers previous, next
                    ' and abort navigation instead.
                    If Channels(ChannelIndex).SingleTest Then
                        cmdPcaPrevStep.Visible = False
                        cmdPcaNextStep.Visible = False
                        cmdPcaAbort.Visible = False
                        cmdPcaSaveData.Visible = True
                    Else
                        cmdPcaPrevStep.Visible = True
                        cmdPcaNextStep.Visible = True
                        cmdPcaAbort.Visible = True
                        cmdPcaSaveData.Visible = False
                    End If

                    cmdPcaStartStop.Visible = False
                    cmdPcaStartStop.Text = CurrentLanguage.strStart
                    cmdPcaStartStop.Enabled = True
                    cmdPcaGraph.Visible = True
                    cmdPcaSaveTest.Visible = False
                    cmdPcaBack.Enabled = True
                    pnlPcaData.Visible = False
                    pnlPcaGraph.Visible = False
                    pnlPcaDone.Visible = True
                    ' Both placements of the results panel use this constant as the Y offset, so
                    ' the panel appears in the same position whatever the graph mode.
                    pnlPcaDone.Location = New Point(0, INTERNET_DEFAULT_HTTP_PORT)
                    pnlPcaData.BringToFront()

                    ' Replaces the Back setting made above: Back stays enabled only for a single
                    ' test, so a user inside a sequence has to use the step navigation.
                    If Channels(ChannelIndex).SingleTest Then
                        cmdPcaBack.Enabled = True
                    Else
                        cmdPcaBack.Enabled = False
                    End If

                    ' An unfinished step blocks Next Step, so a sequence cannot advance past a
                    ' step without a complete result; a module error adds its own message.
                    If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepComplete = False Then
                        cmdPcaNextStep.Enabled = False
                        lblPcaTestPassFail.Text = CurrentLanguage.strTestIncomplete
                        lblPcaTestPassFail.ForeColor = Color.Red
                        lblPcaTestPassFail.Visible = True

                        If ModuleError(ChannelIndex) Then
                            lblPcaTestFailMsg.Visible = True
                            lblPcaTestFailMsg.Text = CurrentLanguage.strModuleErrorDetected
                            lblPcaTestFailMsg.ForeColor = Color.Red
                        Else
                            lblPcaTestFailMsg.Visible = False
                        End If

                        cmdPcaNextStep.Enabled = False
                    Else
                        cmdPcaNextStep.Enabled = True
                    End If

                    ' In the finished state the graph toggle switches between the results panel
                    ' and the graph, in the same way as the running layout.
                    If Channels(ChannelIndex).Graph.Active Then
                        cmdPcaGraph.Text = CurrentLanguage.strHideGraph
                        pnlPcaDone.Visible = False
                        pnlPcaGraph.Visible = True
                        pnlPcaGraph.BringToFront()
                    Else
                        cmdPcaGraph.Text = CurrentLanguage.strShowGraph
                        pnlPcaGraph.Visible = False
                        pnlPcaDone.Visible = True
                        pnlPcaDone.Location = New Point(0, INTERNET_DEFAULT_HTTP_PORT)
                        pnlPcaDone.BringToFront()
                    End If
                    ConfigurePcaGraph(ChannelIndex)

                    ' Uses the last sample in the step's data bucket as the final time, flow and
                    ' volume. An empty bucket gives -1, and the else branch then shows zeros.
                    Dim DataIndex As Integer = Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket.Count - 1
                    If DataIndex >= 0 Then
                        lblPcaDoneSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(DataIndex).Seconds)
                        lblPcaDoneFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(DataIndex).AvgFlow, FlowFormat)
                        lblPcaDoneVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket(DataIndex).Volume, VolumeFormat)
                        lblPcaDoneBolusCount.Text = Channels(ChannelIndex).Bolus.Count

                        ' A is the index of the newest bolus. Rows A to D show the newest boluses
                        ' first, each labelled with its 1-based number.
                        Dim A As Integer = Channels(ChannelIndex).Bolus.Count - 1
                        ' Shows up to four rows. For example, with 5 boluses A is 4, so row A
                        ' shows Bolus(4) labelled 5, B shows Bolus(3) labelled 4, C shows Bolus(2)
                        ' labelled 3 and D shows Bolus(1) labelled 2.
                        Select Case Channels(ChannelIndex).Bolus.Count
                            ' With no boluses only the average fields are reset to "--"; the
                            ' per-row labels are not written in this case.
                            Case 0
                                lblPcaDoneAvgFlow.Text = "--"
                                lblPcaDoneAvgVolume.Text = "--"
                                lblPcaDoneAvgDuration.Text = "--"
                                lblPcaDoneAvgInterval.Text = "--"
                            Case 1
                                lblPcaDoneA.Text = Channels(ChannelIndex).Bolus.Count
                                lblPcaDoneADuration.Text = Channels(ChannelIndex).Bolus(A).Duration
                                lblPcaDoneAFlow.Text = Format(Channels(ChannelIndex).Bolus(A).AvgFlow, FlowFormat)
                                lblPcaDoneAInterval.Text = Channels(ChannelIndex).Bolus(A).Interval
                                lblPcaDoneAVolume.Text = Format(Channels(ChannelIndex).Bolus(A).Volume, VolumeFormat)
                            Case 2
                                lblPcaDoneA.Text = Channels(ChannelIndex).Bolus.Count
                                lblPcaDoneADuration.Text = Channels(ChannelIndex).Bolus(A).Duration
                                lblPcaDoneAFlow.Text = Format(Channels(ChannelIndex).Bolus(A).AvgFlow, FlowFormat)
                                lblPcaDoneAInterval.Text = Channels(ChannelIndex).Bolus(A).Interval
                                lblPcaDoneAVolume.Text = Format(Channels(ChannelIndex).Bolus(A).Volume, VolumeFormat)
                                lblPcaDoneB.Text = Channels(ChannelIndex).Bolus.Count - 1
                                lblPcaDoneBDuration.Text = Channels(ChannelIndex).Bolus(A - 1).Duration
                                lblPcaDoneBFlow.Text = Format(Channels(ChannelIndex).Bolus(A - 1).AvgFlow, FlowFormat)
                                lblPcaDoneBInterval.Text = Channels(ChannelIndex).Bolus(A - 1).Interval
                                lblPcaDoneBVolume.Text = Format(Channels(ChannelIndex).Bolus(A - 1).Volume, VolumeFormat)
                            Case 3
                                lblPcaDoneA.Text = Channels(ChannelIndex).Bolus.Count
                                lblPcaDoneADuration.Text = Channels(ChannelIndex).Bolus(A).Duration
                                lblPcaDoneAFlow.Text = Format(Channels(ChannelIndex).Bolus(A).AvgFlow, FlowFormat)
                                lblPcaDoneAInterval.Text = Channels(ChannelIndex).Bolus(A).Interval
                                lblPcaDoneAVolume.Text = Format(Channels(ChannelIndex).Bolus(A).Volume, VolumeFormat)
                                lblPcaDoneB.Text = Channels(ChannelIndex).Bolus.Count - 1
                                lblPcaDoneBDuration.Text = Channels(ChannelIndex).Bolus(A - 1).Duration
                                lblPcaDoneBFlow.Text = Format(Channels(ChannelIndex).Bolus(A - 1).AvgFlow, FlowFormat)
                                lblPcaDoneBInterval.Text = Channels(ChannelIndex).Bolus(A - 1).Interval
                                lblPcaDoneBVolume.Text = Format(Channels(ChannelIndex).Bolus(A - 1).Volume, VolumeFormat)
                                lblPcaDoneC.Text = Channels(ChannelIndex).Bolus.Count - 2
                                lblPcaDoneCDuration.Text = Channels(ChannelIndex).Bolus(A - 2).Duration
                                lblPcaDoneCFlow.Text = Format(Channels(ChannelIndex).Bolus(A - 2).AvgFlow, FlowFormat)
                                lblPcaDoneCInterval.Text = Channels(ChannelIndex).Bolus(A - 2).Interval
                                lblPcaDoneCVolume.Text = Format(Channels(ChannelIndex).Bolus(A - 2).Volume, VolumeFormat)
                            ' Covers four or more boluses; only the four most recent are listed.
                            Case Else
                                lblPcaDoneA.Text = Channels(ChannelIndex).Bolus.Count
                                lblPcaDoneADuration.Text = Channels(ChannelIndex).Bolus(A).Duration
                                lblPcaDoneAFlow.Text = Format(Channels(ChannelIndex).Bolus(A).AvgFlow, FlowFormat)
                                lblPcaDoneAInterval.Text = Channels(ChannelIndex).Bolus(A).Interval
                                lblPcaDoneAVolume.Text = Format(Channels(ChannelIndex).Bolus(A).Volume, VolumeFormat)
                                lblPcaDoneB.Text = Channels(ChannelIndex).Bolus.Count - 1
                                lblPcaDoneBDuration.Text = Channels(ChannelIndex).Bolus(A - 1).Duration
                                lblPcaDoneBFlow.Text = Format(Channels(ChannelIndex).Bolus(A - 1).AvgFlow, FlowFormat)
                                lblPcaDoneBInterval.Text = Channels(ChannelIndex).Bolus(A - 1).Interval
                                lblPcaDoneBVolume.Text = Format(Channels(ChannelIndex).Bolus(A - 1).Volume, VolumeFormat)
                                lblPcaDoneC.Text = Channels(ChannelIndex).Bolus.Count - 2
                                lblPcaDoneCDuration.Text = Channels(ChannelIndex).Bolus(A - 2).Duration
                                lblPcaDoneCFlow.Text = Format(Channels(ChannelIndex).Bolus(A - 2).AvgFlow, FlowFormat)
                                lblPcaDoneCInterval.Text = Channels(ChannelIndex).Bolus(A - 2).Interval
                                lblPcaDoneCVolume.Text = Format(Channels(ChannelIndex).Bolus(A - 2).Volume, VolumeFormat)
                                lblPcaDoneD.Text = Channels(ChannelIndex).Bolus.Count - 3
                                lblPcaDoneDDuration.Text = Channels(ChannelIndex).Bolus(A - 3).Duration
                                lblPcaDoneDFlow.Text = Format(Channels(ChannelIndex).Bolus(A - 3).AvgFlow, FlowFormat)
                                lblPcaDoneDInterval.Text = Channels(ChannelIndex).Bolus(A - 3).Interval
                                lblPcaDoneDVolume.Text = Format(Channels(ChannelIndex).Bolus(A - 3).Volume, VolumeFormat)
                        End Select

                        ' The check reads the channel's Bolus list, but the averages below divide
                        ' by the separate BolusCount accumulator for the channel.
                        If Channels(ChannelIndex).Bolus.Count > 0 Then
                            If Channels(ChannelIndex).Bolus.Count > 1 Then
                                ' An interval exists only between consecutive boluses, so n
                                ' boluses give n-1 intervals. For example, a total of 90000 over 4
                                ' boluses gives 90000 / 3 / 1000 = 30.00.
                                lblPcaDoneAvgInterval.Text = Format(((BolusTotalInterval(ChannelIndex)) / (BolusCount(ChannelIndex) - 1)) / 1000.0, "0.00")
                            End If
                            lblPcaDoneAvgFlow.Text = Format(BolusAvgAvgFlow(ChannelIndex), FlowFormat)
                            ' Average volume is total volume divided by the bolus count; average
                            ' duration is total time over the count, scaled down by 1000 in the
                            ' same way as the interval.
                            lblPcaDoneAvgVolume.Text = Format(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeFormat)
                            lblPcaDoneAvgDuration.Text = Format(((BolusTotalTime(ChannelIndex)) / (BolusCount(ChannelIndex))) / 1000.0, "0.00")
                        End If
                    Else
                        lblPcaDoneSeconds.Text = Seconds2Time(0)
                        lblPcaDoneFlow.Text = Format(0, FlowFormat)
                        lblPcaDoneVolume.Text = Format(0, VolumeFormat)
                        lblPcaDoneBolusCount.Text = 0
                    End If

                    ' The limits are held as strings because they are joined into the result
                    ' message; they are converted back with CSng for the comparisons.
                    Dim LimitLow As String
                    Dim LimitHigh As String

                    ' Percent limits scale the expected value: expected 10 with 20% upper and 10%
                    ' lower gives a high of 12 and a low of 9. Value limits add and subtract the
                    ' thresholds instead, so expected 10 with 2 and 1 gives 12 and 9.
                    Select Case Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitType
                        Case LimitThresholdType.Percent
                            LimitHigh = Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitExpectedMeasurement * (1 + (Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitUpperThreshold / 100.0F))
                            LimitLow = Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitExpectedMeasurement * (1 - (Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitLowerThreshold / 100.0F))
                        Case LimitThresholdType.Value
                            LimitHigh = Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitExpectedMeasurement + Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitUpperThreshold
                            LimitLow = Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitExpectedMeasurement - Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitLowerThreshold
                    End Select

                    Dim LimitWithinThreshold As String
                    Dim LimitUnit As String
                    Dim LimitLabel As String

                    ' The limit parameter decides what is compared: the channel's average bolus
                    ' flow, or the average volume per bolus. Each choice also sets the unit and
                    ' caption used in the message.
                    Select Case Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).Settings.Pca.PcaLimitParameter
                        Case LimitParameterType.Flow
                            If (BolusAvgAvgFlow(ChannelIndex) > CSng(LimitHigh)) Then
                                LimitWithinThreshold = CurrentLanguage.strAboveTestLimits
                            ElseIf (BolusAvgAvgFlow(ChannelIndex) < CSng(LimitLow)) Then
                                LimitWithinThreshold = CurrentLanguage.strBelowTestLimits
                            Else
                                LimitWithinThreshold = CurrentLanguage.strWithinTestLimits
                            End If
                            LimitUnit = "mL/hr"
                            LimitLabel = CurrentLanguage.strBolusAvgFlow
                        Case LimitParameterType.Volume
                            If ((BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex)) > CSng(LimitHigh)) Then
                                LimitWithinThreshold = CurrentLanguage.strAboveTestLimits
                            ElseIf ((BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex)) < CSng(LimitLow)) Then
                                LimitWithinThreshold = CurrentLanguage.strBelowTestLimits
                            Else
                                LimitWithinThreshold = CurrentLanguage.strWithinTestLimits
                            End If
                            LimitUnit = "mL"
                            LimitLabel = CurrentLanguage.strBolusVolume
                        ' For any other parameter, every part of the message is set to the literal
                        ' text "NULL", and that text appears if the message is shown.
                        Case Else
                            LimitWithinThreshold = "NULL"
                            LimitHigh = "NULL"
                            LimitLow = "NULL"
                            LimitUnit = "NULL"
                            LimitLabel = "NULL"
                    End Select

                    ' Meter mode only measures, so the pass/fail verdict and its detail message
                    ' are hidden.
                    If Channels(ChannelIndex).Settings.Pca.PcaMeterMode Then
                        lblPcaTestPassFail.Visible = False
                        lblPcaTestFailMsg.Visible = False
                    Else
                        lblPcaTestPassFail.Visible = True
                        ' The verdict is shown only for a complete step. A pass shows the limit
                        ' message in green; a fail shows it in red, or shows "no bolus detected"
                        ' when the step counted no boluses.
                        If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepComplete Then
                            If Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).StepPassed Then
                                lblPcaTestPassFail.Text = CurrentLanguage.strTestPassed
                                lblPcaTestPassFail.ForeColor = Color.Green
                                lblPcaTestFailMsg.Visible = Me.Visible
                                lblPcaTestFailMsg.Text = LimitLabel & " " & LimitWithinThreshold & " (" & LimitLow & "-" & LimitHigh & ") " & LimitUnit
                                lblPcaTestFailMsg.ForeColor = Color.Green
                            Else
                                lblPcaTestPassFail.Text = CurrentLanguage.strTestFailed
                                lblPcaTestPassFail.ForeColor = Color.Red
                                lblPcaTestFailMsg.Visible = True
                                If (Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).BolusCount > 0) Then
                                    ' The message shows the caption, where the result lies against
                                    ' the limits, the low-high range and the unit, for example
                                    ' "<caption> <within> (9-12) mL".
                                    lblPcaTestFailMsg.Text = LimitLabel & " " & LimitWithinThreshold & " (" & LimitLow & "-" & LimitHigh & ") " & LimitUnit
                                Else
                                    lblPcaTestFailMsg.Text = CurrentLanguage.strNoBolusDetected
                                End If

                                lblPcaTestFailMsg.ForeColor = Color.Red
                            End If
                        Else
                            lblPcaTestPassFail.Text = CurrentLanguage.strTestIncomplete
                            lblPcaTestPassFail.ForeColor = Color.Red
                            lblPcaTestFailMsg.Visible = False
                        End If
                    End If

                    ' The title rule is the same as in the running layout, so the title only
                    ' appears for multi-step sequences.
                    If Channels(ChannelIndex).SingleTest Then
                        lblPcaTitle.Visible = False
                    Else
                        lblPcaTitle.Visible = True
                        lblPcaTitle.BringToFront()
                    End If

            End Select
        End If

        ' The template name and status label are set after both branches, so they update whether
        ' or not the channel is running.
        lblPcaTestTemplate.Text = Channels(ChannelIndex).PcaTestTemplateFilename
        ' Only Completed, Menu, Running and Stopped have a status text here; any other state, such
        ' as DoneWait, leaves the label as it was.
        Select Case StepStatus(ChannelIndex)
            Case StepStatusType.Completed
                lblPcaStatus.Text = CurrentLanguage.strComplete
                lblPcaStatus.ForeColor = Color.Blue
            Case StepStatusType.Menu
                lblPcaStatus.Text = CurrentLanguage.strStatusSetup
                lblPcaStatus.ForeColor = Color.Orange
            Case StepStatusType.Running
                lblPcaStatus.Text = CurrentLanguage.strStatusRunning
                lblPcaStatus.ForeColor = Color.Green
            Case StepStatusType.Stopped
                lblPcaStatus.Text = CurrentLanguage.strStopped
                lblPcaStatus.ForeColor = Color.Red
        End Select
        ' A new bold 22-point font is created on each call, and the label is brought to the front
        ' so other panels do not cover it.
        lblPcaStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)
        lblPcaStatus.BringToFront()

        ' Forces an immediate repaint so every change made above appears at once.
        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Builds the PCA setup data for the selected tab's channel, then recreates the list rows from
    ''' it and reloads the list; the order matters because the rows and the reload both depend on
    ''' the freshly built data.
    ''' </summary>
    Public Sub InitPcaMenu()
        Build_m_Pca1(Channels(tabMain.SelectedTabIndex))
        ReCreateTouchListRows_Pca()
        lstPca1.ReloadData()
    End Sub
#End Region

End Class
