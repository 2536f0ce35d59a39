Imports EvreRex.LineChart
Imports VALRETRO

''' <summary>
''' The graphs of the flow, PCA and occlusion tests run on the module stand-in: each shown while
''' its test runs (the flow graph once it is over), then read as the chart holds it (the series shown, their points, the axes'
''' ranges and the limit lines) against the readings the test kept.
''' </summary>
Public Class GraphTests

    Private ReadOnly Texts As New LanguagePack.LanguagePack()

    <Fact>
    Public Sub FlowGraph_PlotsTheReadingsWithinTheLimitsAndSwitchesBetweenItsViews()
        Using p As New ProgramHarness("-c", "1:rate=360")
            Dim Ch As Channel = StartTest(p, 0, Sub(c)
                                                     With c.Settings.Flow
                                                         .FlowFlowRate = 360 : .FlowDuration = 6 : .FlowEndCondition = EndConditionType.Duration
                                                         .FlowLimitParameter = LimitParameterType.AverageFlow : .FlowMeterMode = False
                                                         .FlowLimitType = LimitThresholdType.Percent : .FlowLimitUpper = 10 : .FlowLimitLower = 10
                                                     End With
                                                     c.Graph.DisplayedParameter = Graph.LimitParameterType.AverageFlow
                                                 End Sub)
            ' The graph is shown once the test is over: it is drawn from the readings kept.
            p.WaitUntil(Function() Ch.CurrentSequence(0).StepComplete, 20)
            p.Click(p.Main.cmdFlowGraph)
            Assert.True(p.OnScreen(p.Main.chtFlow))
            Assert.Equal(Texts.strHideGraph, p.Run(Function() p.Main.cmdFlowGraph.Text))

            Dim Chart As LineChart = p.Main.chtFlow
            Dim Bucket As List(Of Readings) = Ch.CurrentSequence(0).DataBucket
            Assert.Equal(CLng(Bucket.Last().Seconds), p.Run(Function() CLng(Chart.XAxis.MaxValue)))
            ' Average flow against its limits, 360 mL/h +/-10 %, both on the chart.
            Dim Avg As DataSeries = Assert.Single(Shown(p, Chart))
            Assert.Equal(Bucket.Select(Function(r) r.AvgFlow), Avg.DataItems.Cast(Of DataItem).Select(Function(d) CSng(d.Y)))
            Assert.Equal(Bucket.Select(Function(r) CLng(r.Seconds)), Avg.DataItems.Cast(Of DataItem).Select(Function(d) CLng(d.X)))
            Dim Axis As LinearYAxisFloat = CType(Avg.YAxis, LinearYAxisFloat)
            Assert.Equal({396.0F, 324.0F}, Axis.LimitLines.Cast(Of LimitLineFloat).Select(Function(l) CSng(Math.Round(l.LimitValue, 3))))
            Assert.Equal(Math.Max(396, Bucket.Last().MaxAvgFlow * 1.1F), CSng(Axis.MaxValue), 2)
            Assert.Equal(Texts.strAvgFlow & " (mL/hr)", Axis.Description)
            Assert.Same(Axis, Assert.Single(VisibleAxes(p, Chart)))

            ' The view buttons: volume, percent error, then average and instantaneous flow.
            p.Click(p.Main.cmdFlowGraphVolume)
            Dim Volume As DataSeries = Assert.Single(Shown(p, Chart))
            Assert.Equal(Bucket.Select(Function(r) r.Volume), Volume.DataItems.Cast(Of DataItem).Select(Function(d) CSng(d.Y)))
            Assert.Equal(Bucket.Last().MaxVolume * 1.1F, CSng(Volume.YAxis.MaxValue), 4)
            Assert.Same(Volume.YAxis, Assert.Single(VisibleAxes(p, Chart)))
            p.Click(p.Main.cmdFlowGraphPercentError)
            Dim PercentError As DataSeries = Assert.Single(Shown(p, Chart))
            Assert.Equal(Bucket.Select(Function(r) r.PercentError), PercentError.DataItems.Cast(Of DataItem).Select(Function(d) CSng(d.Y)))
            Assert.Equal(Bucket.Last().MinPercentErrror * 1.1F, CSng(PercentError.YAxis.MinValue), 2)
            p.Click(p.Main.cmdFlowGraphAvgInst)
            Assert.Equal({Texts.strAvgFlow & " (mL/hr)", Texts.strInstFlow & " (mL/hr)"}, Shown(p, Chart).Select(Function(s) s.YAxis.Description))
            Assert.Equal(2, VisibleAxes(p, Chart).Count)

            p.Click(p.Main.cmdFlowGraph)
            Assert.False(p.Run(Function() p.Main.pnlFlowGraph.Visible))
            Assert.True(p.Run(Function() p.Main.pnlFlowDone.Visible))
            Assert.Equal(Texts.strShowGraph, p.Run(Function() p.Main.cmdFlowGraph.Text))
        End Using
    End Sub

    <Fact>
    Public Sub PcaGraph_PlotsTheInstantFlowWithItsBolusBelowTheTopOfTheAxis()
        ' A basal 36 mL/h with a 0.5 mL bolus at 900 mL/h every 3 s.
        Using p As New ProgramHarness("-c", "1:rate=36,bolus=0.5/3/900")
            Dim Ch As Channel = StartTest(p, 1, Sub(c)
                                                     With c.Settings.Pca
                                                         .PcaBasalFlow = 36 : .PcaDuration = 6 : .PcaMeterMode = False
                                                     End With
                                                 End Sub)
            p.Click(p.Main.cmdPcaGraph)
            Assert.True(p.OnScreen(p.Main.chtPca))
            p.WaitUntil(Function() Ch.CurrentSequence(0).StepComplete, 20)

            Dim Chart As LineChart = p.Main.chtPca
            Dim Bucket As List(Of Readings) = Ch.CurrentSequence(0).DataBucket
            Dim Flow As DataSeries = Assert.Single(Shown(p, Chart))
            Assert.Equal(Bucket.Select(Function(r) r.InstFlow), Flow.DataItems.Cast(Of DataItem).Select(Function(d) CSng(d.Y)))
            Assert.InRange(Bucket.Max(Function(r) r.InstFlow), 500, 1000)
            Assert.Equal(Bucket.Max(Function(r) r.InstFlow) * 1.1F, CSng(Flow.YAxis.MaxValue), 1)
            Assert.Equal(CLng(Bucket.Last().Seconds), p.Run(Function() CLng(Chart.XAxis.MaxValue)))
        End Using
    End Sub

    <Fact>
    Public Sub OcclusionGraph_PlotsThePressureRisingBetweenTheLimitLines()
        ' The pressure rises 5 PSI/s up to 25 PSI; the limits are 10 and 30 PSI.
        Using p As New ProgramHarness("-c", "1:rise=5,max=25")
            StartTest(p, 2, Sub(c)
                                With c.Settings.Occ
                                    .OccUpperLimit = 30 : .OccLowerLimit = 10 : .OccMeterMode = False
                                End With
                            End Sub)
            p.Click(p.Main.cmdOccGraph)
            Assert.True(p.OnScreen(p.Main.chtOcc))
            p.WaitUntil(Function() p.Main.Channels(0).DataBucket.Count >= 4)

            ' Read in one go on the program's thread, between two readings.
            Dim Unit As Single = PressureMultiplier
            Dim Bucket As Single() = Nothing, Points As Single() = Nothing, Limits As Single() = Nothing, Top As Single
            p.Run(Sub()
                      Dim Pressure As DataSeries = Assert.Single(Shown(Nothing, p.Main.chtOcc))
                      Bucket = p.Main.Channels(0).DataBucket.Select(Function(r) r.Pressure * Unit).ToArray()
                      Points = Pressure.DataItems.Cast(Of DataItem).Select(Function(d) CSng(d.Y)).ToArray()
                      Limits = Pressure.YAxis.LimitLines.Cast(Of LimitLineFloat).Select(Function(l) l.LimitValue).ToArray()
                      Top = CSng(Pressure.YAxis.MaxValue)
                  End Sub)
            Assert.Equal(Bucket, Points)
            Assert.True(Bucket.Last() > Bucket.First())
            Assert.Equal({30 * Unit, 10 * Unit}, Limits)
            Assert.Equal(Math.Max(CSng(Math.Ceiling(Bucket.Max())), 30 * Unit), Top)
        End Using
    End Sub

    ''' <summary>
    ''' Opens a test of channel 1's main menu (0 flow, 1 PCA, 2 occlusion), sets its settings as
    ''' the setup menu leaves them, starts it and waits until it runs.
    ''' </summary>
    Private Function StartTest(ByVal p As ProgramHarness, ByVal Row As Integer, ByVal Setup As Action(Of Channel)) As Channel
        p.SelectRow(p.Main.lstCmd1, Row)
        p.WaitUntil(Function() {p.Main.pnlFlowTest, p.Main.pnlPcaTest, p.Main.pnlOccTest}(Row).Visible)
        Dim Ch As Channel = p.Run(Function() p.Main.Channels(0))
        p.Run(Sub() Setup(Ch))
        p.Click({p.Main.cmdFlowStartStop, p.Main.cmdPcaStartStop, p.Main.cmdOccStartStop}(Row))
        p.WaitUntil(Function() Ch.Active AndAlso Not p.Main.pnlConfiguring.Visible)
        Return Ch
    End Function

    ''' <summary>The chart's series that are drawn (read on the program's thread when p is given).</summary>
    Private Shared Function Shown(ByVal p As ProgramHarness, ByVal Chart As LineChart) As List(Of DataSeries)
        If p Is Nothing Then Return Chart.ChartData.Cast(Of DataSeries).Where(Function(s) s.Visible).ToList()
        Return p.Run(Function() Shown(Nothing, Chart))
    End Function

    ''' <summary>The chart's Y axes that are drawn.</summary>
    Private Shared Function VisibleAxes(ByVal p As ProgramHarness, ByVal Chart As LineChart) As List(Of YAxis)
        Return p.Run(Function() Chart.YAxes.Cast(Of YAxis).Where(Function(a) a.Visible).ToList())
    End Function

End Class
