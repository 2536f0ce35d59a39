' Advances one channel's test sequence by a single state-machine step each time RunSequence is
' called. All progress is kept between calls in the per-channel arrays CurrentStep, StepStatus and
' StepResponse, and in the fields of the entries in the channel's CurrentSequence list. The
' StepType of the current entry picks a branch (flow, PCA, occlusion, cleaning or instructions),
' and StepStatus picks the phase inside it. Configuring reloads a finished step or sends setup
' commands through ModuleWrite; ErrorDetected polls the module; Stopped or Completed store
' readings, judge the result and fill the view-all summaries; DoneWait acts on the operator's
' StepResponse. Leaving a test sequence by Done, Abort or stepping past the last entry disables
' that channel's RunSequence timer, and the last two end at the AutoSeqResults label, which shows
' the results panel.
Option Strict Off
Option Explicit On

Imports EvreRex.TextBox
Imports EvreRex.CheckBox
Imports EvreRex.LineChart
Imports Termite
Imports System.Convert
Imports Newtonsoft.Json

Partial Public Class frmMain


    ''' <summary>
    ''' ChannelIndex selects the channel; only 0 to 3 have their own view-all panels and RunSequence
    ''' timers here. Each call does at most one phase of work and returns, so the sequence only
    ''' moves on through repeated calls. The result of a call is the changed StepStatus,
    ''' StepResponse and CurrentStep values and the flags and data stored in the current sequence
    ''' entry.
    ''' </summary>
    Private Sub RunSequence(ByVal ChannelIndex As Integer)
        Dim SequenceStep As Integer
        ' flLower and flUpper hold the pass band for a finished flow step. They are Single while
        ' flTest is Double, so the comparison widens both limits to Double before testing.
        Dim flLower As Single
        Dim flUpper As Single
        Dim flTest As Double

        ' A negative CurrentStep means no sequence entry is selected. If the channel already shows
        ' DutInfo, the call ends at once. Otherwise, unless the channel is in single-test mode,
        ' the DutInfo panel is opened, but only when this channel's tab is the selected one,
        ' because pnlDutInfo is one control shared by every channel.
        If CurrentStep(ChannelIndex) <= -1 Then
            If Channels(ChannelIndex).CurrentMenu = MenuType.DutInfo Then
                Exit Sub
            End If
            If Not Channels(ChannelIndex).SingleTest Then
                If tabMain.SelectedTabIndex = ChannelIndex Then
                    Channels(ChannelIndex).CurrentMenu = MenuType.DutInfo
                    ConfigureDutInfoPanel(ChannelIndex)
                    pnlDutInfo.Visible = True
                    pnlDutInfo.BringToFront()
                End If
            End If
            ' After that DutInfo handling, a value of exactly -1 ends the call, leaving the
            ' sequence untouched until CurrentStep names a real entry.
            If CurrentStep(ChannelIndex) = -1 Then
                Exit Sub
            End If
        End If


        ' The whole form is repainted on every call that gets past the negative-step check, before
        ' any branch does its work.
        Me.Refresh()
        ' SequenceStep is this call's snapshot of CurrentStep. Until the DoneWait navigation
        ' changes CurrentStep, the two are equal, which is why some lines below index with
        ' CurrentStep(ChannelIndex) and get the same entry.
        SequenceStep = CurrentStep(ChannelIndex)
        ' The entry's StepType selects the branch. A type with no Case below falls through to Exit
        ' Sub, and nothing changes on that call.
        Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).StepType
            Case TestType.FlowTest
                Select Case StepStatus(ChannelIndex)
                    ' Configuring either reloads an entry that has already run or starts a new
                    ' flow run on the module. ModuleError is cleared first, so an error flag left
                    ' from an earlier step is not seen as belonging to this one.
                    Case StepStatusType.Configuring
                        ModuleError(ChannelIndex) = False
                        ' The large flow panel and the configuring overlay are single controls
                        ' shared by all channels, so they are shown only for the channel whose tab
                        ' is selected. The menu, tab title and view-all summary below are updated
                        ' for every channel.
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            ConfigureFlowPanel(ChannelIndex)
                            pnlFlowTest.Visible = True
                            pnlFlowTest.BringToFront()
                            lblConfiguringText1.Text = ConfiguringTestText
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                            Me.Refresh()
                        End If
                        ' CurrentMenu is recorded as Flow whether or not the tab is visible; the
                        ' DutInfo test at the top of this method reads this value.
                        Channels(ChannelIndex).CurrentMenu = MenuType.Flow
                        ' Because & binds more loosely than +, ChannelIndex + 1 is added before
                        ' the text is joined, so channel index 0 shows as 1 in its tab title.
                        tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strFlowTest
                        Channels(ChannelIndex).Graph.Active = False
                        ' Each channel index from 0 to 3 has its own view-all flow panel and test
                        ' label. Any other index skips this block, and the rest of the branch
                        ' still runs.
                        Select Case ChannelIndex
                            Case 0
                                pnlViewAll1Flow.Visible = True
                                pnlViewAll1Flow.BringToFront()
                                lblViewAll1Test.Text = CurrentLanguage.strFlowTest
                            Case 1
                                pnlViewAll2Flow.Visible = True
                                pnlViewAll2Flow.BringToFront()
                                lblViewAll2Test.Text = CurrentLanguage.strFlowTest
                            Case 2
                                pnlViewAll3Flow.Visible = True
                                pnlViewAll3Flow.BringToFront()
                                lblViewAll3Test.Text = CurrentLanguage.strFlowTest
                            Case 3
                                pnlViewAll4Flow.Visible = True
                                pnlViewAll4Flow.BringToFront()
                                lblViewAll4Test.Text = CurrentLanguage.strFlowTest
                        End Select
                        ' A finished entry, completed or stopped, is not run again on entry. Its
                        ' stored readings come back, the four charts are rebuilt, and StepStatus
                        ' is set to Completed or Stopped, so the next call re-judges it and
                        ' refreshes the summary from stored data without sending anything to the
                        ' module. This is what PreviousStep shows for an earlier step that has
                        ' already run.
                        If Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete OrElse _
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped Then
                            pnlConfiguring.Visible = False
                            ' Here the channel's DataBucket is given the entry's list object
                            ' itself. The Stopped/Completed case then builds a new list from it
                            ' and stores that list back in the entry.
                            Channels(ChannelIndex).DataBucket = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket
                            ' LastReading is -1 for an empty bucket. In that case the eight chart
                            ' bounds below keep whatever values they had before.
                            Dim LastReading As Integer = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket.Count - 1
                            If LastReading > -1 Then
                                ' The chart bounds come from the Max and Min fields of the last
                                ' reading only. Each maximum is multiplied by 1.1 and each minimum
                                ' by 0.9 to leave margin around the data: a MaxInstFlow of 20
                                ' gives 22, and a MinInstFlow of 10 gives 9.
                                FlowMaxInstFlow(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MaxInstFlow * 1.1F
                                FlowMinInstFlow(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MinInstFlow * 0.9F
                                FlowMaxAvgFlow(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MaxAvgFlow * 1.1F
                                FlowMinAvgFlow(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MinAvgFlow * 0.9F
                                FlowMaxVolume(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MaxVolume * 1.1F
                                FlowMinVolume(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MinVolume * 0.9F
                                FlowMaxPercentError(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MaxPercentError * 1.1F
                                FlowMinPercentError(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(LastReading).MinPercentErrror * 0.9F
                            End If

                            ' All four series are emptied before they are refilled, so reloading
                            ' the same entry again does not stack duplicate points.
                            datFlowAvgFlow(ChannelIndex).DataItems.Clear()
                            datFlowInstFlow(ChannelIndex).DataItems.Clear()
                            datFlowVolume(ChannelIndex).DataItems.Clear()
                            datFlowPercentError(ChannelIndex).DataItems.Clear()
                            Dim objReading As Readings
                            Dim objDataItem As DataItem
                            ' Each reading adds one point to each of the four series, with Seconds
                            ' as the x value; a bucket of 120 readings gives 120 points in every
                            ' series.
                            For Each objReading In Channels(ChannelIndex).DataBucket
                                objDataItem = New DataItemLongFloat(objReading.Seconds, objReading.AvgFlow)
                                datFlowAvgFlow(ChannelIndex).DataItems.Add(objDataItem)

                                objDataItem = New DataItemLongFloat(objReading.Seconds, objReading.InstFlow)
                                datFlowInstFlow(ChannelIndex).DataItems.Add(objDataItem)

                                objDataItem = New DataItemLongFloat(objReading.Seconds, objReading.Volume)
                                datFlowVolume(ChannelIndex).DataItems.Add(objDataItem)

                                objDataItem = New DataItemLongFloat(objReading.Seconds, objReading.PercentError)
                                datFlowPercentError(ChannelIndex).DataItems.Add(objDataItem)
                            Next objReading
                            ' StepComplete alone decides which finished state is restored. A
                            ' stopped entry goes back to Stopped however many readings it holds.
                            If Not Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete Then
                                StepStatus(ChannelIndex) = StepStatusType.Stopped
                            Else
                                StepStatus(ChannelIndex) = StepStatusType.Completed
                            End If
                            ' Returning here skips every module command below. The reloaded entry
                            ' is finished on the next call through the Stopped/Completed case.
                            Exit Sub
                        End If

                        ' A new run starts with cleared flow data and a Settings object built from
                        ' the entry's settings. From here on, reads of
                        ' Channels(ChannelIndex).Settings see this step's values.
                        ClearFlowData(ChannelIndex)
                        Channels(ChannelIndex).Settings = New Settings(Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings)
                        pnlConfiguring.Visible = False
                        ' Build our configuration
                        If Channels(ChannelIndex).Settings.Flow.FlowFlowRate < 25.0F AndAlso Channels(ChannelIndex).Settings.Flow.FlowFlowRate > 0 Then
                            ModuleWrite(ChannelIndex, "MODE:FLOWLO" & vbCr, 100, 50)
                        Else
                            ModuleWrite(ChannelIndex, "MODE:FLOWHI" & vbCr, 100, 50)
                        End If

                        ' The back pressure setting is multiplied by 1000 before it is joined into
                        ' the command text, so a setting of 0.5 is sent as CONF:BP 500 followed by
                        ' a carriage return.
                        ModuleWrite(ChannelIndex, "CONF:BP " & Channels(ChannelIndex).Settings.Flow.FlowBackPressure * 1000 & vbCr, 100, 50)

                        ' And go for it
                        Select Case Channels(ChannelIndex).Settings.Flow.FlowStartCondition
                            ' The start key follows the entry's start condition: Automatic sends
                            ' KEY:AUTO and Manual sends KEY:START. A value matching neither sends
                            ' no start key, yet the lines below still mark the channel Active and
                            ' the step Running.
                            Case StartConditionType.Automatic
                                ModuleWrite(ChannelIndex, "KEY:AUTO" & vbCr, 0, 50)
                            Case StartConditionType.Manual
                                ModuleWrite(ChannelIndex, "KEY:START" & vbCr, 0, 50)
                        End Select
                        ' Active, Running and a Waiting response are set together. Clearing
                        ' StepResponse here means a response left over from an earlier step cannot
                        ' be acted on once this step reaches DoneWait.
                        Channels(ChannelIndex).Active = True
                        StepStatus(ChannelIndex) = StepStatusType.Running
                        StepResponse(ChannelIndex) = StepResponseType.Waiting
                        ' The flow panel is rebuilt after the state change, so it is drawn with
                        ' StepStatus already at Running.
                        ConfigureFlowPanel(ChannelIndex)
                    ' Nothing in this method moves a flow step out of Running. A call in this
                    ' state leaves every value unchanged.
                    Case StepStatusType.Running
                        If Channels(ChannelIndex).Active = False Then
                            ' Finished by a stop other than the operator.
                        End If
                    ' ErrorDetected puts the module-error text on the shared overlay and polls the
                    ' module with SYS:VER? on every call. InStr returns 0 when the reply lacks the
                    ' checked substring, including for an empty reply; the step then stays in
                    ' ErrorDetected and polls again next call. When the substring is present, the
                    ' step moves to Stopped and the overlay is hidden for the visible channel.
                    Case StepStatusType.ErrorDetected
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            lblConfiguringText1.Text = CurrentLanguage.strModuleErrorDetected
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                        End If
                        Dim ModuleResponse As String
                        ' Is it still in an Error Mode?
                        ModuleResponse = ModuleWrite(ChannelIndex, "SYS:VER?" & vbCr, 0, 50)
                        If InStr(ModuleResponse, "7319") <> 0 Then
                            ' Yes it is still in Error Mode.
                            StepStatus(ChannelIndex) = StepStatusType.Stopped
                            If tabMain.SelectedTabIndex = ChannelIndex Then
                                pnlConfiguring.Visible = False
                            End If
                        End If
                    ' Stopped and Completed share the finishing work. The live readings are stored
                    ' into the entry, the entry's flags are set, a completed step gets its
                    ' verdict, and the summary is refreshed. The case ends by setting DoneWait, so
                    ' this work runs once for each finish.
                    Case StepStatusType.Stopped, StepStatusType.Completed
                        ' New List builds a separate list holding the same Readings elements.
                        ' Adding or removing entries in the channel's DataBucket later does not
                        ' change the stored entry's list.
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket = New List(Of Readings)(Channels(ChannelIndex).DataBucket)
                        If StepStatus(ChannelIndex) = StepStatusType.Completed Then
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = True
                            ' For flow steps, the tab title and colour change only when this
                            ' channel's tab is not the one selected. The PCA and occlusion
                            ' branches change them in every case.
                            If tabMain.SelectedTabIndex <> ChannelIndex Then
                                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strComplete
                                tabMain.TabPages(ChannelIndex).TitleColor = Color.Green
                            End If
                            ' The judged reading is the step's last one. A completed step with no
                            ' readings gives -1 here and fails without judging.
                            Dim FinalStep As Integer = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                            If FinalStep < 0 Then
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                            Else
                            ' The pass band is built around a target that depends on the limit
                            ' parameter: FlowFlowRate for average and instant flow, FlowVolumeTBI
                            ' for volume. Percent limits scale the target, and Value limits add to
                            ' it or subtract from it. With a target of 10, Percent limits of 5
                            ' give a band of 9.5 to 10.5, and Value limits of 0.5 give the same
                            ' band.
                            Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitParameter
                                Case LimitParameterType.AverageFlow
                                    Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitType
                                        Case LimitThresholdType.Percent
                                            flUpper = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate * _
                                            (1 + Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitUpper / 100)
                                            flLower = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate * _
                                            (1 - Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitLower / 100)
                                        Case LimitThresholdType.Value
                                            flUpper = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate + _
                                            Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitUpper
                                            flLower = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate - _
                                            Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitLower
                                    End Select
                                    ' Only the last reading's AvgFlow is judged, and both ends of
                                    ' the band count as a pass. With a band of 9.5 to 10.5,
                                    ' readings of exactly 9.5 or 10.5 pass, while 10.51 fails.
                                    flTest = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(FinalStep).AvgFlow
                                    If flTest > flUpper OrElse flTest < flLower Then
                                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                    Else
                                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                    End If
                                Case LimitParameterType.InstantFlow
                                    Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitType
                                        Case LimitThresholdType.Percent
                                            flUpper = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate * _
                                            (1 + Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitUpper / 100)
                                            flLower = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate * _
                                            (1 - Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitLower / 100)
                                        Case LimitThresholdType.Value
                                            flUpper = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate + _
                                            Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitUpper
                                            flLower = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowFlowRate - _
                                            Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitLower
                                    End Select
                                    ' Instant flow uses the same band arithmetic around
                                    ' FlowFlowRate but judges the InstFlow of the last reading.
                                    flTest = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(FinalStep).InstFlow
                                    If flTest > flUpper OrElse flTest < flLower Then
                                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                    Else
                                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                    End If
                                ' For volume, the target is FlowVolumeTBI. A target of 100 with a
                                ' Percent upper limit of 2 and a lower limit of 3 gives a band of
                                ' 97 to 102.
                                Case LimitParameterType.Volume
                                    Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitType
                                        Case LimitThresholdType.Percent
                                            flUpper = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowVolumeTBI * _
                                            (1 + Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitUpper / 100)
                                            flLower = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowVolumeTBI * _
                                            (1 - Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitLower / 100)
                                        Case LimitThresholdType.Value
                                            flUpper = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowVolumeTBI + _
                                            Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitUpper
                                            flLower = Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowVolumeTBI - _
                                            Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Flow.FlowLimitLower
                                    End Select
                                    ' The last reading's Volume is compared with both ends
                                    ' included, as for the two flow parameters.
                                    flTest = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(FinalStep).Volume
                                    If flTest > flUpper OrElse flTest < flLower Then
                                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                    Else
                                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                    End If
                            End Select
                            End If
                        Else
                            ' A stopped flow step is marked incomplete, and its StepPassed is left
                            ' unchanged.
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = False
                            If tabMain.SelectedTabIndex <> ChannelIndex Then
                                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strStopped
                                tabMain.TabPages(ChannelIndex).TitleColor = Color.Red
                            End If
                        End If
                        ' After this line exactly one of StepComplete and StepStopped is true. The
                        ' Configuring reload check relies on this to tell a finished entry from
                        ' one that has not run.
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped = Not Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete
                        ' The flow panel is redrawn only when this channel's tab is the selected
                        ' one.
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            ConfigureFlowPanel(ChannelIndex)
                        End If

                        ' LastReading indexes the entry's bucket, which was just filled from the
                        ' channel's DataBucket. Both lists have the same count, so the later
                        ' UpdateModuleTimes call can read the channel's list with the same index.
                        Dim LastReading As Integer = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                        Dim objReading As Readings
                        ' objReading is assigned only when a reading exists. The label code below
                        ' uses it only in the non-empty case, so an empty bucket shows dashes
                        ' instead.
                        If LastReading > -1 Then
                            objReading = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading)
                        End If
                        ' Each view-all flow summary shows the elapsed time, volume and average
                        ' flow of the last reading, and its instant-flow label shows dashes in
                        ' every case. Channel 0 reads objReading, while channels 1 to 3 index the
                        ' bucket again and get the same reading.
                        Select Case ChannelIndex
                            Case 0
                                If LastReading < 0 Then
                                    lblViewAll1FlowSeconds.Text = "--"
                                    lblViewAll1FlowVolume.Text = "--"
                                    lblViewAll1FlowAvgFlow.Text = "--"
                                    lblViewAll1FlowInstFlow.Text = "--"
                                Else
                                    lblViewAll1FlowSeconds.Text = Seconds2Time(objReading.Seconds)
                                    lblViewAll1FlowVolume.Text = Format(objReading.Volume, VolumeFormat)
                                    lblViewAll1FlowAvgFlow.Text = Format(objReading.AvgFlow, FlowFormat)
                                    lblViewAll1FlowInstFlow.Text = "--"
                                End If
                            Case 1
                                If LastReading < 0 Then
                                    lblViewAll2FlowSeconds.Text = "--"
                                    lblViewAll2FlowVolume.Text = "--"
                                    lblViewAll2FlowAvgFlow.Text = "--"
                                    lblViewAll2FlowInstFlow.Text = "--"
                                Else
                                    lblViewAll2FlowSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).Seconds)
                                    lblViewAll2FlowVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).Volume, VolumeFormat)
                                    lblViewAll2FlowAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).AvgFlow, FlowFormat)
                                    lblViewAll2FlowInstFlow.Text = "--"
                                End If

                            Case 2
                                If LastReading < 0 Then
                                    lblViewAll3FlowSeconds.Text = "--"
                                    lblViewAll3FlowVolume.Text = "--"
                                    lblViewAll3FlowAvgFlow.Text = "--"
                                    lblViewAll3FlowInstFlow.Text = "--"
                                Else
                                    lblViewAll3FlowSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).Seconds)
                                    lblViewAll3FlowVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).Volume, VolumeFormat)
                                    lblViewAll3FlowAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).AvgFlow, FlowFormat)
                                    lblViewAll3FlowInstFlow.Text = "--"
                                End If
                            Case 3
                                If LastReading < 0 Then
                                    lblViewAll4FlowSeconds.Text = "--"
                                    lblViewAll4FlowVolume.Text = "--"
                                    lblViewAll4FlowAvgFlow.Text = "--"
                                    lblViewAll4FlowInstFlow.Text = "--"
                                Else
                                    lblViewAll4FlowSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).Seconds)
                                    lblViewAll4FlowVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).Volume, VolumeFormat)
                                    lblViewAll4FlowAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading).AvgFlow, FlowFormat)
                                    lblViewAll4FlowInstFlow.Text = "--"
                                End If

                        End Select
                        ' UpdateModuleTimes receives the last volume as a whole number. CInt
                        ' rounds to the nearest integer, with banker's rounding on exact halves,
                        ' so 12.6 gives 13 and 12.5 gives 12. The integer division by 1 leaves
                        ' that value unchanged.
                        If LastReading > -1 Then
                            UpdateModuleTimes(ChannelIndex, CInt(Channels(ChannelIndex).DataBucket(LastReading).Volume) \ 1)
                        End If

                        ' DoneWait is set on this call, but its response handling only runs on the
                        ' next call.
                        StepStatus(ChannelIndex) = StepStatusType.DoneWait
                    ' DoneWait waits for the operator's StepResponse. While it is Waiting, the
                    ' call returns at once and the summary stays up. Any other response first
                    ' hides this channel's view-all flow panel and sets its test label to idle,
                    ' then acts on the response.
                    Case StepStatusType.DoneWait
                        If StepResponse(ChannelIndex) <> StepResponseType.Waiting Then
                            Select Case ChannelIndex
                                Case 0
                                    pnlViewAll1Flow.Visible = False
                                    lblViewAll1Test.Text = CurrentLanguage.strIdle
                                Case 1
                                    pnlViewAll2Flow.Visible = False
                                    lblViewAll2Test.Text = CurrentLanguage.strIdle
                                Case 2
                                    pnlViewAll3Flow.Visible = False
                                    lblViewAll3Test.Text = CurrentLanguage.strIdle
                                Case 3
                                    pnlViewAll4Flow.Visible = False
                                    lblViewAll4Test.Text = CurrentLanguage.strIdle
                            End Select
                        End If
                        Select Case StepResponse(ChannelIndex)
                            Case StepResponseType.Waiting
                                Exit Sub
                            ' SameStep clears both finish flags before going back to Configuring.
                            ' Without this, the reload check there would treat the entry as
                            ' finished and only redisplay its old readings instead of running it
                            ' again.
                            Case StepResponseType.SameStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = False
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped = False
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            ' Done leaves the sequence without the results panel. It re-enables
                            ' the flow start/stop button, puts the plain channel name back in
                            ' white, disables this channel's RunSequence timer and sets StepStatus
                            ' to Menu.
                            Case StepResponseType.Done
                                cmdFlowStartStop.Enabled = True
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1
                                tabMain.TabPages(ChannelIndex).TitleColor = Color.White
                                Select Case ChannelIndex
                                    Case 0 : tmrCh1RunSequence.Enabled = False
                                    Case 1 : tmrCh2RunSequence.Enabled = False
                                    Case 2 : tmrCh3RunSequence.Enabled = False
                                    Case 3 : tmrCh4RunSequence.Enabled = False
                                End Select
                                StepStatus(ChannelIndex) = StepStatusType.Menu
                                ConfigureFlowPanel(ChannelIndex)
                                Exit Sub
                            ' NextStep advances only while a later entry exists. In a three-entry
                            ' sequence (Count 3), step 1 moves to 2; from step 2 the test 3 <= 2
                            ' fails and control jumps to AutoSeqResults.
                            Case StepResponseType.NextStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                If CurrentStep(ChannelIndex) + 1 <= Channels(ChannelIndex).CurrentSequence.Count - 1 Then
                                    CurrentStep(ChannelIndex) += 1
                                    StepStatus(ChannelIndex) = StepStatusType.Configuring
                                    lblConfiguringText1.Text = ConfiguringTestText
                                    pnlConfiguring.Visible = True
                                    pnlConfiguring.BringToFront()
                                    Me.Refresh()
                                Else
                                    GoTo AutoSeqResults
                                End If
                            ' PreviousStep decrements CurrentStep and goes to Configuring. If that
                            ' earlier entry has already finished, Configuring reloads its stored
                            ' result rather than running it again.
                            Case StepResponseType.PreviousStep
                                CurrentStep(ChannelIndex) -= 1
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            ' Abort skips every remaining entry and goes straight to the results
                            ' block.
                            Case StepResponseType.Abort
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                GoTo AutoSeqResults
                        End Select
                    ' The flow branch does no work in AutoSeqResults or AutoSequenceList, so a
                    ' call in either state changes nothing.
                    Case StepStatusType.AutoSeqResults, StepStatusType.AutoSequenceList
                End Select
            ' The PCA branch goes through the same phases as the flow branch. It also keeps bolus
            ' figures (count, total interval, mean of average flows, total volume and total time)
            ' in per-channel arrays next to the readings, and stores them in the entry when the
            ' step finishes.
            Case TestType.PcaTest
                Select Case StepStatus(ChannelIndex)
                    Case StepStatusType.Configuring
                        ModuleError(ChannelIndex) = False
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            pnlPcaTest.Visible = True
                            pnlPcaTest.BringToFront()
                            lblConfiguringText1.Text = ConfiguringTestText
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                            Me.Refresh()
                        End If
                        Channels(ChannelIndex).CurrentMenu = MenuType.PCA
                        tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strPcaTest
                        Channels(ChannelIndex).Graph.Active = False
                        Select Case ChannelIndex
                            Case 0
                                pnlViewAll1Pca.Visible = True
                                pnlViewAll1Pca.BringToFront()
                                lblViewAll1Test.Text = CurrentLanguage.strPcaTest
                            Case 1
                                pnlViewAll2Pca.Visible = True
                                pnlViewAll2Pca.BringToFront()
                                lblViewAll2Test.Text = CurrentLanguage.strPcaTest
                            Case 2
                                pnlViewAll3Pca.Visible = True
                                pnlViewAll3Pca.BringToFront()
                                lblViewAll3Test.Text = CurrentLanguage.strPcaTest
                            Case 3
                                pnlViewAll4Pca.Visible = True
                                pnlViewAll4Pca.BringToFront()
                                lblViewAll4Test.Text = CurrentLanguage.strPcaTest
                        End Select
                        ' Reloading a finished PCA entry restores its readings, bolus list, the
                        ' five bolus figures and its settings, then rebuilds the instant-flow
                        ' chart before setting Stopped or Completed.
                        If Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete OrElse _
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped Then
                            pnlConfiguring.Visible = False
                            ' Here the readings and bolus lists are copied into new lists, so the
                            ' channel and the entry hold separate list objects from the start.
                            Channels(ChannelIndex).DataBucket = New List(Of Readings)(Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket)
                            Channels(ChannelIndex).Bolus = New List(Of Bolus)(Channels(ChannelIndex).CurrentSequence(SequenceStep).Bolus)
                            BolusCount(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusCount
                            BolusTotalInterval(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusTotalInterval
                            BolusAvgAvgFlow(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusAvgAvgFlow
                            BolusTotalVolume(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusTotalVolume
                            BolusTotalTime(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusTotalTime
                            Channels(ChannelIndex).Settings = New Settings(Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings)
                            ' MaxInstFlow starts at Single.MinValue, the most negative Single. The
                            ' loop then assigns each reading's MaxInstFlow in turn, so afterwards
                            ' it holds the value from the last reading, or MinValue if the bucket
                            ' is empty.
                            MaxInstFlow(ChannelIndex) = [Single].MinValue

                            datPcaInstFlow(ChannelIndex).DataItems.Clear()
                            Dim objReading As Readings
                            Dim objDataItem As DataItem
                            For Each objReading In Channels(ChannelIndex).DataBucket
                                MaxInstFlow(ChannelIndex) = objReading.MaxInstFlow
                                objDataItem = New DataItemLongFloat(objReading.Seconds, objReading.InstFlow)
                                datPcaInstFlow(ChannelIndex).DataItems.Add(objDataItem)
                            Next objReading
                            If Not Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete Then
                                StepStatus(ChannelIndex) = StepStatusType.Stopped
                            Else
                                StepStatus(ChannelIndex) = StepStatusType.Completed
                            End If
                            Exit Sub
                        End If

                        ' A new PCA run always selects MODE:FLOWHI, whatever the flow rate. The
                        ' back pressure and start key follow the PCA settings the same way the
                        ' flow branch uses its own.
                        ClearPcaData(ChannelIndex)
                        Channels(ChannelIndex).Settings = New Settings(Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings)
                        pnlConfiguring.Visible = False
                        ' Build our configuration
                        ModuleWrite(ChannelIndex, "MODE:FLOWHI" & vbCr, 100, 50)

                        ModuleWrite(ChannelIndex, "CONF:BP " & Channels(ChannelIndex).Settings.Pca.PcaBackPressure * 1000 & vbCr, 100, 50)

                        ' And go for it
                        Select Case Channels(ChannelIndex).Settings.Pca.PcaStartCondition
                            Case StartConditionType.Automatic
                                ModuleWrite(ChannelIndex, "KEY:AUTO" & vbCr, 0, 50)
                            Case StartConditionType.Manual
                                ModuleWrite(ChannelIndex, "KEY:START" & vbCr, 0, 50)
                        End Select
                        Channels(ChannelIndex).Active = True
                        StepStatus(ChannelIndex) = StepStatusType.Running
                        StepResponse(ChannelIndex) = StepResponseType.Waiting
                        ConfigurePcaPanel(ChannelIndex)
                    Case StepStatusType.Running
                        If Channels(ChannelIndex).Active = False Then
                            ' Finished by a stop other than the operator.
                        End If
                    ' Error polling matches the flow branch: a reply containing the checked
                    ' substring moves the step to Stopped, and any other reply keeps it in
                    ' ErrorDetected for another poll.
                    Case StepStatusType.ErrorDetected
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            lblConfiguringText1.Text = CurrentLanguage.strModuleErrorDetected
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                        End If
                        Dim ModuleResponse As String
                        ' Is it still in an Error Mode?
                        ModuleResponse = ModuleWrite(ChannelIndex, "SYS:VER?" & vbCr, 0, 50)
                        If InStr(ModuleResponse, "7319") <> 0 Then
                            ' Yes it is still in Error Mode.
                            StepStatus(ChannelIndex) = StepStatusType.Stopped
                            If tabMain.SelectedTabIndex = ChannelIndex Then
                                pnlConfiguring.Visible = False
                            End If
                        End If
                    ' Besides the readings, the bolus list and the five bolus figures are written
                    ' back into the entry, so a later reload through Configuring can restore them.
                    Case StepStatusType.Stopped, StepStatusType.Completed
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket = New List(Of Readings)(Channels(ChannelIndex).DataBucket)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).Bolus = New List(Of Bolus)(Channels(ChannelIndex).Bolus)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusCount = BolusCount(ChannelIndex)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusTotalInterval = BolusTotalInterval(ChannelIndex)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusAvgAvgFlow = BolusAvgAvgFlow(ChannelIndex)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusTotalVolume = BolusTotalVolume(ChannelIndex)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).BolusTotalTime = BolusTotalTime(ChannelIndex)
                        If StepStatus(ChannelIndex) = StepStatusType.Completed Then
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = True
                            ' A completed PCA step shows strTestCompleted in green on its tab
                            ' whether or not that tab is selected.
                            tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strTestCompleted
                            tabMain.TabPages(ChannelIndex).TitleColor = Color.Green
                            Dim FinalStep As Integer = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                            ' A completed PCA step is judged only when at least one bolus was
                            ' counted. With a BolusCount of 0 it fails, which also keeps the
                            ' per-bolus volume below from dividing by zero.
                            If BolusCount(ChannelIndex) > 0 Then
                                ' The limit parameter and limit type come from the entry's
                                ' settings. The expected measurement and thresholds come from the
                                ' channel's Settings object, which Configuring built from the same
                                ' entry's settings.
                                Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Pca.PcaLimitParameter
                                    Case LimitParameterType.Flow
                                        Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Pca.PcaLimitType
                                            Case LimitThresholdType.Percent
                                                ' Flow judges BolusAvgAvgFlow, rounded to
                                                ' FlowRoundingDecimals with Math.Round's default
                                                ' banker's rounding, against the expected
                                                ' measurement. With an expected value of 2 and
                                                ' Percent thresholds of 10, the band is 1.8 to 2.2
                                                ' with both ends included. With 2 decimals, 2.2049
                                                ' rounds to 2.2 and passes.
                                                If Math.Round(BolusAvgAvgFlow(ChannelIndex), FlowRoundingDecimals) > Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement * _
                                                (1 + Channels(ChannelIndex).Settings.Pca.PcaLimitUpperThreshold / 100) _
                                                OrElse Math.Round(BolusAvgAvgFlow(ChannelIndex), FlowRoundingDecimals) < Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement * _
                                                (1 - Channels(ChannelIndex).Settings.Pca.PcaLimitLowerThreshold / 100) Then
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                                Else
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                                End If
                                            Case LimitThresholdType.Value
                                                ' Value thresholds move the ends by fixed amounts.
                                                ' An expected value of 2 with an upper threshold of
                                                ' 0.3 and a lower threshold of 0.2 passes rounded
                                                ' flows from 1.8 to 2.3.
                                                If Math.Round(BolusAvgAvgFlow(ChannelIndex), FlowRoundingDecimals) > Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement + _
                                                Channels(ChannelIndex).Settings.Pca.PcaLimitUpperThreshold _
                                                OrElse Math.Round(BolusAvgAvgFlow(ChannelIndex), FlowRoundingDecimals) < Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement - _
                                                Channels(ChannelIndex).Settings.Pca.PcaLimitLowerThreshold Then
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                                Else
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                                End If
                                        End Select
                                    Case LimitParameterType.Volume
                                        Select Case Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Pca.PcaLimitType
                                            Case LimitThresholdType.Percent
                                                ' Volume judges the mean volume per bolus, which is
                                                ' the total volume divided by the count and rounded
                                                ' to VolumeRoundingDecimals. A total of 12 over 3
                                                ' boluses gives 4, which passes a Percent band of
                                                ' 3.6 to 4.4 for an expected value of 4 with
                                                ' thresholds of 10.
                                                If Math.Round(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeRoundingDecimals) > Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement * _
                                                (1 + Channels(ChannelIndex).Settings.Pca.PcaLimitUpperThreshold / 100) _
                                                OrElse Math.Round(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeRoundingDecimals) < Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement * _
                                                (1 - Channels(ChannelIndex).Settings.Pca.PcaLimitLowerThreshold / 100) Then
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                                Else
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                                End If
                                            Case LimitThresholdType.Value
                                                ' With Value thresholds, an expected volume of 4 and
                                                ' both thresholds at 0.5 give a band of 3.5 to 4.5,
                                                ' with both ends included.
                                                If Math.Round(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeRoundingDecimals) > Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement + _
                                                Channels(ChannelIndex).Settings.Pca.PcaLimitUpperThreshold _
                                                OrElse Math.Round(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeRoundingDecimals) < Channels(ChannelIndex).Settings.Pca.PcaLimitExpectedMeasurement - _
                                                Channels(ChannelIndex).Settings.Pca.PcaLimitLowerThreshold Then
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                                Else
                                                    Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                                                End If
                                        End Select
                                End Select
                            Else
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                            End If
                        Else
                            ' A stopped PCA step is marked incomplete, keeps its earlier
                            ' StepPassed, and shows strTestStopped in red on its tab.
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = False
                            tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strTestStopped
                            tabMain.TabPages(ChannelIndex).TitleColor = Color.Red
                        End If
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped = Not Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete
                        ' The PCA panel is redrawn in every case, unlike the flow branch, which
                        ' redraws only for the visible channel.
                        ConfigurePcaPanel(ChannelIndex)

                        Dim LastReading As Integer
                        Dim objReading As Readings

                        LastReading = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                        If LastReading > -1 Then
                            objReading = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading)
                        End If

                        ' Each channel's PCA summary shows the last instant flow and elapsed time,
                        ' or formatted zeros when there are no readings, plus the bolus figures as
                        ' per-bolus averages. A BolusCount of 0 shows dashes, which also avoids
                        ' dividing by zero. The duration is total bolus time per bolus divided by
                        ' 1000 with two decimals, so a total of 4500 over 3 boluses shows 1.50.
                        Select Case ChannelIndex
                            Case 0
                                If LastReading < 0 Then
                                    lblViewAll1PcaInstFlow.Text = Format(0, FlowFormat)
                                    lblViewAll1PcaSeconds.Text = Seconds2Time(0)
                                Else
                                    lblViewAll1PcaInstFlow.Text = Format(objReading.InstFlow, FlowFormat)
                                    lblViewAll1PcaSeconds.Text = Seconds2Time(objReading.Seconds)
                                End If
                                Select Case BolusCount(ChannelIndex)
                                    Case 0
                                        lblViewAll1PcaBolusCount.Text = "--"
                                        lblViewAll1PcaBolusFlow.Text = "--"
                                        lblViewAll1PcaBolusVolume.Text = "--"
                                        lblViewAll1PcaBolusDuration.Text = "--"
                                    Case Else
                                        ' The integer count is assigned to Text directly; Option
                                        ' Strict Off allows this implicit conversion to a string.
                                        lblViewAll1PcaBolusCount.Text = BolusCount(ChannelIndex)
                                        lblViewAll1PcaBolusFlow.Text = Format(BolusAvgAvgFlow(ChannelIndex), FlowFormat)
                                        lblViewAll1PcaBolusVolume.Text = Format(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeFormat)
                                        lblViewAll1PcaBolusDuration.Text = Format((BolusTotalTime(ChannelIndex) / BolusCount(ChannelIndex)) / 1000.0, "0.00")
                                End Select
                            Case 1
                                If LastReading < 0 Then
                                    lblViewAll2PcaInstFlow.Text = Format(0, FlowFormat)
                                    lblViewAll2PcaSeconds.Text = Seconds2Time(0)
                                Else
                                    lblViewAll2PcaInstFlow.Text = Format(objReading.InstFlow, FlowFormat)
                                    lblViewAll2PcaSeconds.Text = Seconds2Time(objReading.Seconds)
                                End If
                                Select Case BolusCount(ChannelIndex)
                                    Case 0
                                        lblViewAll2PcaBolusCount.Text = "--"
                                        lblViewAll2PcaBolusFlow.Text = "--"
                                        lblViewAll2PcaBolusVolume.Text = "--"
                                        lblViewAll2PcaBolusDuration.Text = "--"
                                    Case Else
                                        lblViewAll2PcaBolusCount.Text = BolusCount(ChannelIndex)
                                        lblViewAll2PcaBolusFlow.Text = Format(BolusAvgAvgFlow(ChannelIndex), FlowFormat)
                                        lblViewAll2PcaBolusVolume.Text = Format(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeFormat)
                                        lblViewAll2PcaBolusDuration.Text = Format((BolusTotalTime(ChannelIndex) / BolusCount(ChannelIndex)) / 1000.0, "0.00")
                                End Select
                            Case 2
                                If LastReading < 0 Then
                                    lblViewAll3PcaInstFlow.Text = Format(0, FlowFormat)
                                    lblViewAll3PcaSeconds.Text = Seconds2Time(0)
                                Else
                                    lblViewAll3PcaInstFlow.Text = Format(objReading.InstFlow, FlowFormat)
                                    lblViewAll3PcaSeconds.Text = Seconds2Time(objReading.Seconds)
                                End If
                                Select Case BolusCount(ChannelIndex)
                                    Case 0
                                        lblViewAll3PcaBolusCount.Text = "--"
                                        lblViewAll3PcaBolusFlow.Text = "--"
                                        lblViewAll3PcaBolusVolume.Text = "--"
                                        lblViewAll3PcaBolusDuration.Text = "--"
                                    Case Else
                                        lblViewAll3PcaBolusCount.Text = BolusCount(ChannelIndex)
                                        lblViewAll3PcaBolusFlow.Text = Format(BolusAvgAvgFlow(ChannelIndex), FlowFormat)
                                        lblViewAll3PcaBolusVolume.Text = Format(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeFormat)
                                        lblViewAll3PcaBolusDuration.Text = Format((BolusTotalTime(ChannelIndex) / BolusCount(ChannelIndex)) / 1000.0, "0.00")
                                End Select
                            Case 3
                                If LastReading < 0 Then
                                    lblViewAll4PcaInstFlow.Text = Format(0, FlowFormat)
                                    lblViewAll4PcaSeconds.Text = Seconds2Time(0)
                                Else
                                    lblViewAll4PcaInstFlow.Text = Format(objReading.InstFlow, FlowFormat)
                                    lblViewAll4PcaSeconds.Text = Seconds2Time(objReading.Seconds)
                                End If
                                Select Case BolusCount(ChannelIndex)
                                    Case 0
                                        lblViewAll4PcaBolusCount.Text = "--"
                                        lblViewAll4PcaBolusFlow.Text = "--"
                                        lblViewAll4PcaBolusVolume.Text = "--"
                                        lblViewAll4PcaBolusDuration.Text = "--"
                                    Case Else
                                        lblViewAll4PcaBolusCount.Text = BolusCount(ChannelIndex)
                                        lblViewAll4PcaBolusFlow.Text = Format(BolusAvgAvgFlow(ChannelIndex), FlowFormat)
                                        lblViewAll4PcaBolusVolume.Text = Format(BolusTotalVolume(ChannelIndex) / BolusCount(ChannelIndex), VolumeFormat)
                                        lblViewAll4PcaBolusDuration.Text = Format((BolusTotalTime(ChannelIndex) / BolusCount(ChannelIndex)) / 1000.0, "0.00")
                                End Select
                        End Select
                        ' LastReading is recomputed from the entry's bucket, with the same value
                        ' as above. The volume passed to UpdateModuleTimes is rounded the same way
                        ' as in the flow branch.
                        LastReading = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                        If LastReading > -1 Then
                            UpdateModuleTimes(ChannelIndex, CInt(Channels(ChannelIndex).DataBucket(LastReading).Volume) \ 1)
                        End If

                        StepStatus(ChannelIndex) = StepStatusType.DoneWait
                    ' PCA responses are handled as in the flow branch, except that the PCA summary
                    ' panel is the one hidden.
                    Case StepStatusType.DoneWait
                        If StepResponse(ChannelIndex) <> StepResponseType.Waiting Then
                            Select Case ChannelIndex
                                Case 0
                                    pnlViewAll1Pca.Visible = False
                                    lblViewAll1Test.Text = CurrentLanguage.strIdle
                                Case 1
                                    pnlViewAll2Pca.Visible = False
                                    lblViewAll2Test.Text = CurrentLanguage.strIdle
                                Case 2
                                    pnlViewAll3Pca.Visible = False
                                    lblViewAll3Test.Text = CurrentLanguage.strIdle
                                Case 3
                                    pnlViewAll4Pca.Visible = False
                                    lblViewAll4Test.Text = CurrentLanguage.strIdle
                            End Select
                        End If
                        Select Case StepResponse(ChannelIndex)
                            Case StepResponseType.Waiting
                                Exit Sub
                            ' SameStep clears StepComplete and StepStopped so the entry runs
                            ' again, but leaves StepPassed as it was.
                            Case StepResponseType.SameStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = False
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped = False
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            Case StepResponseType.Done
                                cmdPcaStartStop.Enabled = True
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1
                                tabMain.TabPages(ChannelIndex).TitleColor = Color.White
                                Select Case ChannelIndex
                                    Case 0 : tmrCh1RunSequence.Enabled = False
                                    Case 1 : tmrCh2RunSequence.Enabled = False
                                    Case 2 : tmrCh3RunSequence.Enabled = False
                                    Case 3 : tmrCh4RunSequence.Enabled = False
                                End Select
                                StepStatus(ChannelIndex) = StepStatusType.Menu
                                ConfigurePcaPanel(ChannelIndex)
                                Exit Sub
                            Case StepResponseType.NextStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                If CurrentStep(ChannelIndex) + 1 <= Channels(ChannelIndex).CurrentSequence.Count - 1 Then
                                    CurrentStep(ChannelIndex) += 1
                                    StepStatus(ChannelIndex) = StepStatusType.Configuring
                                    lblConfiguringText1.Text = ConfiguringTestText
                                    pnlConfiguring.Visible = True
                                    pnlConfiguring.BringToFront()
                                    Me.Refresh()
                                Else
                                    ' StepStatus is set to AutoSeqResults before the jump, and the
                                    ' results block then sets the same value again.
                                    StepStatus(ChannelIndex) = StepStatusType.AutoSeqResults
                                    GoTo AutoSeqResults
                                End If
                            Case StepResponseType.PreviousStep
                                CurrentStep(ChannelIndex) -= 1
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            Case StepResponseType.Abort
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                GoTo AutoSeqResults
                        End Select
                End Select
            ' The occlusion branch tracks the highest pressure and the time it occurred in
            ' OccMaxPressure and OccMaxSeconds. A completed step is judged on pressure limits
            ' rather than on a band around a target.
            Case TestType.OccTest
                Select Case StepStatus(ChannelIndex)
                    Case StepStatusType.Configuring
                        ModuleError(ChannelIndex) = False
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            pnlOccTest.Visible = True
                            pnlOccTest.BringToFront()
                            lblConfiguringText1.Text = ConfiguringTestText
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                            Me.Refresh()
                        End If
                        Channels(ChannelIndex).CurrentMenu = MenuType.Occlusion
                        tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strOcclTest
                        Channels(ChannelIndex).Graph.Active = False
                        Select Case ChannelIndex
                            Case 0
                                pnlViewAll1Occ.Visible = True
                                pnlViewAll1Occ.BringToFront()
                                lblViewAll1Test.Text = CurrentLanguage.strOcclusionTest
                            Case 1
                                pnlViewAll2Occ.Visible = True
                                pnlViewAll2Occ.BringToFront()
                                lblViewAll2Test.Text = CurrentLanguage.strOcclusionTest
                            Case 2
                                pnlViewAll3Occ.Visible = True
                                pnlViewAll3Occ.BringToFront()
                                lblViewAll3Test.Text = CurrentLanguage.strOcclusionTest
                            Case 3
                                pnlViewAll4Occ.Visible = True
                                pnlViewAll4Occ.BringToFront()
                                lblViewAll4Test.Text = CurrentLanguage.strOcclusionTest
                        End Select
                        ' Reloading a finished occlusion entry restores its readings and stored
                        ' peak, then scans the readings again. The peak values are therefore
                        ' replaced by what the readings themselves give.
                        If Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete Or _
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped Then
                            pnlConfiguring.Visible = False
                            Channels(ChannelIndex).DataBucket = New List(Of Readings)(Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket)
                            OccMaxPressure(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).OccMaxPressure
                            OccMaxSeconds(ChannelIndex) = Channels(ChannelIndex).CurrentSequence(SequenceStep).OccMaxSeconds
                            ' With OccMaxPressure at 0, only a strictly positive pressure sets a
                            ' new peak, and the first reading at the highest pressure keeps its
                            ' Seconds. For example, pressures 3, 5, 5 at seconds 1, 2, 3 give a
                            ' peak of 5 at second 2. If no pressure is above 0, OccMaxSeconds
                            ' keeps the value loaded from the entry.
                            OccMaxPressure(ChannelIndex) = 0
                            datOccPressure(ChannelIndex).DataItems.Clear()
                            Dim objReading As Readings
                            Dim objDataItem As DataItem
                            For Each objReading In Channels(ChannelIndex).DataBucket
                                If objReading.Pressure > OccMaxPressure(ChannelIndex) Then
                                    OccMaxPressure(ChannelIndex) = objReading.Pressure
                                    OccMaxSeconds(ChannelIndex) = objReading.Seconds
                                End If
                                ' Chart points are multiplied by PressureMultiplier, while the
                                ' peak values are kept in raw reading units.
                                objDataItem = New DataItemLongFloat(objReading.Seconds, objReading.Pressure * PressureMultiplier)
                                datOccPressure(ChannelIndex).DataItems.Add(objDataItem)
                            Next objReading
                            If Not Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete Then
                                StepStatus(ChannelIndex) = StepStatusType.Stopped
                            Else
                                StepStatus(ChannelIndex) = StepStatusType.Completed
                            End If
                            Exit Sub
                        End If

                        ' A new occlusion run clears its data and prepares the occlusion graph
                        ' before building the channel's Settings from the entry.
                        ClearOccData(ChannelIndex)

                        ConfigureOccGraph(ChannelIndex)
                        Channels(ChannelIndex).Settings = New Settings(Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings)
                        pnlConfiguring.Visible = False
                        ' Build our configuration

                        ModuleWrite(ChannelIndex, "KEY:STOP" & vbCr, 100, 50)
                        ' This branch sends KEY:STOP before MODE:OCC. The module therefore
                        ' receives a stop, then the occlusion mode, then the back pressure
                        ' multiplied by 1000 as in the flow branch.
                        ModuleWrite(ChannelIndex, "MODE:OCC" & vbCr, 100, 50)
                        ModuleWrite(ChannelIndex, "CONF:BP " & Channels(ChannelIndex).Settings.Occ.OccBackPressure * 1000 & vbCr, 100, 50)

                        ' And go for it
                        Select Case Channels(ChannelIndex).Settings.Occ.OccStartCondition
                            Case StartConditionType.Automatic
                                ModuleWrite(ChannelIndex, "KEY:AUTO" & vbCr, 0, 50)

                            Case StartConditionType.Manual
                                ModuleWrite(ChannelIndex, "KEY:START" & vbCr, 0, 50)
                        End Select
                        Channels(ChannelIndex).Active = True
                        StepStatus(ChannelIndex) = StepStatusType.Running
                        StepResponse(ChannelIndex) = StepResponseType.Waiting
                        ConfigureOccPanel(ChannelIndex)
                    ' Running has no work in the occlusion branch, so a call in this state changes
                    ' nothing.
                    Case StepStatusType.Running
                    ' The same SYS:VER? poll as the other test branches decides whether the step
                    ' leaves ErrorDetected for Stopped.
                    Case StepStatusType.ErrorDetected
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            lblConfiguringText1.Text = CurrentLanguage.strModuleErrorDetected
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                        End If
                        Dim ModuleResponse As String
                        ' Is it still in an Error Mode?
                        ModuleResponse = ModuleWrite(ChannelIndex, "SYS:VER?" & vbCr, 0, 50)
                        If InStr(ModuleResponse, "7319") <> 0 Then
                            ' Yes it is still in Error Mode.
                            StepStatus(ChannelIndex) = StepStatusType.Stopped
                            If tabMain.SelectedTabIndex = ChannelIndex Then
                                pnlConfiguring.Visible = False
                            End If
                        End If
                    ' Besides the readings, the peak pressure and its time are written into the
                    ' entry for a later reload.
                    Case StepStatusType.Stopped, StepStatusType.Completed
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket = New List(Of Readings)(Channels(ChannelIndex).DataBucket)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).OccMaxPressure = OccMaxPressure(ChannelIndex)
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).OccMaxSeconds = OccMaxSeconds(ChannelIndex)
                        If StepStatus(ChannelIndex) = StepStatusType.Completed Then
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = True
                            tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strTestCompleted
                            tabMain.TabPages(ChannelIndex).TitleColor = Color.Green
                            ' The verdict uses MaxPressure of the last reading against
                            ' OccLowerLimit and OccUpperLimit, both inclusive. The comparison is
                            ' in raw reading units, without PressureMultiplier. An empty bucket
                            ' gives -1 here and fails without judging.
                            Dim FinalStep As Integer = Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket.Count - 1
                            ' With an OccLowerLimit of 10 and an OccUpperLimit of 20, a final
                            ' MaxPressure of 20 passes and 20.1 fails. OrElse stops at FinalStep <
                            ' 0, so an empty bucket is never indexed.
                            If FinalStep < 0 OrElse Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(FinalStep).MaxPressure > Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Occ.OccUpperLimit OrElse _
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket(FinalStep).MaxPressure < Channels(ChannelIndex).CurrentSequence(SequenceStep).Settings.Occ.OccLowerLimit Then
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                            Else
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = True
                            End If
                        Else
                            ' A stopped occlusion step is marked incomplete, keeps its previous
                            ' StepPassed, and shows strTestStopped in red.
                            Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = False
                            tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strTestStopped
                            tabMain.TabPages(ChannelIndex).TitleColor = Color.Red
                        End If
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped = Not Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete
                        ConfigureOccPanel(ChannelIndex)
                        ' With readings, each channel's occlusion summary shows the last pressure
                        ' and the peak pressure, both multiplied by PressureMultiplier, the time
                        ' of each, and the last volume. Without readings, the values show dashes
                        ' and both times show Seconds2Time(0).
                        Dim LastReading As Integer = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                        If LastReading > -1 Then
                            Dim objReading As Readings = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket(LastReading)
                            Select Case ChannelIndex
                                Case 0
                                    lblViewAll1OccPressure.Text = Format(objReading.Pressure * PressureMultiplier, PressureFormat)
                                    lblViewAll1OccSeconds.Text = Seconds2Time(objReading.Seconds)
                                    lblViewAll1OccPeakPressure.Text = Format(OccMaxPressure(ChannelIndex) * PressureMultiplier, PressureFormat)
                                    lblViewAll1OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(ChannelIndex))
                                    lblViewAll1OccVolume.Text = Format(objReading.Volume, VolumeFormat)
                                Case 1
                                    lblViewAll2OccPressure.Text = Format(objReading.Pressure * PressureMultiplier, PressureFormat)
                                    lblViewAll2OccSeconds.Text = Seconds2Time(objReading.Seconds)
                                    lblViewAll2OccPeakPressure.Text = Format(OccMaxPressure(ChannelIndex) * PressureMultiplier, PressureFormat)
                                    lblViewAll2OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(ChannelIndex))
                                    lblViewAll2OccVolume.Text = Format(objReading.Volume, VolumeFormat)
                                Case 2
                                    lblViewAll3OccPressure.Text = Format(objReading.Pressure * PressureMultiplier, PressureFormat)
                                    lblViewAll3OccSeconds.Text = Seconds2Time(objReading.Seconds)
                                    lblViewAll3OccPeakPressure.Text = Format(OccMaxPressure(ChannelIndex) * PressureMultiplier, PressureFormat)
                                    lblViewAll3OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(ChannelIndex))
                                    lblViewAll3OccVolume.Text = Format(objReading.Volume, VolumeFormat)
                                Case 3
                                    lblViewAll4OccPressure.Text = Format(objReading.Pressure * PressureMultiplier, PressureFormat)
                                    lblViewAll4OccSeconds.Text = Seconds2Time(objReading.Seconds)
                                    lblViewAll4OccPeakPressure.Text = Format(OccMaxPressure(ChannelIndex) * PressureMultiplier, PressureFormat)
                                    lblViewAll4OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(ChannelIndex))
                                    lblViewAll4OccVolume.Text = Format(objReading.Volume, VolumeFormat)
                            End Select
                        Else
                            Select Case ChannelIndex
                                Case 0
                                    lblViewAll1OccPressure.Text = "--"
                                    lblViewAll1OccSeconds.Text = Seconds2Time(0)
                                    lblViewAll1OccPeakPressure.Text = "--"
                                    lblViewAll1OccPeakSeconds.Text = Seconds2Time(0)
                                    lblViewAll1OccVolume.Text = "--"
                                Case 1
                                    lblViewAll2OccPressure.Text = "--"
                                    lblViewAll2OccSeconds.Text = Seconds2Time(0)
                                    lblViewAll2OccPeakPressure.Text = "--"
                                    lblViewAll2OccPeakSeconds.Text = Seconds2Time(0)
                                    lblViewAll2OccVolume.Text = "--"
                                Case 2
                                    lblViewAll3OccPressure.Text = "--"
                                    lblViewAll3OccSeconds.Text = Seconds2Time(0)
                                    lblViewAll3OccPeakPressure.Text = "--"
                                    lblViewAll3OccPeakSeconds.Text = Seconds2Time(0)
                                    lblViewAll3OccVolume.Text = "--"
                                Case 3
                                    lblViewAll4OccPressure.Text = "--"
                                    lblViewAll4OccSeconds.Text = Seconds2Time(0)
                                    lblViewAll4OccPeakPressure.Text = "--"
                                    lblViewAll4OccPeakSeconds.Text = Seconds2Time(0)
                                    lblViewAll4OccVolume.Text = "--"
                            End Select
                        End If
                        StepStatus(ChannelIndex) = StepStatusType.DoneWait
                    Case StepStatusType.DoneWait
                        If StepResponse(ChannelIndex) <> StepResponseType.Waiting Then
                            Select Case ChannelIndex
                                Case 0
                                    pnlViewAll1Occ.Visible = False
                                    lblViewAll1Test.Text = CurrentLanguage.strIdle
                                Case 1
                                    pnlViewAll2Occ.Visible = False
                                    lblViewAll2Test.Text = CurrentLanguage.strIdle
                                Case 2
                                    pnlViewAll3Occ.Visible = False
                                    lblViewAll3Test.Text = CurrentLanguage.strIdle
                                Case 3
                                    pnlViewAll4Occ.Visible = False
                                    lblViewAll4Test.Text = CurrentLanguage.strIdle
                            End Select
                        End If
                        Select Case StepResponse(ChannelIndex)
                            Case StepResponseType.Waiting
                                Exit Sub
                            ' SameStep here also resets StepPassed, unlike the flow and PCA
                            ' branches, so a rerun occlusion entry starts without a pass.
                            Case StepResponseType.SameStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = False
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = False
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepStopped = False
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            Case StepResponseType.Done
                                cmdOccStartStop.Enabled = True
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1
                                tabMain.TabPages(ChannelIndex).TitleColor = Color.White
                                Select Case ChannelIndex
                                    Case 0 : tmrCh1RunSequence.Enabled = False
                                    Case 1 : tmrCh2RunSequence.Enabled = False
                                    Case 2 : tmrCh3RunSequence.Enabled = False
                                    Case 3 : tmrCh4RunSequence.Enabled = False
                                End Select
                                StepStatus(ChannelIndex) = StepStatusType.Menu
                                ConfigureOccPanel(ChannelIndex)
                                Exit Sub
                            Case StepResponseType.NextStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                If CurrentStep(ChannelIndex) + 1 <= Channels(ChannelIndex).CurrentSequence.Count - 1 Then
                                    CurrentStep(ChannelIndex) += 1
                                    StepStatus(ChannelIndex) = StepStatusType.Configuring
                                    lblConfiguringText1.Text = ConfiguringTestText
                                    pnlConfiguring.Visible = True
                                    pnlConfiguring.BringToFront()
                                    Me.Refresh()
                                Else
                                    StepStatus(ChannelIndex) = StepStatusType.AutoSeqResults
                                    GoTo AutoSeqResults
                                End If
                            Case StepResponseType.PreviousStep
                                CurrentStep(ChannelIndex) -= 1
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            Case StepResponseType.Abort
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                GoTo AutoSeqResults
                        End Select
                End Select
            ' Cleaning is a single pump run with no verdict and no DoneWait. Configuring starts
            ' the pump; Stopped or Completed stores the readings, updates the module's run and
            ' clean times, and returns the channel to Menu with its timer disabled.
            Case TestType.Cleaning
                Select Case StepStatus(ChannelIndex)
                    Case StepStatusType.Configuring
                        ' On entry, cleaning does not set CurrentMenu, clear ModuleError or reset
                        ' StepResponse, which the test branches all do.
                        tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strClean
                        Channels(ChannelIndex).Graph.Active = False
                        Select Case ChannelIndex
                            Case 0
                                pnlViewAll1Cleaning.Visible = True
                                pnlViewAll1Cleaning.BringToFront()
                                lblViewAll1Test.Text = CurrentLanguage.strCleaning
                            Case 1
                                pnlViewAll2Cleaning.Visible = True
                                pnlViewAll2Cleaning.BringToFront()
                                lblViewAll2Test.Text = CurrentLanguage.strCleaning
                            Case 2
                                pnlViewAll3Cleaning.Visible = True
                                pnlViewAll3Cleaning.BringToFront()
                                lblViewAll3Test.Text = CurrentLanguage.strCleaning
                            Case 3
                                pnlViewAll4Cleaning.Visible = True
                                pnlViewAll4Cleaning.BringToFront()
                                lblViewAll4Test.Text = CurrentLanguage.strCleaning
                        End Select
                        pnlConfiguring.Visible = False
                        ' The channel's LastSecond restarts at 0 before the pump commands are
                        ' sent.
                        LastSecond(ChannelIndex) = 0
                        ModuleWrite(ChannelIndex, "MODE:PUMP" & vbCr, 100, 50)             '// <pump type>: PUMP
                        ModuleWrite(ChannelIndex, "CONF:PUMP 50%0 " & vbCr, 100, 50)       ' Add default final state (0)
                        ' The pump is always started with KEY:START, because cleaning has no
                        ' start-condition setting to choose between keys.
                        ModuleWrite(ChannelIndex, "KEY:START" & vbCr, 0, 50)
                        Channels(ChannelIndex).Active = True
                        StepStatus(ChannelIndex) = StepStatusType.Running

                        ConfigureCleaningPanel(ChannelIndex)
                    Case StepStatusType.Running
                    ' A cleaning step in error is polled like the test branches. The Exit Sub at
                    ' the end of this case ends the call just as falling out of the Select would.
                    Case StepStatusType.ErrorDetected
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            lblConfiguringText1.Text = CurrentLanguage.strModuleErrorDetected
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                        End If
                        Dim ModuleResponse As String
                        ' Is it still in an Error Mode?
                        ModuleResponse = ModuleWrite(ChannelIndex, "SYS:VER?" & vbCr, 0, 50)
                        If InStr(ModuleResponse, "7319") <> 0 Then
                            ' Yes it is still in Error Mode.
                            StepStatus(ChannelIndex) = StepStatusType.Stopped
                            If tabMain.SelectedTabIndex = ChannelIndex Then
                                pnlConfiguring.Visible = False
                            End If
                        End If
                        Exit Sub

                    ' Finishing a cleaning run stores the readings and idles the channel before
                    ' the module's counters are updated.
                    Case StepStatusType.Stopped, StepStatusType.Completed
                        Channels(ChannelIndex).CurrentSequence(SequenceStep).DataBucket = New List(Of Readings)(Channels(ChannelIndex).DataBucket)
                        IdleChannel(ChannelIndex)
                        tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1
                        Dim LastReading As Integer = Channels(ChannelIndex).CurrentSequence(CurrentStep(ChannelIndex)).DataBucket.Count - 1
                        If LastReading > -1 Then
                            ' Run time grows by the whole minutes in the last reading's Seconds.
                            ' The \ operator truncates, so 150 seconds adds 2 and 59 seconds adds
                            ' 0.
                            Channels(ChannelIndex).ModuleInfo.RunTime += Channels(ChannelIndex).DataBucket(LastReading).Seconds \ 60
                            ' A completed cleaning resets CleanTime to 0, while a stopped one adds
                            ' its minutes, so partial cleans accumulate until one completes. With
                            ' no readings, neither counter changes, but both are still sent below.
                            If StepStatus(ChannelIndex) = StepStatusType.Completed Then
                                Channels(ChannelIndex).ModuleInfo.CleanTime = 0
                            Else
                                Channels(ChannelIndex).ModuleInfo.CleanTime += Channels(ChannelIndex).DataBucket(LastReading).Seconds \ 60
                            End If
                        End If

                        ' RunTime and CleanTime are sent to the module with SYS:ODM and SYS:LC on
                        ' every finish, whether or not they changed.
                        ModuleWrite(ChannelIndex, "SYS:ODM " & Channels(ChannelIndex).ModuleInfo.RunTime & vbCr, 200, 100)
                        ModuleWrite(ChannelIndex, "SYS:LC " & Channels(ChannelIndex).ModuleInfo.CleanTime & vbCr, 100, 200)

                        ConfigureCleaningPanel(ChannelIndex)
                        ' There is no DoneWait here: the channel goes straight back to Menu, and
                        ' its timer is disabled in the same call.
                        StepStatus(ChannelIndex) = StepStatusType.Menu
                        Select Case ChannelIndex
                            Case 0 : tmrCh1RunSequence.Enabled = False
                            Case 1 : tmrCh2RunSequence.Enabled = False
                            Case 2 : tmrCh3RunSequence.Enabled = False
                            Case 3 : tmrCh4RunSequence.Enabled = False
                        End Select
                        Exit Sub
                End Select
            ' An instructions step sends nothing to the module. Configuring shows the instructions
            ' panel and moves straight to DoneWait, where the operator's pass or fail choice
            ' becomes the step result.
            Case TestType.Instructions
                Select Case StepStatus(ChannelIndex)
                    Case StepStatusType.Configuring
                        If tabMain.SelectedTabIndex = ChannelIndex Then
                            pnlInstrTest.Visible = True
                            pnlInstrTest.BringToFront()
                            lblConfiguringText1.Text = ConfiguringTestText
                            pnlConfiguring.Visible = True
                            pnlConfiguring.BringToFront()
                            Me.Refresh()
                        End If
                        Channels(ChannelIndex).CurrentMenu = MenuType.Instructions
                        tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1 & " " & CurrentLanguage.strInstructions
                        Channels(ChannelIndex).Graph.Active = False
                        pnlConfiguring.Visible = False
                        ConfigureInstrPanel(ChannelIndex)
                        ' StepResponse is reset to Waiting as the step enters DoneWait, so the
                        ' next call waits for a fresh response.
                        StepStatus(ChannelIndex) = StepStatusType.DoneWait
                        StepResponse(ChannelIndex) = StepResponseType.Waiting
                    Case StepStatusType.DoneWait
                        Select Case StepResponse(ChannelIndex)
                            Case StepResponseType.Waiting
                                Exit Sub
                            Case StepResponseType.SameStep
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            Case StepResponseType.NextStep
                                ' NextStep needs either the pass or the fail option checked. If
                                ' neither is, a message is shown, the response goes back to
                                ' Waiting and the step stays in DoneWait. Otherwise the entry is
                                ' marked complete, and StepPassed copies the pass option before
                                ' the index moves on.
                                If optInstrFailed.Checked = False And optInstrPassed.Checked = False Then
                                    ShowMessage("", CurrentLanguage.strPleaseSelectPassorFail, MessageBoxType.Ok)
                                    StepResponse(ChannelIndex) = StepResponseType.Waiting
                                    Exit Sub
                                End If
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepComplete = True
                                Channels(ChannelIndex).CurrentSequence(SequenceStep).StepPassed = optInstrPassed.Checked
                                ' From the last entry, NextStep goes to the results block after
                                ' the result has been recorded, so the final instruction's verdict
                                ' is kept.
                                If CurrentStep(ChannelIndex) + 1 <= Channels(ChannelIndex).CurrentSequence.Count - 1 Then
                                    CurrentStep(ChannelIndex) += 1
                                    StepResponse(ChannelIndex) = StepResponseType.Waiting
                                    StepStatus(ChannelIndex) = StepStatusType.Configuring
                                    lblConfiguringText1.Text = ConfiguringTestText
                                    pnlConfiguring.Visible = True
                                    pnlConfiguring.BringToFront()
                                    Me.Refresh()
                                Else
                                    StepStatus(ChannelIndex) = StepStatusType.AutoSeqResults
                                    GoTo AutoSeqResults
                                End If
                            ' PreviousStep returns to the earlier entry without recording any
                            ' result for this one.
                            Case StepResponseType.PreviousStep
                                CurrentStep(ChannelIndex) -= 1
                                StepStatus(ChannelIndex) = StepStatusType.Configuring
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                lblConfiguringText1.Text = ConfiguringTestText
                                pnlConfiguring.Visible = True
                                pnlConfiguring.BringToFront()
                                Me.Refresh()
                            Case StepResponseType.Abort
                                StepResponse(ChannelIndex) = StepResponseType.Waiting
                                GoTo AutoSeqResults
                        End Select
                End Select
        End Select
        ' Every branch that finishes normally ends here, so only an explicit GoTo reaches the
        ' results block below.
        Exit Sub


' Every route to the results panel passes through this label: NextStep past the last entry, or
' Abort, from any test branch. It disables the channel's RunSequence timer, sets CurrentMenu and
' StepStatus to the results state, prepares the results panel and reconfigures the tabs.
AutoSeqResults:
        Select Case ChannelIndex
            Case 0 : tmrCh1RunSequence.Enabled = False
            Case 1 : tmrCh2RunSequence.Enabled = False
            Case 2 : tmrCh3RunSequence.Enabled = False
            Case 3 : tmrCh4RunSequence.Enabled = False
        End Select
        Channels(ChannelIndex).CurrentMenu = MenuType.ASResults
        StepStatus(ChannelIndex) = StepStatusType.AutoSeqResults
        ConfigureAsResultsPanel(ChannelIndex)
        ' pnlASResults is a single shared panel, and it is shown and brought to the front even
        ' when another channel's tab is selected.
        pnlASResults.Visible = True
        pnlASResults.BringToFront()
        ConfigureTabs()
    End Sub

End Class
