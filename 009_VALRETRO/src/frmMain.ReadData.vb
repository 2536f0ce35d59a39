' Polls each active test channel on every timer tick, splits the comma-separated reply into a
' Readings record of pressure, volume, average flow and instantaneous flow, and routes it by the
' channel's current menu (flow, occlusion, PCA or cleaning). Each menu adds its own values:
' percent error and min/max tracking, peak pressure, or bolus detection and statistics. The record
' is then appended to the channel's data bucket and chart series and shown on the detail tab and
' the view-all labels. Per-channel arrays indexed by channel number (LastSecond, LastVolumeRaw,
' MaxInstFlow, the Bolus arrays and others) carry state from one tick to the next. Last, the
' current step's end condition can deactivate the channel and mark the step completed; enabled but
' inactive channels then get a tab title that blinks, driven by blBlink, which flips once per
' tick.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Runs once per timer interval and handles every channel in one pass, so a channel that fails
    ''' to parse or repeats a second is skipped with Continue For and does not hold up the others.
    ''' </summary>
    Private Sub tmrReadData_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReadData.Tick

        Dim strArgs() As String
        Dim strData As String
        Dim boolDisplayData As Boolean
        boolDisplayData = False
        strData = ""
        ' Channels are handled in index order, and the index doubles as the tab index and as the
        ' label set number minus one on the view-all screen.
        For i = 0 To Channels.Count - 1
            Dim intCurrentStep As Integer
            ' The step index is read before this tick's reading is processed, so the end-condition
            ' check further down uses the step that was current when the tick began.
            intCurrentStep = CurrentStep(i)
            ' Only active channels are polled; inactive but enabled channels fall through to the
            ' blinking tab-title logic at the end of the loop.
            If Channels(i).Active = True Then
                ' Sends "R" followed by a carriage return to the channel's module and takes back a
                ' reply string that is expected to hold comma-separated fields.
                strData = ModuleWrite(i, "R" & vbCr, 0, 50)
                strArgs = Split(strData, ",")
                ' Exactly five fields (indexes 0 to 4) are required; any other count means the
                ' reply is ignored for this tick without raising an error.
                If UBound(strArgs) = 4 Then
                    Try
                        ' Field 4 is a status code. Codes 3 to 6 flag a module error, write the
                        ' raw reply to the error log and stop the test, but the reading is still
                        ' processed below.
                        If CInt(strArgs(4)) = 3 OrElse CInt(strArgs(4)) = 4 OrElse CInt(strArgs(4)) = 5 OrElse CInt(strArgs(4)) = 6 Then
                            ModuleError(i) = True
                            SaveModuleErrorLog(i, strData)
                            StopTest(i)
                        End If
                    Catch ex As Exception
                        ' A status field that CInt cannot convert skips this channel for the rest
                        ' of the tick.
                        Continue For
                    End Try
                    ' A new Readings and Bolus object is created each tick; the Bolus object is
                    ' only stored when a bolus ends, so each stored bolus is its own instance.
                    Dim objReadings As Readings
                    Dim objBolus As Bolus
                    objReadings = New Readings
                    objBolus = New Bolus
                    Try
                        ' Field 0 is elapsed time in thousandths of a second. Only readings whose
                        ' whole second is later than the last accepted one get through. For
                        ' example, with LastSecond = 12, a raw 12999 gives 12 and is dropped,
                        ' while 13000 gives 13 and is accepted, so at most one reading per second
                        ' is stored for each channel.
                        If IsNumeric(strArgs(0)) Then
                            If CLng(strArgs(0)) \ 1000 <= LastSecond(i) Then
                                Continue For
                            Else
                                LastSecond(i) = CLng(strArgs(0)) \ 1000
                            End If
                        Else
                            ' A non-numeric time field also skips the channel for this tick.
                            Continue For
                        End If
                        objReadings.SecondsRaw = CLng(strArgs(0))
                        objReadings.Seconds = CInt(strArgs(0)) \ 1000
                        ' Pressure and volume arrive scaled by 1000 and are divided back here; the
                        ' raw volume is kept separately below for the next instant-flow delta.
                        objReadings.Pressure = CSng(strArgs(1)) / 1000
                        objReadings.Volume = CSng(strArgs(2)) / 1000
                        ' Status code 2 marks valve switching, during which the instant flow is
                        ' not recomputed from the volume change.
                        If CLng(strArgs(4)) = 2 Then objReadings.ValveSwitching = True
                        ' Flows are computed only from second 1 onward. Within the first second
                        ' AvgFlow and InstFlow keep whatever value a new Readings starts with.
                        If Not objReadings.Seconds <= 0 Then
                            ' Average flow is total volume over total raw time, scaled to volume
                            ' per hour. Raw time is in milliseconds, hence the factor of 3600 ×
                            ' 1000. Example: volume 2.0 at 60000 ms gives 2 / 60000 × 3,600,000 =
                            ' 120.
                            objReadings.AvgFlow = Math.Round(((objReadings.Volume / objReadings.SecondsRaw * 3600 * 1000)), FlowRoundingDecimals)
                            ' While the valve is switching, the last computed instant flow is
                            ' repeated, and LastInstantFlow is left unchanged so the value carries
                            ' over until switching ends.
                            If objReadings.ValveSwitching Then
                                objReadings.InstFlow = LastInstantFlow(i)
                            Else
                                ' Instant flow is the volume change since the previous accepted
                                ' reading over the raw time change, per hour. LastVolumeRaw holds
                                ' the unscaled value, so it is divided by 1000 to match Volume.
                                ' Example: previous raw 1500 (1.5), now 2.0, times 59000 and 60000
                                ' ms give 0.5 / 1000 × 3,600,000 = 1800.
                                objReadings.InstFlow = Math.Round(((objReadings.Volume - LastVolumeRaw(i) / 1000) / (objReadings.SecondsRaw - LastSecondRaw(i))) * 3600 * 1000, FlowRoundingDecimals)
                                LastInstantFlow(i) = objReadings.InstFlow
                            End If
                            ' The freshly computed or repeated instant flow is passed through
                            ' CalcAverageInstFlow for this channel, and its result replaces the
                            ' value. It is then rounded again and clamped so a falling volume
                            ' never shows a negative flow.
                            objReadings.InstFlow = CalcAverageInstFlow(i, objReadings.InstFlow)
                            objReadings.InstFlow = Math.Round(objReadings.InstFlow, FlowRoundingDecimals)
                            If objReadings.InstFlow < 0 Then objReadings.InstFlow = 0
                        End If
                        ' The raw time and volume are saved even during the first second and
                        ' during valve switching, so the next instant-flow delta always spans only
                        ' one accepted reading.
                        LastSecondRaw(i) = CLng(strArgs(0))
                        LastVolumeRaw(i) = CSng(strArgs(2))
                    Catch ex As Exception
                        ' Any conversion failure in fields 0 to 2 discards the reading for this
                        ' tick. LastSecond may already have advanced, so that second is not
                        ' retried.
                        Continue For
                    End Try
                    ' From here the reading is enriched and stored according to the screen the
                    ' channel is running; a channel on any other menu gets no data-bucket entry.
                    Select Case Channels(i).CurrentMenu
                        Case MenuType.Flow
                            ' Percent error is measured against the setting chosen as the limit
                            ' parameter. A setpoint of zero skips the calculation, so PercentError
                            ' keeps its initial value instead of dividing by zero.
                            Select Case Channels(i).Settings.Flow.FlowLimitParameter
                                Case LimitParameterType.AverageFlow
                                    ' Example: average flow 105 against a set rate of 100 gives
                                    ' (105 − 100) / 100 × 100 = 5 percent.
                                    If Not Channels(i).Settings.Flow.FlowFlowRate = 0 Then objReadings.PercentError = Math.Round((objReadings.AvgFlow - Channels(i).Settings.Flow.FlowFlowRate) / Channels(i).Settings.Flow.FlowFlowRate * 100, PercentErrorRoundingDecimals)
                                Case LimitParameterType.InstantFlow
                                    If Not Channels(i).Settings.Flow.FlowFlowRate = 0 Then objReadings.PercentError = Math.Round((objReadings.InstFlow - Channels(i).Settings.Flow.FlowFlowRate) / Channels(i).Settings.Flow.FlowFlowRate * 100, PercentErrorRoundingDecimals)
                                Case LimitParameterType.Volume
                                    ' For the volume limit the measured volume is compared with
                                    ' FlowVolumeTBI in the same way as the flow limits, so 9.5
                                    ' against 10 gives −5 percent.
                                    If Not Channels(i).Settings.Flow.FlowVolumeTBI = 0 Then objReadings.PercentError = Math.Round((objReadings.Volume - Channels(i).Settings.Flow.FlowVolumeTBI) / Channels(i).Settings.Flow.FlowVolumeTBI * 100, PercentErrorRoundingDecimals)
                            End Select
                            ' Running extremes are updated only once the reading is at least
                            ' MinMaxDelay seconds in, so start-up readings never set them. Earlier
                            ' readings carry the Max/Min fields a new Readings starts with.
                            If objReadings.Seconds >= MinMaxDelay Then
                                'Set new Maximums and minimums
                                If objReadings.InstFlow > MaxInstFlow(i) Then MaxInstFlow(i) = objReadings.InstFlow
                                objReadings.MaxInstFlow = MaxInstFlow(i)
                                If objReadings.InstFlow < MinInstFlow(i) Then MinInstFlow(i) = objReadings.InstFlow
                                objReadings.MinInstFlow = MinInstFlow(i)
                                If objReadings.AvgFlow > MaxAvgFlow(i) Then MaxAvgFlow(i) = objReadings.AvgFlow
                                objReadings.MaxAvgFlow = MaxAvgFlow(i)
                                If objReadings.AvgFlow < MinAvgFlow(i) Then MinAvgFlow(i) = objReadings.AvgFlow
                                objReadings.MinAvgFlow = MinAvgFlow(i)
                                If objReadings.Volume > MaxVolume(i) Then MaxVolume(i) = objReadings.Volume
                                objReadings.MaxVolume = MaxVolume(i)
                                If objReadings.Volume < MinVolume(i) Then MinVolume(i) = objReadings.Volume
                                objReadings.MinVolume = MinVolume(i)
                                If objReadings.PercentError > MaxPercentError(i) Then MaxPercentError(i) = objReadings.PercentError
                                objReadings.MaxPercentError = MaxPercentError(i)
                                If objReadings.PercentError < MinPercentError(i) Then MinPercentError(i) = objReadings.PercentError
                                ' Each reading stores the running extremes as they stand at that
                                ' moment, so the data bucket holds a snapshot of the peaks over
                                ' time and not just the final values.
                                objReadings.MinPercentErrror = MinPercentError(i)
                            End If
                            'Add readings to data bucket
                            Channels(i).DataBucket.Add(objReadings)

                            'Add readings to data graph
                            Dim objDataItem As EvreRex.LineChart.DataItem
                            ' Four chart series per channel receive a point each tick, with whole
                            ' seconds on the x axis, whether or not that channel's graph is being
                            ' viewed.
                            objDataItem = New EvreRex.LineChart.DataItemLongFloat(objReadings.Seconds, objReadings.AvgFlow)
                            datFlowAvgFlow(i).DataItems.Add(objDataItem)
                            objDataItem = New EvreRex.LineChart.DataItemLongFloat(objReadings.Seconds, objReadings.InstFlow)
                            datFlowInstFlow(i).DataItems.Add(objDataItem)
                            objDataItem = New EvreRex.LineChart.DataItemLongFloat(objReadings.Seconds, objReadings.Volume)
                            datFlowVolume(i).DataItems.Add(objDataItem)
                            objDataItem = New EvreRex.LineChart.DataItemLongFloat(objReadings.Seconds, objReadings.PercentError)
                            datFlowPercentError(i).DataItems.Add(objDataItem)

                            'Set intervals and maximum values based on screen
                            If i = tabMain.SelectedTabIndex AndAlso Channels(i).Graph.Active = True Then
                                ' The x axis spans at least 5 seconds, so the first readings are
                                ' not squeezed across a near-zero range.
                                If objReadings.Seconds < 5 Then
                                    FlowXAxis.MaxValue = 5
                                Else
                                    FlowXAxis.MaxValue = CSng(objReadings.Seconds)
                                End If
                                ' A new peak sets the y maximum to 110 percent of it. The tick
                                ' interval is always one tenth of the span: with a minimum of 0
                                ' and a peak of 50, the maximum becomes 55 and ticks fall every
                                ' 5.5.
                                If objReadings.InstFlow > FlowMaxInstFlow(i) Then
                                    FlowMaxInstFlow(i) = objReadings.InstFlow
                                    FlowYAxisInstFlow.MaxValue = CSng(objReadings.InstFlow * 1.1)
                                End If
                                FlowYAxisInstFlow.MajorTickInterval = (CSng(FlowYAxisInstFlow.MaxValue) - CSng(FlowYAxisInstFlow.MinValue)) / 10
                                If objReadings.AvgFlow > FlowMaxAvgFlow(i) Then
                                    FlowMaxAvgFlow(i) = objReadings.AvgFlow
                                    FlowYAxisAvgFlow.MaxValue = CSng(objReadings.AvgFlow * 1.1)
                                End If
                                FlowYAxisAvgFlow.MajorTickInterval = (CSng(FlowYAxisAvgFlow.MaxValue) - CSng(FlowYAxisAvgFlow.MinValue)) / 10
                                If objReadings.Volume > FlowMaxVolume(i) Then
                                    FlowMaxVolume(i) = objReadings.Volume
                                    FlowYAxisVolume.MaxValue = CSng(objReadings.Volume * 1.1)
                                End If
                                FlowYAxisVolume.MajorTickInterval = (CSng(FlowYAxisVolume.MaxValue) - CSng(FlowYAxisVolume.MinValue)) / 10
                                ' The percent-error axis can span both signs, so each new extreme
                                ' moves its bound 10 percent further from zero. A peak of 5 gives
                                ' a maximum of 5.5, while a peak of −10 gives −9, which still lies
                                ' above −10.
                                If objReadings.PercentError > FlowMaxPercentError(i) Then
                                    FlowMaxPercentError(i) = objReadings.PercentError
                                    If objReadings.PercentError > 0 Then
                                        FlowYAxisPercentError.MaxValue = CSng(objReadings.PercentError * 1.1)
                                    Else
                                        FlowYAxisPercentError.MaxValue = CSng(objReadings.PercentError * 0.9)
                                    End If
                                End If
                                ' The same rule applies to the minimum: −10 becomes −11, while a
                                ' positive minimum of 5 becomes 4.5. Either way the bound lies
                                ' below the lowest value.
                                If objReadings.PercentError < FlowMinPercentError(i) Then
                                    FlowMinPercentError(i) = objReadings.PercentError
                                    If objReadings.PercentError < 0 Then
                                        FlowYAxisPercentError.MinValue = CSng(objReadings.PercentError * 1.1)
                                    Else
                                        FlowYAxisPercentError.MinValue = CSng(objReadings.PercentError * 0.9)
                                    End If
                                End If
                                ' The flow chart is redrawn only here, so it repaints only for the
                                ' viewed channel with its graph on.
                                chtFlow.Refresh()
                            End If
                        Case MenuType.Occlusion
                            ' The highest pressure and the second it occurred are kept per
                            ' channel. The reading records MaxSeconds only on the tick that sets a
                            ' new peak.
                            If objReadings.Pressure > OccMaxPressure(i) Then
                                OccMaxPressure(i) = objReadings.Pressure
                                OccMaxSeconds(i) = objReadings.Seconds
                                objReadings.MaxSeconds = objReadings.Seconds
                            End If
                            objReadings.MaxPressure = OccMaxPressure(i)
                            ' Once an occlusion has been detected for the channel, every later
                            ' reading carries the alarm time recorded for it.
                            If OcclusionDetected(i) Then objReadings.AlarmSeconds = OccAlarmSeconds(i)
                            Channels(i).DataBucket.Add(objReadings)
                            Dim objDataItem As EvreRex.LineChart.DataItem
                            ' Pressure is stored unscaled but is plotted and displayed multiplied
                            ' by PressureMultiplier.
                            objDataItem = New EvreRex.LineChart.DataItemLongFloat(objReadings.Seconds, objReadings.Pressure * PressureMultiplier)
                            datOccPressure(i).DataItems.Add(objDataItem)
                            If i = tabMain.SelectedTabIndex AndAlso Channels(i).Graph.Active = True Then
                                If objReadings.Seconds < 5 Then
                                    OccXAxis.MaxValue = 5
                                Else
                                    OccXAxis.MaxValue = CSng(objReadings.Seconds)
                                End If
                                ' The occlusion chart delegates its y-axis setup to
                                ' ConfigureOccGraph for this channel instead of scaling inline as
                                ' the flow chart does.
                                ConfigureOccGraph(i)
                                chtOcc.Refresh()
                            End If
                        ' Average flow in PCA mode leaves out every completed bolus by subtracting
                        ' their total volume and time, so it tracks the basal rate. The generic
                        ' average computed above is overwritten.
                        Case MenuType.PCA
                            'Calculate Avg flow
                            objReadings.AvgFlow = Math.Round(((objReadings.Volume - BolusTotalVolume(i)) / (objReadings.SecondsRaw - BolusTotalTime(i)) * 3600 * 1000), FlowRoundingDecimals)
                            'Determine basal vs bolus
                            If objReadings.InstFlow > Channels(i).Settings.Pca.PcaBasalFlow * 4 And Not BolusDetected(i) Then
                                BolusDetected(i) = True
                                BolusStartTime(i) = objReadings.SecondsRaw
                                BolusStartVolume(i) = objReadings.Volume
                            End If
                            ' Closing a bolus updates the count, that bolus's own average flow,
                            ' the running totals used for basal flow and averages, and, from the
                            ' second bolus on, the total gap between the previous bolus end and
                            ' this start.
                            If objReadings.InstFlow < Channels(i).Settings.Pca.PcaBasalFlow * 2 And BolusDetected(i) Then
                                BolusDetected(i) = False
                                BolusCount(i) += 1
                                BolusAvgFlow(i) = Math.Round((objReadings.Volume - BolusStartVolume(i)) / (objReadings.SecondsRaw - BolusStartTime(i)) * 3600 * 1000, FlowRoundingDecimals)
                                BolusTotalVolume(i) += Math.Round(objReadings.Volume - BolusStartVolume(i), VolumeRoundingDecimals)
                                BolusTotalTime(i) += (objReadings.SecondsRaw - BolusStartTime(i))
                                If BolusCount(i) > 1 Then BolusTotalInterval(i) += BolusStartTime(i) - BolusEndTime(i)
                                objBolus.AvgFlow = BolusAvgFlow(i)
                                objBolus.Volume = objReadings.Volume - BolusStartVolume(i)
                                ' Duration and interval are stored in whole seconds, rounded from
                                ' milliseconds.
                                objBolus.Duration = Math.Round((objReadings.SecondsRaw - BolusStartTime(i)) / 1000)
                                objBolus.Interval = Math.Round((BolusStartTime(i) - BolusEndTime(i)) / 1000)
                                Channels(i).Bolus.Add(objBolus)
                                ' The end time is saved after the interval is computed, because
                                ' the interval needs the previous bolus's end time.
                                BolusEndTime(i) = objReadings.SecondsRaw
                                ' Running mean of per-bolus average flows, updated without the
                                ' full list: new = (old × (n − 1) + latest) / n. Example: old 100
                                ' over 2 boluses, latest 130, gives (200 + 130) / 3 = 110.
                                BolusAvgAvgFlow(i) = Math.Round((BolusAvgAvgFlow(i) * (BolusCount(i) - 1) + BolusAvgFlow(i)) / (BolusCount(i)), FlowRoundingDecimals)
                            End If
                            Channels(i).DataBucket.Add(objReadings)
                            ' Only the maximum instant flow is tracked in PCA mode, with no
                            ' MinMaxDelay, and it sets the chart's y maximum below.
                            If objReadings.InstFlow > MaxInstFlow(i) Then MaxInstFlow(i) = objReadings.InstFlow
                            objReadings.MaxInstFlow = MaxInstFlow(i)
                            Dim objDataItem As EvreRex.LineChart.DataItem
                            objDataItem = New EvreRex.LineChart.DataItemLongFloat(objReadings.Seconds, objReadings.InstFlow)
                            datPcaInstFlow(i).DataItems.Add(objDataItem)
                            If i = tabMain.SelectedTabIndex AndAlso Channels(i).Graph.Active = True Then
                                If objReadings.Seconds < 5 Then
                                    PcaXAxis.MaxValue = 5
                                Else
                                    PcaXAxis.MaxValue = CSng(objReadings.Seconds)
                                End If
                                ' The PCA y axis is reset each tick to 110 percent of the highest
                                ' instant flow so far, so it only grows during a run.
                                PcaYAxisInstFlow.MaxValue = CSng(objReadings.MaxInstFlow * 1.1)
                                chtPca.Refresh()
                            End If
                        Case MenuType.Cleaning
                            ' Cleaning readings are stored with no derived values beyond those
                            ' computed above.
                            Channels(i).DataBucket.Add(objReadings)
                    End Select

                    'Update display values
                    If tabMain.SelectedTabIndex < 4 AndAlso tabMain.SelectedTabIndex = i Then
                        If Channels(tabMain.SelectedTabIndex).Graph.Active = False Then
                            Select Case Channels(tabMain.SelectedTabIndex).CurrentMenu
                                Case MenuType.Flow
                                    lblFlowSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblFlowPressure.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    lblFlowVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    ' The weight shown is the measured volume times the density
                                    ' multiplier of the current frame profile.
                                    lblFlowDataWeightMeas.Text = Format(objReadings.Volume * FrameProfile.DensityMultiplier, VolumeFormat)
                                    lblFlowAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblFlowInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    ' Max and min instant flow labels start updating only after
                                    ' MinMaxDelay, matching when those extremes begin to be
                                    ' tracked.
                                    If objReadings.Seconds >= MinMaxDelay Then
                                        lblFlowMaxInstFlow.Text = Format(MaxInstFlow(i), FlowFormat)
                                        lblFlowMinInstFlow.Text = Format(MinInstFlow(i), FlowFormat)
                                    End If
                                    ' A non-finite percent error is shown as "--" instead of a
                                    ' formatted NaN or infinity.
                                    If Single.IsNaN(objReadings.PercentError) Or Single.IsNegativeInfinity(objReadings.PercentError) Or Single.IsPositiveInfinity(objReadings.PercentError) Then
                                        lblFlowPercentError.Text = "--"
                                    Else
                                        lblFlowPercentError.Text = Format(objReadings.PercentError, PercentErrorFormat)
                                    End If
                                Case MenuType.PCA
                                    lblPcaSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblPcaTotalVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    ' While a bolus is in progress the average-flow label is left
                                    ' as it was, so it keeps showing the last basal value.
                                    If Not BolusDetected(i) Then lblPcaAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblPcaInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    lblPcaBolusCount.Text = Channels(tabMain.SelectedTabIndex).Bolus.Count
                                    ' The bolus table shows up to the four most recent boluses,
                                    ' newest in row A, with labels giving each bolus's 1-based
                                    ' number. Entries are read by position, so the Bolus list
                                    ' count is expected to match BolusCount.
                                    Select Case BolusCount(i)
                                        Case 0
                                            lblBolusAvgFlow.Text = "--"
                                            lblBolusAvgVolume.Text = "--"
                                            lblBolusAvgDuration.Text = "--"
                                            lblBolusAvgInterval.Text = "--"
                                        ' With one bolus there is no interval yet, so the
                                        ' average-interval label keeps the text it already had.
                                        Case 1
                                            lblBolusA.Text = "1"
                                            lblBolusAFlow.Text = Format(Channels(i).Bolus.Item(0).AvgFlow, FlowFormat)
                                            lblBolusAVolume.Text = Format(Channels(i).Bolus.Item(0).Volume, VolumeFormat)
                                            lblBolusADuration.Text = Channels(i).Bolus.Item(0).Duration
                                            lblBolusAvgFlow.Text = Format(BolusAvgAvgFlow(i), FlowFormat)
                                            lblBolusAvgVolume.Text = Format(BolusTotalVolume(i) / BolusCount(i), VolumeFormat)
                                            lblBolusAvgDuration.Text = Format((BolusTotalTime(i) / BolusCount(i)) / 1000, "0.00")
                                        Case 2
                                            lblBolusA.Text = "2"
                                            lblBolusAFlow.Text = Format(Channels(i).Bolus.Item(1).AvgFlow, FlowFormat)
                                            lblBolusAVolume.Text = Format(Channels(i).Bolus.Item(1).Volume, VolumeFormat)
                                            lblBolusADuration.Text = Channels(i).Bolus.Item(1).Duration
                                            lblBolusAInterval.Text = Channels(i).Bolus.Item(1).Interval
                                            lblBolusB.Text = "1"
                                            lblBolusBFlow.Text = Format(Channels(i).Bolus.Item(0).AvgFlow, FlowFormat)
                                            lblBolusBVolume.Text = Format(Channels(i).Bolus.Item(0).Volume, VolumeFormat)
                                            lblBolusBDuration.Text = Channels(i).Bolus.Item(0).Duration
                                            lblBolusAvgFlow.Text = Format(BolusAvgAvgFlow(i), FlowFormat)
                                            lblBolusAvgVolume.Text = Format(BolusTotalVolume(i) / BolusCount(i), VolumeFormat)
                                            lblBolusAvgDuration.Text = Format((BolusTotalTime(i) / BolusCount(i)) / 1000, "0.00")
                                            ' Intervals exist only between consecutive boluses, so
                                            ' the total is divided by count − 1. Example: three
                                            ' boluses with gaps of 600000 and 900000 ms give
                                            ' 1500000 / 2 / 1000 = 750.00 seconds.
                                            lblBolusAvgInterval.Text = Format((BolusTotalInterval(i) / (BolusCount(i) - 1)) / 1000, "0.00")
                                        Case 3
                                            lblBolusA.Text = "3"
                                            lblBolusAFlow.Text = Format(Channels(i).Bolus.Item(2).AvgFlow, FlowFormat)
                                            lblBolusAVolume.Text = Format(Channels(i).Bolus.Item(2).Volume, VolumeFormat)
                                            lblBolusADuration.Text = Channels(i).Bolus.Item(2).Duration
                                            lblBolusAInterval.Text = Channels(i).Bolus.Item(2).Interval
                                            lblBolusB.Text = "2"
                                            lblBolusBFlow.Text = Format(Channels(i).Bolus.Item(1).AvgFlow, FlowFormat)
                                            lblBolusBVolume.Text = Format(Channels(i).Bolus.Item(1).Volume, VolumeFormat)
                                            lblBolusBDuration.Text = Channels(i).Bolus.Item(1).Duration
                                            lblBolusBInterval.Text = Channels(i).Bolus.Item(1).Interval
                                            lblBolusC.Text = "1"
                                            lblBolusCFlow.Text = Format(Channels(i).Bolus.Item(0).AvgFlow, FlowFormat)
                                            lblBolusCVolume.Text = Format(Channels(i).Bolus.Item(0).Volume, VolumeFormat)
                                            lblBolusCDuration.Text = Channels(i).Bolus.Item(0).Duration
                                            lblBolusAvgFlow.Text = Format(BolusAvgAvgFlow(i), FlowFormat)
                                            lblBolusAvgVolume.Text = Format(BolusTotalVolume(i) / BolusCount(i), VolumeFormat)
                                            lblBolusAvgDuration.Text = Format((BolusTotalTime(i) / BolusCount(i)) / 1000, "0.00")
                                            lblBolusAvgInterval.Text = Format((BolusTotalInterval(i) / (BolusCount(i) - 1)) / 1000, "0.00")
                                        ' For four or more boluses, rows A to D show numbers
                                        ' count, count − 1, count − 2 and count − 3; older boluses
                                        ' are counted only in the averages.
                                        Case Else
                                            lblBolusA.Text = BolusCount(i)
                                            lblBolusAFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).AvgFlow, FlowFormat)
                                            lblBolusAVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).Volume, VolumeFormat)
                                            lblBolusADuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 1).Duration
                                            lblBolusAInterval.Text = Channels(i).Bolus.Item(BolusCount(i) - 1).Interval
                                            lblBolusB.Text = BolusCount(i) - 1
                                            lblBolusBFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 2).AvgFlow, FlowFormat)
                                            lblBolusBVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 2).Volume, VolumeFormat)
                                            lblBolusBDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 2).Duration
                                            lblBolusBInterval.Text = Channels(i).Bolus.Item(BolusCount(i) - 2).Interval
                                            lblBolusC.Text = BolusCount(i) - 2
                                            lblBolusCFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 3).AvgFlow, FlowFormat)
                                            lblBolusCVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 3).Volume, VolumeFormat)
                                            lblBolusCDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 3).Duration
                                            lblBolusCInterval.Text = Channels(i).Bolus.Item(BolusCount(i) - 3).Interval
                                            lblBolusD.Text = BolusCount(i) - 3
                                            lblBolusDFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 4).AvgFlow, FlowFormat)
                                            lblBolusDVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 4).Volume, VolumeFormat)
                                            lblBolusDDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 4).Duration
                                            lblBolusDInterval.Text = Channels(i).Bolus.Item(BolusCount(i) - 4).Interval
                                            lblBolusAvgFlow.Text = Format(BolusAvgAvgFlow(i), FlowFormat)
                                            lblBolusAvgVolume.Text = Format(BolusTotalVolume(i) / BolusCount(i), VolumeFormat)
                                            lblBolusAvgDuration.Text = Format((BolusTotalTime(i) / BolusCount(i)) / 1000, "0.00")
                                            lblBolusAvgInterval.Text = Format((BolusTotalInterval(i) / (BolusCount(i) - 1)) / 1000, "0.00")
                                    End Select
                                Case MenuType.Occlusion
                                    ' The occlusion alarm button is enabled once time has started
                                    ' and no occlusion has yet been detected for this channel.
                                    If objReadings.Seconds > 0 AndAlso Not OcclusionDetected(i) Then cmdOccAlarm.Enabled = True
                                    lblOccPress.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    lblOccPeakTime.Text = Seconds2Time(OccMaxSeconds(i))
                                    lblOccPeakPress.Text = Format(OccMaxPressure(i) * PressureMultiplier, PressureFormat)
                                    If OcclusionDetected(i) Then
                                        ' Volume is shown only after an occlusion has been
                                        ' detected. This branch also copies the alarm time onto
                                        ' the reading, as the occlusion case above already did.
                                        lblOccVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                        objReadings.AlarmSeconds = OccAlarmSeconds(i)
                                    End If
                                    lblOccSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    ' The whole form is repainted so the occlusion labels show at
                                    ' once.
                                    Refresh()
                                Case MenuType.Cleaning
                                    lblCleanSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    ' Remaining cleaning time is the configured duration minus
                                    ' elapsed whole seconds, so it reaches zero on the tick that
                                    ' ends the step.
                                    lblCleanSecondsRemaining.Text = Seconds2Time(Channels(i).Settings.Cleaning.CleaningDuration - objReadings.Seconds)
                            End Select
                        Else
                            Select Case Channels(i).CurrentMenu
                                Case MenuType.Flow
                                    lblFlowGraphAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblFlowGraphInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    lblFlowGraphSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    If Single.IsNaN(objReadings.PercentError) Or Single.IsNegativeInfinity(objReadings.PercentError) Or Single.IsPositiveInfinity(objReadings.PercentError) Then
                                        lblFlowGraphPercentError.Text = "--"
                                    Else
                                        ' Unlike the numeric screen, the overlay label gets the
                                        ' raw percent error without PercentErrorFormat.
                                        lblFlowGraphPercentError.Text = objReadings.PercentError
                                    End If
                                Case MenuType.Occlusion
                                    lblOccGraphPress.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    lblOccGraphPeakSeconds.Text = Seconds2Time(OccMaxSeconds(i))
                                    lblOccGraphPeakPress.Text = Format(OccMaxPressure(i) * PressureMultiplier, PressureFormat)
                                    lblOccGraphSeconds.Text = Seconds2Time(objReadings.Seconds)

                                Case MenuType.PCA
                                    ' As on the numeric screen, the basal label is held while a
                                    ' bolus is running; bolus volume shows "--" until the first
                                    ' bolus completes, avoiding a division by zero.
                                    If Not BolusDetected(i) Then lblPcaGraphBasalFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblPcaGraphBolusCount.Text = Channels(tabMain.SelectedTabIndex).Bolus.Count
                                    lblPcaGraphBolusFlow.Text = Format(BolusAvgAvgFlow(i), FlowFormat)
                                    If BolusCount(i) = 0 Then
                                        lblPcaGraphBolusVolume.Text = "--"
                                    Else
                                        lblPcaGraphBolusVolume.Text = Format(BolusTotalVolume(i) / BolusCount(i), VolumeFormat)
                                    End If
                                    lblPcaGraphSeconds.Text = Seconds2Time(objReadings.Seconds)
                            End Select
                        End If
                    End If

                    'Update View-All Screen
                    Select Case i
                        ' The view-all labels are refreshed for every polled channel whichever tab
                        ' is selected; channel indexes 0 to 3 map to label sets 1 to 4.
                        Case 0
                            Select Case Channels(i).CurrentMenu
                                Case MenuType.Flow
                                    lblViewAll1FlowSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll1FlowVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    lblViewAll1FlowAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblViewAll1FlowInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                Case MenuType.PCA
                                    lblViewAll1PcaSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll1PcaInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    ' Each view-all PCA panel shows only the latest bolus, at
                                    ' position BolusCount − 1, or "--" before any bolus has
                                    ' completed.
                                    Select Case BolusCount(i)
                                        Case 0
                                            lblViewAll1PcaBolusCount.Text = "--"
                                            lblViewAll1PcaBolusFlow.Text = "--"
                                            lblViewAll1PcaBolusVolume.Text = "--"
                                            lblViewAll1PcaBolusDuration.Text = "--"
                                        Case Else
                                            lblViewAll1PcaBolusCount.Text = BolusCount(i)
                                            lblViewAll1PcaBolusFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).AvgFlow, FlowFormat)
                                            lblViewAll1PcaBolusVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).Volume, VolumeFormat)
                                            lblViewAll1PcaBolusDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 1).Duration
                                    End Select
                                Case MenuType.Occlusion
                                    lblViewAll1OccPressure.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    ' Before an occlusion is detected the elapsed time keeps
                                    ' updating; afterwards the time label freezes and the volume
                                    ' label updates instead.
                                    If OcclusionDetected(i) Then
                                        lblViewAll1OccVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    Else
                                        lblViewAll1OccSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    End If
                                    lblViewAll1OccPeakPressure.Text = Format(OccMaxPressure(i) * PressureMultiplier, PressureFormat)
                                    lblViewAll1OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(i))
                                Case MenuType.Cleaning
                                    lblViewAll1CleaningSecondsRemaining.Text = Seconds2Time(Channels(i).Settings.Cleaning.CleaningDuration - objReadings.Seconds)
                            End Select
                        Case 1
                            Select Case Channels(i).CurrentMenu
                                Case MenuType.Flow
                                    lblViewAll2FlowSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll2FlowVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    lblViewAll2FlowAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblViewAll2FlowInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                Case MenuType.PCA
                                    lblViewAll2PcaSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll2PcaInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    Select Case BolusCount(i)
                                        Case 0
                                            lblViewAll2PcaBolusCount.Text = "--"
                                            lblViewAll2PcaBolusFlow.Text = "--"
                                            lblViewAll2PcaBolusVolume.Text = "--"
                                            lblViewAll2PcaBolusDuration.Text = "--"
                                        Case Else
                                            lblViewAll2PcaBolusCount.Text = BolusCount(i)
                                            lblViewAll2PcaBolusFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).AvgFlow, FlowFormat)
                                            lblViewAll2PcaBolusVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).Volume, VolumeFormat)
                                            lblViewAll2PcaBolusDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 1).Duration
                                    End Select
                                Case MenuType.Occlusion
                                    lblViewAll2OccPressure.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    If OcclusionDetected(i) Then
                                        lblViewAll2OccVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    Else
                                        lblViewAll2OccSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    End If
                                    lblViewAll2OccPeakPressure.Text = Format(OccMaxPressure(i) * PressureMultiplier, PressureFormat)
                                    lblViewAll2OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(i))
                                Case MenuType.Cleaning
                                    lblViewAll2CleaningSecondsRemaining.Text = Seconds2Time(Channels(i).Settings.Cleaning.CleaningDuration - objReadings.Seconds)
                            End Select
                        Case 2
                            Select Case Channels(i).CurrentMenu
                                Case MenuType.Flow
                                    lblViewAll3FlowSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll3FlowVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    lblViewAll3FlowAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblViewAll3FlowInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                Case MenuType.PCA
                                    lblViewAll3PcaSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll3PcaInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    Select Case BolusCount(i)
                                        Case 0
                                            lblViewAll3PcaBolusCount.Text = "--"
                                            lblViewAll3PcaBolusFlow.Text = "--"
                                            lblViewAll3PcaBolusVolume.Text = "--"
                                            lblViewAll3PcaBolusDuration.Text = "--"
                                        Case Else
                                            lblViewAll3PcaBolusCount.Text = BolusCount(i)
                                            lblViewAll3PcaBolusFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).AvgFlow, FlowFormat)
                                            lblViewAll3PcaBolusVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).Volume, VolumeFormat)
                                            lblViewAll3PcaBolusDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 1).Duration
                                    End Select
                                Case MenuType.Occlusion
                                    lblViewAll3OccPressure.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    If OcclusionDetected(i) Then
                                        lblViewAll3OccVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    Else
                                        lblViewAll3OccSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    End If
                                    lblViewAll3OccPeakPressure.Text = Format(OccMaxPressure(i) * PressureMultiplier, PressureFormat)
                                    lblViewAll3OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(i))
                                Case MenuType.Cleaning
                                    lblViewAll3CleaningSecondsRemaining.Text = Seconds2Time(Channels(i).Settings.Cleaning.CleaningDuration - objReadings.Seconds)
                            End Select
                        Case 3
                            Select Case Channels(i).CurrentMenu
                                Case MenuType.Flow
                                    lblViewAll4FlowSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll4FlowVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    lblViewAll4FlowAvgFlow.Text = Format(objReadings.AvgFlow, FlowFormat)
                                    lblViewAll4FlowInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                Case MenuType.PCA
                                    lblViewAll4PcaSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    lblViewAll4PcaInstFlow.Text = Format(objReadings.InstFlow, FlowFormat)
                                    Select Case BolusCount(i)
                                        Case 0
                                            lblViewAll4PcaBolusCount.Text = "--"
                                            lblViewAll4PcaBolusFlow.Text = "--"
                                            lblViewAll4PcaBolusVolume.Text = "--"
                                            lblViewAll4PcaBolusDuration.Text = "--"
                                        Case Else
                                            lblViewAll4PcaBolusCount.Text = BolusCount(i)
                                            lblViewAll4PcaBolusFlow.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).AvgFlow, FlowFormat)
                                            lblViewAll4PcaBolusVolume.Text = Format(Channels(i).Bolus.Item(BolusCount(i) - 1).Volume, VolumeFormat)
                                            lblViewAll4PcaBolusDuration.Text = Channels(i).Bolus.Item(BolusCount(i) - 1).Duration
                                    End Select
                                Case MenuType.Occlusion
                                    lblViewAll4OccPressure.Text = Format(objReadings.Pressure * PressureMultiplier, PressureFormat)
                                    If OcclusionDetected(i) Then
                                        lblViewAll4OccVolume.Text = Format(objReadings.Volume, VolumeFormat)
                                    Else
                                        lblViewAll4OccSeconds.Text = Seconds2Time(objReadings.Seconds)
                                    End If
                                    lblViewAll4OccPeakPressure.Text = Format(OccMaxPressure(i) * PressureMultiplier, PressureFormat)
                                    lblViewAll4OccPeakSeconds.Text = Seconds2Time(OccMaxSeconds(i))
                                Case MenuType.Cleaning
                                    lblViewAll4CleaningSecondsRemaining.Text = Seconds2Time(Channels(i).Settings.Cleaning.CleaningDuration - objReadings.Seconds)
                            End Select
                    End Select

                    ' The end condition comes from the step type of the sequence entry read at the
                    ' start of the tick. Completing a step sets Active to False, so the channel is
                    ' no longer polled and drops into the blinking-title branch on the next tick.
                    Select Case Channels(i).CurrentSequence(intCurrentStep).StepType
                        Case TestType.FlowTest


                            ' The flow test ends by duration, volume, whichever comes first, or
                            ' only when both are reached. Example: with 60 s and 10 units,
                            ' DurationOrVolume ends at 60 s with 8 units, while DurationAndVolume
                            ' keeps running until the volume also reaches 10.
                            Select Case Channels(i).Settings.Flow.FlowEndCondition
                                Case EndConditionType.Duration
                                    If objReadings.Seconds >= Channels(i).Settings.Flow.FlowDuration Then
                                        Channels(i).Active = False
                                        StepStatus(i) = StepStatusType.Completed

                                    End If
                                Case EndConditionType.Volume
                                    If objReadings.Volume >= Channels(i).Settings.Flow.FlowVolumeTBI Then
                                        Channels(i).Active = False
                                        StepStatus(i) = StepStatusType.Completed
                                    End If
                                Case EndConditionType.DurationOrVolume
                                    If objReadings.Seconds >= Channels(i).Settings.Flow.FlowDuration OrElse objReadings.Volume >= Channels(i).Settings.Flow.FlowVolumeTBI Then
                                        Channels(i).Active = False
                                        StepStatus(i) = StepStatusType.Completed
                                    End If
                                Case EndConditionType.DurationAndVolume
                                    If objReadings.Seconds >= Channels(i).Settings.Flow.FlowDuration AndAlso objReadings.Volume >= Channels(i).Settings.Flow.FlowVolumeTBI Then
                                        Channels(i).Active = False
                                        StepStatus(i) = StepStatusType.Completed
                                    End If
                            End Select
                        Case TestType.OccTest
                            ' The occlusion test completes only after an occlusion has been
                            ' detected and the unscaled pressure has fallen back below the
                            ' back-pressure setting.
                            If OcclusionDetected(i) AndAlso objReadings.Pressure < Channels(i).Settings.Occ.OccBackPressure Then
                                Channels(i).Active = False
                                StepStatus(i) = StepStatusType.Completed


                            End If
                        ' Cleaning and PCA steps end purely on elapsed whole seconds against their
                        ' configured durations.
                        Case TestType.Cleaning
                            If objReadings.Seconds >= Channels(i).Settings.Cleaning.CleaningDuration Then
                                Channels(i).Active = False
                                StepStatus(i) = StepStatusType.Completed
                            End If
                        Case TestType.PcaTest
                            If objReadings.Seconds >= Channels(i).Settings.Pca.PcaDuration Then
                                Channels(i).Active = False
                                StepStatus(i) = StepStatusType.Completed
                            End If
                    End Select
                End If
            ElseIf Channels(i).Enabled = True Then

                ' A stopped channel's tab title blinks: if it holds the "Complete" text and
                ' blBlink is set, it is cleared; if it is empty, it is rewritten. Because blBlink
                ' flips each tick, a steady cycle clears it one tick and restores it the next. The
                ' text check ignores case, and the channel number is shown 1-based.
                If intCurrentStep > -1 AndAlso Channels(i).CurrentSequence(intCurrentStep).StepComplete = True Then
                    If InStr(tabMain.TabPages(i).Title, CurrentLanguage.strComplete, CompareMethod.Text) > 0 AndAlso blBlink Then
                        tabMain.TabPages(i).Title = ""
                    ElseIf tabMain.TabPages(i).Title = "" Then
                        tabMain.TabPages(i).Title = CurrentLanguage.strChannel & " " & i + 1 & " " & CurrentLanguage.strComplete
                    End If
                End If
                ' The same blink applies with the "Stopped" text when the current step did not
                ' complete. Index −1 means no step, so both checks are skipped before indexing the
                ' sequence.
                If intCurrentStep > -1 AndAlso Channels(i).CurrentSequence(intCurrentStep).StepComplete = False Then
                    If InStr(tabMain.TabPages(i).Title, CurrentLanguage.strStopped, CompareMethod.Text) > 0 AndAlso blBlink Then
                        tabMain.TabPages(i).Title = ""
                    ElseIf tabMain.TabPages(i).Title = "" Then
                        tabMain.TabPages(i).Title = CurrentLanguage.strChannel & " " & i + 1 & " " & CurrentLanguage.strStopped
                    End If
                End If
            End If
        Next
        ' blBlink flips once per tick after all channels are handled, so every blinking tab stays
        ' in the same phase.
        blBlink = Not blBlink

    End Sub


#End Region

End Class
