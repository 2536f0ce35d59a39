' Refreshes the flow test screen of the main form for one channel, and only when that channel's
' tab is the one being shown. ConfigureFlowPanel reads the channel's shared state (Channels,
' CurrentStep, StepStatus and ModuleError) and from it sets the text, colour and visibility of the
' flow buttons and of the data, graph and done panels. A channel that is running gets the live
' layout, with either the graph or the data panel in front. An idle channel gets a layout chosen
' by its step status: the setup menu, or a done panel filled from the last data bucket of the
' current step, with a pass/fail verdict worked out against the step's limits. The status label
' and the "Step n/m" title are set last, then the form is repainted.
Option Strict Off
Option Explicit On
Imports EvreRex
Imports EvreRex.ControlExtensions
Imports System.Drawing
Imports System.io
Imports System.Runtime.InteropServices.Marshal
Imports System.Text.RegularExpressions
Imports System.Environment
Imports Microsoft.VisualBasic
Imports OpenNETCF.Net
Imports System.Net.Mail
Imports System.Math
Imports GARSALIX.Components.PDF4NET
Imports GARSALIX.Components.PDF4NET.PageLayout
Imports GARSALIX.Components.PDF4NET.Graphics
Imports GARSALIX.Components.PDF4NET.Graphics.Fonts
Imports System.Windows.Forms.Control
Imports OpenNETCF.Windows.Forms
Imports System.data
Imports System.data.SqlServerCe
Imports System.Net.Sockets
Imports System.Windows.FORMS
Imports System.Windows.Forms.Form
Imports System.Threading.Timer
Imports System.Runtime.CompilerServices.ExtensionAttribute
Imports System.Guid
Imports System.Linq
Imports System.character
Imports LanguagePack
Imports Newtonsoft.Json
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Flow 1/27/2016 "
    ''' <summary>
    ''' Changes only control properties and calls ConfigureFlowGraph and InitFlowMenu; it writes
    ''' nothing back to Channels, so calling it again with unchanged state gives the same screen.
    ''' The limit strings are assigned from Single arithmetic, and Option Strict Off lets those
    ''' numbers convert to text when they are stored.
    ''' </summary>
    Private Sub ConfigureFlowPanel(ByVal ChannelIndex As Integer)
        ' HighLimit and LowLimit hold the numeric bounds used for the verdict, while UpperLimit
        ' and LowerLimit below hold the same bounds as text for the message label.
        Dim LowLimit As Single, HighLimit As Single
        Dim LimitParameter As String, LimitUnits As String, CurrentParameter As String
        Dim BucketIndex As Integer, DataBucketIndex As Integer
        Dim UpperLimit As String, LowerLimit As String, PassFail As String

        '''''If the channel combo does not match the input just return
        If ChannelIndex <> tabMain.SelectedTabIndex Then
            ' A call for a channel whose tab is not selected does nothing, so the shared flow
            ' controls always reflect the visible channel.
            Exit Sub
        End If

        'Index of the selected sequence step
        BucketIndex = CurrentStep(ChannelIndex)

        ' An active channel gets the live layout. The Back button is disabled and the Start button
        ' is relabelled Stop, so the user can only stop the test or toggle the graph while it
        ' runs.
        If Channels(ChannelIndex).Active = True Then
            cmdFlowStartStop.Text = CurrentLanguage.strStop
            cmdFlowStartStop.Visible = True
            cmdFlowBack.Enabled = False
            cmdFlowGraph.Visible = True
            cmdFlowSaveTest.Visible = False

            ' The graph and data panels take turns: only one is visible and brought to the front.
            ' The graph button's caption names the action it will perform next, so it reads Hide
            ' while the graph is shown.
            If Channels(ChannelIndex).Graph.Active = True Then
                cmdFlowGraph.Text = CurrentLanguage.strHideGraph
                pnlFlowData.Visible = False

                ' The graph is configured before its panel is made visible, so it appears already
                ' set up for this channel.
                ConfigureFlowGraph(ChannelIndex)
                pnlFlowGraph.Visible = True
                pnlFlowGraph.BringToFront()

            Else
                cmdFlowGraph.Text = CurrentLanguage.strShowGraph
                pnlFlowGraph.Visible = False
                pnlFlowData.Visible = True
                pnlFlowData.BringToFront()
                ' The percent error label names the parameter the channel's limits are based on.
                ' An unknown parameter value shows the literal text NULL inside the brackets.
                Select Case Channels(ChannelIndex).Settings.Flow.FlowLimitParameter
                    Case Is = LimitParameterType.AverageFlow
                        CurrentParameter = CurrentLanguage.strAvgFlow
                    Case Is = LimitParameterType.InstantFlow
                        CurrentParameter = CurrentLanguage.strInstFlow
                    Case Is = LimitParameterType.Volume
                        CurrentParameter = CurrentLanguage.strVolume
                    Case Else
                        CurrentParameter = "NULL"
                End Select
                lblFlowPercentErrorParam.Text = "Err (" & CurrentParameter & "):"

            End If

            ' In flow meter mode there are no limits to compare against, so the percent error
            ' value, its caption and TLabel16 are hidden together.
            If Channels(ChannelIndex).Settings.Flow.FlowMeterMode = True Then
                lblFlowPercentErrorParam.Visible = False
                lblFlowPercentError.Visible = False
                TLabel16.Visible = False
            Else
                lblFlowPercentErrorParam.Visible = True
                lblFlowPercentError.Visible = True
                TLabel16.Visible = True
            End If

            ' A single test has no sequence, so the step title is hidden. Otherwise the title is
            ' brought in front of any panels shown above.
            If Channels(ChannelIndex).SingleTest = True Then
                lblFlowTitle.Visible = False
            Else
                lblFlowTitle.Visible = True
                lblFlowTitle.BringToFront()
            End If

        Else     'It is OK to change channels
            ' An idle channel's layout depends on its step status. Running, or any status not
            ' listed here, falls to the empty Case Else, which leaves the controls as they are.
            Select Case StepStatus(ChannelIndex)
                Case StepStatusType.Menu
                    cmdFlowStartStop.Text = CurrentLanguage.strStart
                    cmdFlowStartStop.Enabled = True
                    cmdFlowStartStop.Visible = True
                    cmdFlowGraph.Visible = False
                    cmdFlowSaveTest.Visible = True
                    cmdFlowBack.Enabled = True
                    pnlFlowData.Visible = False
                    pnlFlowGraph.Visible = False
                    pnlFlowDone.Visible = False
                    ' The menu state hides all three result panels and the step title before
                    ' InitFlowMenu runs, so only the setup menu and the Start, Save Test and Back
                    ' buttons remain.
                    InitFlowMenu()
                    lblFlowTitle.Visible = False
                Case StepStatusType.Stopped, StepStatusType.Completed, StepStatusType.DoneWait
                    ' Unlike the active branch, ConfigureFlowGraph is called in both cases here,
                    ' so the graph is set up even while it stays hidden and shows no lag when the
                    ' user reveals it.
                    If Channels(ChannelIndex).Graph.Active = True Then
                        cmdFlowGraph.Text = CurrentLanguage.strHideGraph
                        pnlFlowDone.Visible = False
                        pnlFlowGraph.Visible = True
                        pnlFlowGraph.BringToFront()
                    Else
                        cmdFlowGraph.Text = CurrentLanguage.strShowGraph
                        pnlFlowGraph.Visible = False
                    End If

                    ConfigureFlowGraph(ChannelIndex)

                    ' The two branches split on whether the current step finished. An unfinished
                    ' step always shows a red Test Incomplete verdict with no limit comparison. A
                    ' finished step goes on to work out the pass/fail message.
                    If (Channels(ChannelIndex).CurrentSequence(BucketIndex).StepComplete = False) Then
                        cmdFlowStartStop.Text = CurrentLanguage.strStart
                        cmdFlowGraph.Visible = True
                        cmdFlowSaveTest.Visible = False
                        pnlFlowData.Visible = False
                        lblFlowTestPassFail.Text = CurrentLanguage.strTestIncomplete
                        lblFlowTestPassFail.ForeColor = Color.Red
                        lblFlowTestPassFail.Visible = True

                        ' A module error reported for the channel is shown as the red fail
                        ' message, which explains why the step did not complete.
                        If (ModuleError(ChannelIndex) = True) Then
                            lblFlowTestFailMsg.Visible = True
                            lblFlowTestFailMsg.Text = CurrentLanguage.strModuleErrorDetected
                            lblFlowTestFailMsg.ForeColor = Color.Red
                        Else
                            lblFlowTestFailMsg.Visible = False
                        End If

                        ' Next Step stays disabled until the step completes. Back is enabled only
                        ' for a single test, because a sequence is left through Abort instead.
                        cmdFlowNextStep.Enabled = False
                        If Channels(ChannelIndex).SingleTest = True Then
                            cmdFlowBack.Enabled = True
                        Else
                            cmdFlowBack.Enabled = False
                        End If
                        ' DataBucketIndex points to the newest sample of the step. An empty bucket
                        ' list gives -1, which selects the placeholder branch below.
                        DataBucketIndex = Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket.Count - 1
                        ' With no data, every figure on the done and graph panels is reset to a
                        ' dash or zero placeholder, so values from an earlier step are not left on
                        ' screen.
                        If DataBucketIndex < 0 Then
                            'No data acquired
                            lblFlowDonePercentError.Text = "--"
                            lblFlowDoneSeconds.Text = "00:00:00"
                            lblFlowDoneVolume.Text = "0.0"
                            lblFlowDoneWeightMeas.Text = "0.0"
                            lblFlowDoneAvgFlow.Text = "0.0"
                            lblFlowDoneMaxInstFlow.Text = "---"
                            lblFlowDoneMinInstFlow.Text = "---"

                            lblFlowGraphAvgFlow.Text = "0.0"
                            lblFlowGraphInstFlow.Text = "--"
                            lblFlowGraphPercentError.Text = "--"
                            lblFlowGraphSeconds.Text = "00:00:00"
                        Else
                            lblFlowDoneSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Seconds)
                            lblFlowDoneVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Volume, VolumeFormat)

                            ' The measured weight is the volume scaled by
                            ' FrameProfile.DensityMultiplier and shown with the volume format. For
                            ' example, a volume of 10.0 with a multiplier of 1.2 displays as 12.0.
                            lblFlowDoneWeightMeas.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Volume * FrameProfile.DensityMultiplier, VolumeFormat)
                            lblFlowDoneAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow, FlowFormat)
                            lblFlowDoneAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow, FlowFormat)

                            ' Samples shorter than 10 seconds show dashes for maximum and minimum
                            ' instantaneous flow instead of their stored values; a 9-second bucket
                            ' shows "---" and a 10-second one shows the numbers.
                            If (Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Seconds < 10) Then
                                lblFlowDoneMaxInstFlow.Text = "---"
                                lblFlowDoneMinInstFlow.Text = "---"

                            Else
                                lblFlowDoneMaxInstFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).MaxInstFlow, FlowFormat)
                                lblFlowDoneMinInstFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).MinInstFlow, FlowFormat)
                            End If
                            lblFlowGraphAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow, FlowFormat)
                            ' No instantaneous flow is shown once a step has stopped, so the
                            ' graph's live flow label is always reset to dashes here.
                            lblFlowGraphInstFlow.Text = "--"
                            ' A percent error that is NaN or infinite is shown as dashes on both
                            ' the done and graph panels instead of being formatted; a finite value
                            ' uses PercentErrorFormat on both.
                            If Single.IsNaN(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError) = True OrElse Single.IsInfinity(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError) = True OrElse Single.IsNegativeInfinity(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError) = True Then
                                lblFlowGraphPercentError.Text = "--"
                                lblFlowDonePercentError.Text = "--"
                            Else
                                lblFlowGraphPercentError.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError, PercentErrorFormat)
                                lblFlowDonePercentError.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError, PercentErrorFormat)
                            End If

                            lblFlowGraphSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Seconds)
                        End If 'If DataBucketIndex >= 0

                        ' Single tests offer Save Data and hide the step navigation, while
                        ' sequences offer Previous, Next and Abort. Start/Stop is hidden in both
                        ' cases because the step has ended.
                        If Channels(ChannelIndex).SingleTest = True Then
                            cmdFlowPrevStep.Visible = False
                            cmdFlowNextStep.Visible = False
                            cmdFlowAbort.Visible = False
                            cmdFlowSaveData.Visible = True
                            cmdFlowStartStop.Visible = False
                        Else
                            cmdFlowPrevStep.Visible = True
                            cmdFlowNextStep.Visible = True
                            cmdFlowAbort.Visible = True
                            cmdFlowSaveData.Visible = False
                            cmdFlowStartStop.Visible = False
                        End If

                        ' The done panel is refreshed before it is shown, so its labels paint with
                        ' the values that were just set.
                        pnlFlowDone.Refresh()
                        pnlFlowDone.Visible = True
                    Else    'StepComplete = True
                        ' This branch handles a completed step. Unlike the incomplete branch, it
                        ' enables Next Step so a sequence can move on.
                        cmdFlowStartStop.Text = CurrentLanguage.strStart
                        cmdFlowGraph.Visible = True
                        cmdFlowSaveTest.Visible = False
                        pnlFlowData.Visible = False
                        lblFlowTestPassFail.Text = CurrentLanguage.strTestCompleted
                        cmdFlowNextStep.Enabled = True
                        If Channels(ChannelIndex).SingleTest = True Then
                            cmdFlowBack.Enabled = True
                        Else
                            cmdFlowBack.Enabled = False
                        End If

                        ' This branch reads the newest bucket directly, with no empty-list check
                        ' like the one in the incomplete branch, so it relies on a completed step
                        ' holding at least one sample.
                        DataBucketIndex = Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket.Count - 1
                        lblFlowDoneAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow, FlowFormat)
                        ' The same 10-second rule as above decides whether the maximum and minimum
                        ' instantaneous flow are shown or replaced by dashes.
                        If Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Seconds < 10 Then
                            lblFlowDoneMaxInstFlow.Text = "---"
                            lblFlowDoneMinInstFlow.Text = "---"
                        Else
                            lblFlowDoneMaxInstFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).MaxInstFlow, FlowFormat)

                            lblFlowDoneMinInstFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).MinInstFlow, FlowFormat)

                        End If

                        lblFlowDoneSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Seconds)
                        lblFlowDoneVolume.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Volume, VolumeFormat)

                        lblFlowDoneWeightMeas.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Volume * FrameProfile.DensityMultiplier, VolumeFormat)
                        lblFlowGraphAvgFlow.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow, FlowFormat)
                        lblFlowGraphInstFlow.Text = "--"
                        ' NaN or infinite percent errors again show dashes on both panels; any
                        ' finite value is formatted the same way on both.
                        If Single.IsNaN(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError) = True OrElse Single.IsInfinity(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError) = True OrElse Single.IsNegativeInfinity(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError) = True Then
                            lblFlowGraphPercentError.Text = "--"
                            lblFlowDonePercentError.Text = "--"
                        Else
                            lblFlowGraphPercentError.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError, PercentErrorFormat)
                            lblFlowDonePercentError.Text = Format(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).PercentError, PercentErrorFormat)
                        End If
                        lblFlowGraphSeconds.Text = Seconds2Time(Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Seconds)

                        ' The button layout is the same as for an incomplete step: Save Data for a
                        ' single test, step navigation for a sequence, and Start/Stop hidden
                        ' either way.
                        If Channels(ChannelIndex).SingleTest = True Then
                            cmdFlowPrevStep.Visible = False
                            cmdFlowNextStep.Visible = False
                            cmdFlowAbort.Visible = False
                            cmdFlowSaveData.Visible = True

                            cmdFlowStartStop.Visible = False
                        Else
                            cmdFlowPrevStep.Visible = True
                            cmdFlowNextStep.Visible = True
                            cmdFlowAbort.Visible = True
                            cmdFlowSaveData.Visible = False

                            cmdFlowStartStop.Visible = False
                        End If

                        ' The verdict uses the step's own Settings. The percent error caption
                        ' below uses the channel's Settings instead, so the two can name different
                        ' parameters if they disagree.
                        Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitParameter
                            Case Is = LimitParameterType.AverageFlow
                                Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitType
                                    ' Percent limits scale the target rate. With FlowFlowRate 100,
                                    ' FlowLimitUpper 5 and FlowLimitLower 10, the bounds are
                                    ' 100*1.05 = 105 and 100*0.90 = 90. Value limits add and
                                    ' subtract instead, giving 105 and 90 for the same numbers.
                                    Case Is = LimitThresholdType.Percent
                                        HighLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 + (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper / 100))
                                        LowLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 - (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower / 100))
                                    Case Is = LimitThresholdType.Value
                                        HighLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate + Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper
                                        LowLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate - Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower
                                End Select
                                ' Only values strictly outside the bounds are above or below the
                                ' limits, so a value equal to a bound counts as within. With
                                ' bounds 90 and 105, 105 is within and 105.1 is above.
                                If Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow > HighLimit Then
                                    PassFail = CurrentLanguage.strAboveTestLimits
                                ElseIf Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).AvgFlow < LowLimit Then
                                    PassFail = CurrentLanguage.strBelowTestLimits
                                Else
                                    PassFail = CurrentLanguage.strWithinTestLimits
                                End If

                                'Set upper and lower limit values
                                Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitType
                                    Case Is = LimitThresholdType.Percent
                                        UpperLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 + (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper / 100))
                                        LowerLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 - (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower / 100))
                                    Case Is = LimitThresholdType.Value
                                        UpperLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate + Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper
                                        LowerLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate - Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower
                                End Select

                                LimitUnits = "mL/hr"
                                LimitParameter = CurrentLanguage.strAverageFlow

                            Case Is = LimitParameterType.InstantFlow
                                Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitType
                                    Case Is = LimitThresholdType.Percent
                                        HighLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 + (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper / 100))
                                        LowLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 - (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower / 100))
                                    Case Is = LimitThresholdType.Value
                                        HighLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate + Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper
                                        LowLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate - Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower
                                End Select
                                ' Instant flow mode compares the newest bucket's InstFlow against
                                ' bounds built from FlowFlowRate in the same way as average flow
                                ' mode.
                                If Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).InstFlow > HighLimit Then
                                    PassFail = CurrentLanguage.strAboveTestLimits
                                ElseIf Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).InstFlow < LowLimit Then
                                    PassFail = CurrentLanguage.strBelowTestLimits
                                Else
                                    PassFail = CurrentLanguage.strWithinTestLimits
                                End If

                                'Set upper and lower limit values
                                Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitType
                                    Case Is = LimitThresholdType.Percent
                                        UpperLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 + (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper / 100))
                                        LowerLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate * (1 - (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower / 100))
                                    Case Is = LimitThresholdType.Value
                                        UpperLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate + Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper
                                        LowerLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowFlowRate - Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower
                                End Select

                                LimitUnits = "mL/hr"
                                LimitParameter = CurrentLanguage.strInstantaneousFlow

                            Case Is = LimitParameterType.Volume
                                Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitType
                                    ' Volume limits are based on FlowVolumeTBI instead of the flow
                                    ' rate. For example, a value of 50 with 2 percent limits both
                                    ' ways gives bounds 51 and 49, and the unit is mL.
                                    Case Is = LimitThresholdType.Percent
                                        HighLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI * (1 + (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper / 100))
                                        LowLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI * (1 - (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower / 100))
                                    Case Is = LimitThresholdType.Value
                                        HighLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI + Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper
                                        LowLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI - Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower
                                End Select
                                ' A volume is judged the same way: only a reading strictly above
                                ' 51 or below 49 in the example above falls outside the limits.
                                If Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Volume > HighLimit Then
                                    PassFail = CurrentLanguage.strAboveTestLimits
                                ElseIf Channels(ChannelIndex).CurrentSequence(BucketIndex).DataBucket(DataBucketIndex).Volume < LowLimit Then
                                    PassFail = CurrentLanguage.strBelowTestLimits
                                Else
                                    PassFail = CurrentLanguage.strWithinTestLimits
                                End If

                                'Set upper and lower limit values
                                Select Case Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitType
                                    Case Is = LimitThresholdType.Percent
                                        UpperLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI * (1 + (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper / 100))
                                        LowerLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI * (1 - (Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower / 100))
                                    Case Is = LimitThresholdType.Value
                                        UpperLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI + Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitUpper
                                        LowerLimit = Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowVolumeTBI - Channels(ChannelIndex).CurrentSequence(BucketIndex).Settings.Flow.FlowLimitLower
                                End Select

                                LimitUnits = "mL"
                                LimitParameter = CurrentLanguage.strVolume

                            ' An unrecognised limit parameter fills every message part with the
                            ' literal text NULL, so the message still builds without error.
                            Case Else
                                PassFail = "NULL"
                                UpperLimit = "NULL"
                                LowerLimit = "NULL"
                                LimitUnits = "NULL"
                                LimitParameter = "NULL"
                        End Select
                        ' Outside flow meter mode the verdict and percent error are shown. In
                        ' meter mode all of them, including TLabel26, are hidden because no limits
                        ' apply.
                        If Channels(ChannelIndex).Settings.Flow.FlowMeterMode = False Then
                            If Channels(ChannelIndex).CurrentSequence(BucketIndex).StepComplete = True Then
                                ' The headline follows the step's stored StepPassed flag, while
                                ' the message text comes from the comparison above. Both are green
                                ' on a pass and red on a fail.
                                If (Channels(ChannelIndex).CurrentSequence(BucketIndex).StepPassed = True) Then
                                    lblFlowTestPassFail.Visible = True
                                    lblFlowTestPassFail.Text = CurrentLanguage.strTestPassed
                                    lblFlowTestPassFail.ForeColor = Color.Green

                                    lblFlowTestFailMsg.Visible = True
                                    ' The message reads as parameter, verdict, bounds in brackets,
                                    ' then units, for example "Average Flow Within Test Limits
                                    ' (90-105) mL/hr".
                                    lblFlowTestFailMsg.Text = LimitParameter & " " & PassFail & " (" & LowerLimit & "-" & UpperLimit & ") " & LimitUnits
                                    lblFlowTestFailMsg.ForeColor = Color.Green
                                Else
                                    lblFlowTestPassFail.Visible = True
                                    lblFlowTestPassFail.Text = CurrentLanguage.strTestFailed
                                    lblFlowTestPassFail.ForeColor = Color.Red

                                    lblFlowTestFailMsg.Visible = True
                                    lblFlowTestFailMsg.Text = LimitParameter & " " & PassFail & " (" & LowerLimit & "-" & UpperLimit & ") " & LimitUnits
                                    lblFlowTestFailMsg.ForeColor = Color.Red
                                End If
                            Else
                                lblFlowTestPassFail.Visible = True
                                lblFlowTestPassFail.Text = CurrentLanguage.strTestIncomplete
                                lblFlowTestPassFail.ForeColor = Color.Red

                                lblFlowTestFailMsg.Visible = False

                            End If

                            lblFlowDonePercentError.Visible = True
                            lblFlowDonePercentErrorParam.Visible = True
                            TLabel26.Visible = True
                            lblFlowGraphPercentError.Visible = True
                            lblFlowGraphPercentErrorParam.Visible = True

                        Else
                            lblFlowTestPassFail.Visible = False
                            lblFlowTestFailMsg.Visible = False
                            lblFlowDonePercentError.Visible = False
                            lblFlowDonePercentErrorParam.Visible = False
                            TLabel26.Visible = False
                            lblFlowGraphPercentError.Visible = False
                            lblFlowGraphPercentErrorParam.Visible = False
                        End If

                        ' The done panel is shown only after all of its labels have been filled
                        ' in.
                        pnlFlowDone.Visible = True
                    End If


                    ' The percent error caption on the done panel is set in every stopped or
                    ' completed case, using the channel's limit parameter as in the active branch.
                    Select Case Channels(ChannelIndex).Settings.Flow.FlowLimitParameter
                        Case Is = LimitParameterType.AverageFlow
                            CurrentParameter = CurrentLanguage.strAvgFlow
                        Case Is = LimitParameterType.InstantFlow
                            CurrentParameter = CurrentLanguage.strInstFlow
                        Case Is = LimitParameterType.Volume
                            CurrentParameter = CurrentLanguage.strVolume
                        Case Else
                            CurrentParameter = "NULL"
                    End Select
                    lblFlowDonePercentErrorParam.Text = "Err (" & CurrentParameter & "):"

                    ' The step title follows the same rule as in the active branch: hidden for a
                    ' single test, brought to the front for a sequence.
                    If Channels(ChannelIndex).SingleTest = True Then
                        lblFlowTitle.Visible = False
                    Else
                        lblFlowTitle.Visible = True
                        lblFlowTitle.BringToFront()
                    End If

                Case Else
            End Select
        End If


        ' The name of the loaded flow test template is shown whatever the channel's state,
        ' including for an inactive tab refresh that reaches this point.
        lblFlowTestTemplate.Text = Channels(ChannelIndex).FlowTestTemplateFilename

        ' The status label gets a text and colour for each state: blue Complete, orange Setup,
        ' green Running and red Stopped, all in the same bold 22-point font.
        Select Case StepStatus(ChannelIndex)
            Case Is = StepStatusType.Completed
                lblFlowStatus.Text = CurrentLanguage.strComplete
                lblFlowStatus.ForeColor = Color.Blue
                lblFlowStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)

            Case Is = StepStatusType.Menu
                lblFlowStatus.Text = CurrentLanguage.strStatusSetup
                lblFlowStatus.ForeColor = Color.Orange
                lblFlowStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)

            Case Is = StepStatusType.Running
                lblFlowStatus.Text = CurrentLanguage.strStatusRunning
                lblFlowStatus.ForeColor = Color.Green
                lblFlowStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)

            Case Is = StepStatusType.Stopped
                lblFlowStatus.Text = CurrentLanguage.strStopped
                lblFlowStatus.ForeColor = Color.Red
                lblFlowStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)

            ' DoneWait has no colour of its own. It reads as Complete when the current step
            ' finished and as Stopped otherwise.
            Case Is = StepStatusType.DoneWait
                If Channels(ChannelIndex).CurrentSequence(BucketIndex).StepComplete = True Then
                    lblFlowStatus.Text = CurrentLanguage.strComplete
                    lblFlowStatus.ForeColor = Color.Blue
                    lblFlowStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)
                Else
                    lblFlowStatus.Text = CurrentLanguage.strStopped
                    lblFlowStatus.ForeColor = Color.Red
                    lblFlowStatus.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)
                End If

            ' Any other status leaves the label's previous text and colour unchanged.
            Case Else

        End Select

        ' The status label is brought to the front last so that no panel shown above can cover it.
        lblFlowStatus.BringToFront()

        ' The title is built only when the sequence has steps and a step is selected. BucketIndex
        ' 2 in a five-step sequence gives "Step 3/5: " followed by the step's title.
        If Channels(ChannelIndex).CurrentSequence.Count <> 0 AndAlso BucketIndex > -1 Then
            lblFlowTitle.Text = CurrentLanguage.strStep & " " & CStr(BucketIndex + 1) & "/" & CStr(Channels(ChannelIndex).CurrentSequence.Count) & ": " & Channels(ChannelIndex).CurrentSequence(BucketIndex).StepTitle
            ' The localized flow test prefix and its " - " separator are removed from the finished
            ' title, so a title beginning with that prefix shows only the rest of its text.
            lblFlowTitle.Text = lblFlowTitle.Text.Replace(CurrentLanguage.strFlowTest & " - ", "")
        End If

        ' One repaint of the whole form at the end applies all the visibility and text changes
        ' made above together.
        Me.Refresh()
    End Sub
#End Region
End Class
