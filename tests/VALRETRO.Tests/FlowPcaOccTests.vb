Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports VALRETRO

''' <summary>
''' The flow, PCA and occlusion tests as a user runs them on channel 1: main menu, the test's
''' settings entered through the numpad and duration dialogs, Start, the module stand-in's
''' readings, the end of the test and its pass or fail on the screen. Every setting a run depends
''' on is entered, since the frame profile keeps the last ones.
''' </summary>
Public Class FlowPcaOccTests

    ''' <summary>The program's texts, from its language pack.</summary>
    Private ReadOnly Property Texts As LanguagePack.LanguagePack
        Get
            Return CurrentLanguage
        End Get
    End Property
    ''' <summary>What the next numpad or duration dialogs are given, each typed and entered.</summary>
    Private ReadOnly Entries As New Queue(Of String)

    <Fact>
    Public Sub FlowTest_PassesAtThePumpsRate()
        Using p As ProgramHarness = Start("-c", "1:rate=370")
            Open(p, 0)
            ' Set to 360 mL/h for 3 s, average flow within +/-10 %; the pump gives 370 mL/h.
            SetFlow(p, "360", "0000003", 2, 0, "10", 0)

            Assert.Equal(Texts.strTestPassed, Run(p, p.Main.cmdFlowStartStop, p.Main.lblFlowStatus, p.Main.lblFlowTestPassFail))
            ' View All shows the test and its readings.
            Assert.Equal(Texts.strFlowTest, p.Run(Function() p.Main.lblViewAll1Test.Text))
            Assert.Equal(Control.DefaultForeColor, p.Run(Function() p.Main.lblViewAll1Test.ForeColor))
            Assert.InRange(CSng(p.Run(Function() p.Main.lblViewAll1FlowAvgFlow.Text)), 365, 375)
            Assert.Equal("00h:00m:03s", p.Run(Function() p.Main.lblFlowDoneSeconds.Text))
            Assert.InRange(CSng(p.Run(Function() p.Main.lblFlowDoneAvgFlow.Text)), 365, 375)
            Assert.Equal(Texts.strAverageFlow & " " & Texts.strWithinTestLimits & " (324-396) mL/hr", p.Run(Function() p.Main.lblFlowTestFailMsg.Text))
            ' The channel was primed before its first test.
            Assert.StartsWith(Texts.strPrime & " " & Texts.strChannel & " 1|", p.Messages(0))
            p.SelectTab(4)
            Assert.True(p.OnScreen(p.Main.pnlViewAll1Flow))

        End Using
    End Sub

    <Fact>
    Public Sub FlowTest_FailsAboveItsLimits()
        Using p As ProgramHarness = Start("-c", "1:rate=360")
            Open(p, 0)
            SetFlow(p, "200", "0000002", 2, 0, "10", 0)
            Assert.Equal(Texts.strTestFailed, Run(p, p.Main.cmdFlowStartStop, p.Main.lblFlowStatus, p.Main.lblFlowTestPassFail))
            Assert.Equal(Texts.strAverageFlow & " " & Texts.strAboveTestLimits & " (180-220) mL/hr", p.Run(Function() p.Main.lblFlowTestFailMsg.Text))
        End Using
    End Sub

    <Fact>
    Public Sub PcaTest_PassesOnTheBolusFlowAndFailsWithNoBolus()
        ' Basal 36 mL/h and a bolus of 0.2 mL at 360 mL/h every 4 s (4-6 s, 8-10 s ...).
        Using p As ProgramHarness = Start("-c", "1:rate=36,bolus=0.2/4/360")
            Open(p, 1)
            Enter(p, p.Main.lstPca1, 0, "36")
            Enter(p, p.Main.lstPca1, 1, "0000007")
            p.SelectRow(p.Main.lstPca1, 6)
            p.SelectRow(p.Main.lstPca1, 0)
            ' Bolus flow 240 mL/h +/-40 %.
            p.SelectRow(p.Main.lstPca1, 2)
            p.SelectRow(p.Main.lstPca1, 0)
            p.SelectRow(p.Main.lstPca1, 1)
            Enter(p, p.Main.lstPca1, 1, "240")
            p.SelectRow(p.Main.lstPca1, 2)
            p.SelectRow(p.Main.lstPca1, 0)
            p.SelectRow(p.Main.lstPca1, 1)
            Enter(p, p.Main.lstPca1, 1, "40")
            Enter(p, p.Main.lstPca1, 2, "40")
            ' Done in the limit type menu keeps the tolerances.
            p.SelectRow(p.Main.lstPca1, 0)
            p.SelectRow(p.Main.lstPca1, 3)
            p.SelectRow(p.Main.lstPca1, 4)
            p.SelectRow(p.Main.lstPca1, 4)

            Assert.Equal(Texts.strTestPassed, Run(p, p.Main.cmdPcaStartStop, p.Main.lblPcaStatus, p.Main.lblPcaTestPassFail))
            Assert.Equal("1", p.Run(Function() p.Main.lblViewAll1PcaBolusCount.Text))

            ' Back to the settings. 3 s end before the first bolus: with no bolus the test fails.
            p.Click(p.Main.cmdPcaBack)
            Enter(p, p.Main.lstPca1, 1, "0000003")
            Assert.Equal(Texts.strTestFailed, Run(p, p.Main.cmdPcaStartStop, p.Main.lblPcaStatus, p.Main.lblPcaTestPassFail))
            Assert.Equal("--", p.Run(Function() p.Main.lblViewAll1PcaBolusCount.Text))
        End Using
    End Sub

    <Fact>
    Public Sub OcclusionTest_PeakPressureWithinTheLimitsPassesAboveFails()
        ' The line's pressure rises at 10 PSI/s to 15 PSI, where the pump stops.
        Using p As ProgramHarness = Start("-c", "1:rise=10,max=15")
            Open(p, 2)
            p.SelectRow(p.Main.lstOcc1, 0)
            p.SelectRow(p.Main.lstOcc1, 0)
            p.SelectRow(p.Main.lstOcc1, 1)
            p.SelectRow(p.Main.lstOcc1, 1)
            p.SelectRow(p.Main.lstOcc1, 2)
            p.SelectRow(p.Main.lstOcc1, 0)
            Enter(p, p.Main.lstOcc1, 3, Pressure(20))
            Enter(p, p.Main.lstOcc1, 4, Pressure(10))

            Assert.Equal(Texts.strTestPassed, Occlusion(p))
            Assert.Equal(Pressure(15), p.Run(Function() p.Main.lblOccDonePressure.Text))
            Assert.StartsWith(Texts.strPressure & " " & Texts.strWithinTestLimits, p.Run(Function() p.Main.lblOccTestFailMsg.Text))

            p.Click(p.Main.cmdOccBack)
            Enter(p, p.Main.lstOcc1, 3, Pressure(12))
            Assert.Equal(Texts.strTestFailed, Occlusion(p))
            Assert.StartsWith(Texts.strPressure & " " & Texts.strAboveTestLimits, p.Run(Function() p.Main.lblOccTestFailMsg.Text))
        End Using
    End Sub

    ''' <summary>
    ''' Instant flow is averaged over the sampling window set in System Setup: a 2 s bolus at
    ''' 360 mL/h seen through a 5 s window never shows as 360 mL/h.
    ''' </summary>
    <Fact>
    Public Sub InstantFlow_IsAveragedOverTheSamplingWindow()
        Using p As ProgramHarness = Start("-c", "1:rate=0,bolus=0.2/5/360")
            Try
                SetWindow(p, "5")
                p.SelectTab(0)
                Open(p, 0)
                SetFlow(p, "100", "0000010", 1, 1, "1000", 0)
                Run(p, p.Main.cmdFlowStartStop, p.Main.lblFlowStatus, p.Main.lblFlowTestPassFail)
                Assert.InRange(CSng(p.Run(Function() p.Main.lblFlowDoneMaxInstFlow.Text)), 100, 250)
            Finally
                SetWindow(p, "1")
            End Try
        End Using
    End Sub

    ''' <summary>A test that ends by volume ends when the VTBI is infused, long before its duration.</summary>
    <Fact>
    Public Sub FlowTest_EndsByVolumeWhenTheVtbiIsInfused()
        Using p As ProgramHarness = Start("-c", "1:rate=360")
            Open(p, 0)
            SetFlow(p, "360", "0000100", 0, 1, "20", 1)
            Enter(p, p.Main.lstFlow1, 1, "0.2")

            Assert.Equal(Texts.strTestPassed, Run(p, p.Main.cmdFlowStartStop, p.Main.lblFlowStatus, p.Main.lblFlowTestPassFail))
            Assert.InRange(CSng(p.Run(Function() p.Main.lblFlowDoneVolume.Text)), 0.2, 0.35)
            Assert.InRange(p.Run(Function() p.Main.Channels(0).CurrentSequence(0).DataBucket.Last().Seconds), 2, 3)
        End Using
    End Sub

    ''' <summary>A module reporting an error status stops the test, which is shown incomplete.</summary>
    <Fact>
    Public Sub ModuleErrorStatus_StopsTheTest()
        Dim Log As String = Path.GetTempFileName()
        Using p As ProgramHarness = Start("-c", "1:rate=360,err=4@2", "-l", Log)
            Open(p, 0)
            SetFlow(p, "360", "0000010", 2, 0, "10", 0)

            Assert.Equal(Texts.strTestIncomplete, Run(p, p.Main.cmdFlowStartStop, p.Main.lblFlowStatus, p.Main.lblFlowTestPassFail))
            Assert.Equal(Texts.strModuleErrorDetected, p.Run(Function() p.Main.lblFlowTestFailMsg.Text))
            Assert.InRange(p.Run(Function() p.Main.Channels(0).CurrentSequence(0).DataBucket.Last().Seconds), 2, 3)
            Assert.Contains("ch1 KEY:RESTART", File.ReadAllLines(Log))
        End Using
        File.Delete(Log)
    End Sub

    ''' <summary>Starts the program on the stand-in; the numpad and duration dialogs take Entries.</summary>
    Private Function Start(ParamArray DeviceOptions() As String) As ProgramHarness
        Dim p As New ProgramHarness(DeviceOptions)
        p.DialogHandler = AddressOf Answer
        Return p
    End Function

    ''' <summary>Opens a test of the main menu (0 flow, 1 PCA, 2 occlusion) on channel 1.</summary>
    Private Sub Open(ByVal p As ProgramHarness, ByVal Row As Integer)
        p.SelectRow(p.Main.lstCmd1, Row)
        p.WaitUntil(Function() {p.Main.pnlFlowTest, p.Main.pnlPcaTest, p.Main.pnlOccTest}(Row).Visible)
        Assert.True(p.OnScreen({p.Main.lstFlow1, p.Main.lstPca1, p.Main.lstOcc1}(Row)))
    End Sub

    ''' <summary>
    ''' Enters a flow test's rate, duration, limit parameter (row of its menu: 0 volume, 1 instant,
    ''' 2 average flow), limit type (0 percent, 1 value), both tolerances, automatic start and end
    ''' condition (0 duration, 1 volume).
    ''' </summary>
    Private Sub SetFlow(ByVal p As ProgramHarness, ByVal Rate As String, ByVal Duration As String, ByVal Parameter As Integer,
                        ByVal LimitType As Integer, ByVal Tolerance As String, ByVal EndCondition As Integer)
        Dim Menu As EvreRex.TouchList.TouchList = p.Main.lstFlow1
        Enter(p, Menu, 0, Rate)
        Enter(p, Menu, 2, Duration)
        p.SelectRow(Menu, 3)
        p.SelectRow(Menu, 0)
        p.SelectRow(Menu, Parameter)
        p.SelectRow(Menu, 1)
        p.SelectRow(Menu, 0)
        p.SelectRow(Menu, LimitType)
        Enter(p, Menu, 1, Tolerance)
        Enter(p, Menu, 2, Tolerance)
        p.SelectRow(Menu, 4)
        p.SelectRow(Menu, 3)
        p.SelectRow(Menu, 5)
        p.SelectRow(Menu, 0)
        p.SelectRow(Menu, 6)
        p.SelectRow(Menu, EndCondition)
    End Sub

    ''' <summary>Sets System Setup's flow sampling window.</summary>
    Private Sub SetWindow(ByVal p As ProgramHarness, ByVal Window As String)
        p.SelectTab(5)
        If Not p.Run(Function() p.Main.pnlSettingsSystemSetup.Visible) Then p.SelectRow(p.Main.lstSettings1, 0)
        p.WaitUntil(Function() p.Main.pnlSettingsSystemSetup.Visible)
        Enter(p, p.Main.lstSystemSetup, 2, Window)
        Assert.Equal(CInt(Window), p.Run(Function() p.Main.FrameProfile.FlowAveragingWindow))
    End Sub

    ''' <summary>Taps a settings row whose dialog is given Value.</summary>
    Private Sub Enter(ByVal p As ProgramHarness, ByVal List As EvreRex.TouchList.TouchList, ByVal Row As Integer, ByVal Value As String)
        Entries.Enqueue(Value)
        p.SelectRow(List, Row)
        Assert.Empty(Entries)
    End Sub

    ''' <summary>A pressure in PSI as the screen shows it, in the unit the profile sets.</summary>
    Private Shared Function Pressure(ByVal Psi As Single) As String
        Return Format(Psi * PressureMultiplier, PressureFormat)
    End Function

    ''' <summary>
    ''' Starts the test, waits until it runs (and, with Seconds, checks View All's reading of it
    ''' meanwhile, on the View All page), then until it has ended, and reads its pass or fail label.
    ''' </summary>
    Private Function Run(ByVal p As ProgramHarness, ByVal StartStop As Control, ByVal Status As Control, ByVal PassFail As Control,
                         Optional ByVal Seconds As Integer = 0) As String
        p.Click(StartStop)
        p.WaitUntil(Function() Status.Text = Texts.strStatusRunning)
        If Seconds > 0 Then
            p.WaitUntil(Function() p.Main.lblViewAll1FlowSeconds.Text <> Seconds2(0))
            Assert.Equal(Texts.strFlowTest, p.Run(Function() p.Main.lblViewAll1Test.Text))
            Assert.InRange(CSng(p.Run(Function() p.Main.lblViewAll1FlowAvgFlow.Text)), 365, 375)
        End If
        p.WaitUntil(Function() Not p.Main.pnlConfiguring.Visible AndAlso
                        (Status.Text = Texts.strComplete AndAlso (PassFail.Text = Texts.strTestPassed OrElse PassFail.Text = Texts.strTestFailed) OrElse
                         Status.Text = Texts.strStopped AndAlso PassFail.Text = Texts.strTestIncomplete), 30)
        Return p.Run(Function() PassFail.Text)
    End Function

    Private Shared Function Seconds2(ByVal Seconds As Integer) As String
        Return "00h:00m:" & Format(Seconds, "00s")
    End Function

    ''' <summary>Runs the occlusion test and presses Alarm once the pump has stopped at its peak.</summary>
    Private Function Occlusion(ByVal p As ProgramHarness) As String
        p.Click(p.Main.cmdOccStartStop)
        p.WaitUntil(Function() p.Main.lblOccStatus.Text = Texts.strStatusRunning AndAlso p.Main.lblOccPress.Text = Pressure(15) AndAlso p.Main.cmdOccAlarm.Enabled)
        Assert.True(p.OnScreen(p.Main.cmdOccAlarm))
        p.Click(p.Main.cmdOccAlarm)
        p.WaitUntil(Function() p.Main.lblOccStatus.Text = Texts.strComplete AndAlso
                        (p.Main.lblOccTestPassFail.Text = Texts.strTestPassed OrElse p.Main.lblOccTestPassFail.Text = Texts.strTestFailed), 20)
        Return p.Run(Function() p.Main.lblOccTestPassFail.Text)
    End Function

    ''' <summary>
    ''' Types the next entry on the dialog's keypad, from the duration's hours box on, which a tap
    ''' selects, and presses Enter (Cancel with none).
    ''' </summary>
    Private Sub Answer(ByVal Dialog As Form)
        Assert.Equal(New Rectangle(0, 0, 800, 480), Dialog.Bounds)
        Dim Pad As EvreRex.Keyboard.KeyboardControl = CType(Dialog.Controls.Find("kbNumpad", True)(0), EvreRex.Keyboard.KeyboardControl)
        If Entries.Count = 0 Then
            ProgramHarness.Tap(Pad, "Escape")
            Exit Sub
        End If
        For Each Hours As Control In Dialog.Controls.Find("txtHours", True)
            ProgramHarness.Press(Hours, New Point(1, 1))
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Hours, {EventArgs.Empty})
        Next
        For Each Key As Char In Entries.Dequeue()
            ProgramHarness.Tap(Pad, Key)
        Next
        ProgramHarness.Tap(Pad, "Enter")
    End Sub

End Class
