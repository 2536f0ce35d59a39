Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports VALRETRO

''' <summary>
''' System Tools: the System Setup rows (pressure unit, sampling window, time and date, language),
''' System Maintenance behind its access code, the debug terminal, and the settings kept in the
''' frame profile over a restart.
''' </summary>
Public Class SystemToolsTests
    Implements IDisposable

    Private ReadOnly Entries As New Queue(Of String)
    ''' <summary>The day the date dialog showed when it opened, and of how many.</summary>
    Private Opened As String
    Private ReadOnly SecondLanguage As String = Path.Combine(Globals.LanguagePackDirectory, "Zweite.lng")

    ''' <summary>Each test starts from the shipped (default) frame profile.</summary>
    Public Sub New()
        File.Delete(Globals.FrameProfileFilePath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Globals.FrameProfileFilePath)
        File.Delete(SecondLanguage)
        Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\SyraLor")
            Key.DeleteValue("AccessCode", False)
        End Using
    End Sub

    <Fact>
    Public Sub PressureUnitmmHg_TheFlowTestShowsItsBackPressureInmmHg()
        Using p As ProgramHarness = OpenSetup("-m", "1")
            p.SelectRow(p.Main.lstSystemSetup, 0)
            p.SelectRow(p.Main.lstSystemSetup, 0)
            p.SelectTab(0)
            p.SelectRow(p.Main.lstCmd1, 0)
            p.Click(p.Main.cmdFlowStartStop)

            ' The module holds the flow test's back pressure, 0.2 PSI = 10.38 mmHg.
            p.WaitUntil(Function() p.Main.lblFlowPressure.Text = "10.38", 20)
            Assert.Equal("mmHg", p.Run(Function() p.Main.lblFlowPressUnits.Text))
        End Using
    End Sub

    <Fact>
    Public Sub SamplingWindow_SizesTheAveragingAndShowsInTheMenu()
        Using p As ProgramHarness = OpenSetup("-m", "1")
            Enter(p, p.Main.lstSystemSetup, 2, "5")

            Assert.Equal(5, p.Run(Function() p.Main.FrameProfile.FlowAveragingWindow))
            Assert.Equal(5, Globals.InstFlowReadings(3).Length)
            Assert.Equal("5 " & New LanguagePack.LanguagePack().strSeconds, Shown(p, p.Main.lstSystemSetup, 2))
        End Using
    End Sub

    <Fact>
    Public Sub SetTimeAndDate_TheClockShowsTheDateSet()
        OpenNETCF.WindowsCE.DateTimeHelper.LocalTime = New Date(2026, 2, 16, 9, 30, 0)
        Using p As ProgramHarness = OpenSetup("-m", "1")
            p.SelectRow(p.Main.lstSystemSetup, 3)

            ' The dialog opened on the clock's date, in a February of 28 days.
            Assert.Equal("16 of 28", Opened)

            ' 4 July 2030, shown day first as chosen.
            p.WaitUntil(Function() p.Main.lblDateTime.Text.EndsWith(" 4/7/2030"))
            Assert.Equal(2030, OpenNETCF.WindowsCE.DateTimeHelper.LocalTime.Year)
        End Using
    End Sub

    <Fact>
    Public Sub SecondLanguagePack_IsListedAndItsTextsShow()
        File.WriteAllText(SecondLanguage, "{""strSystemSetup"": ""Systemeinstellungen""}")
        Using p As ProgramHarness = OpenSetup("-m", "1")
            p.SelectRow(p.Main.lstSystemSetup, 6)
            Assert.Equal("Zweite", Shown(p, p.Main.lstSystemSetup, 1, "Setting"))
            p.SelectRow(p.Main.lstSystemSetup, 1)

            Assert.Equal("Systemeinstellungen", p.Run(Function() p.Main.lblSystemSetupTitle.Text))
            Assert.Equal("Zweite", Shown(p, p.Main.lstSystemSetup, 6))
        End Using
    End Sub

    <Fact>
    Public Sub SystemMaintenance_OpensOnlyForTheAccessCodeInTheRegistry()
        Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SyraLor", "AccessCode", "4321")
        Using p As ProgramHarness = OpenSetup("-m", "1")
            Enter(p, p.Main.lstSystemSetup, 5, "1234")
            Assert.False(p.Run(Function() p.Main.pnlSettingsSystemMaintenance.Visible))

            Enter(p, p.Main.lstSystemSetup, 5, "4321")
            Assert.True(p.Run(Function() p.Main.pnlSettingsSystemMaintenance.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub DebugTerminal_SendsToTheChosenModuleAndShowsItsReply()
        Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SyraLor", "AccessCode", "1")
        Using p As ProgramHarness = OpenSetup("-m", "1,2", "-c", "2:ver=DT7319222")
            Enter(p, p.Main.lstSystemSetup, 5, "1")
            p.SelectRow(p.Main.lstSystemMaintenance, 2)
            p.Run(Sub()
                      p.Main.chkDebugTerminal.Checked = True
                      p.Main.cboComPort.SelectedIndex = 1
                      ProgramHarness.Touch(p.Main.cboSendCommand)
                  End Sub)
            p.WaitUntil(Function() p.Main.cboSendCommand.Focused)
            ProgramHarness.TypeKeys("SYS:VER?")
            p.WaitUntil(Function() p.Main.cboSendCommand.Text = "SYS:VER?")
            p.Click(p.Main.cmdSendDropDown)

            p.WaitUntil(Function() p.Main.txtComInput.Text.Contains("DT7319222"))
        End Using
    End Sub

    <Fact>
    Public Sub Restart_KeepsThePressureUnitAndGrams()
        Using p As ProgramHarness = OpenSetup("-m", "1")
            p.SelectRow(p.Main.lstSystemSetup, 0)
            p.SelectRow(p.Main.lstSystemSetup, 3)
            p.SelectRow(p.Main.lstSystemSetup, 7)
            p.SelectRow(p.Main.lstSystemSetup, 0)
        End Using

        Using p As New ProgramHarness("-m", "1")
            Assert.Equal("kPa", p.Run(Function() p.Main.lblFlowPressUnits.Text))
            Assert.True(p.Run(Function() p.Main.FrameProfile.DensityMode))
        End Using
    End Sub

    ''' <summary>Starts the program and opens System Tools, System Setup; dialogs go to Answer.</summary>
    Private Function OpenSetup(ParamArray DeviceOptions() As String) As ProgramHarness
        Dim p As New ProgramHarness(DeviceOptions)
        p.DialogHandler = AddressOf Answer
        p.SelectTab(5)
        p.SelectRow(p.Main.lstSettings1, 0)
        p.WaitUntil(Function() p.Main.pnlSettingsSystemSetup.Visible)
        Return p
    End Function

    ''' <summary>Taps a row whose numpad is given Value.</summary>
    Private Sub Enter(ByVal p As ProgramHarness, ByVal List As EvreRex.TouchList.TouchList, ByVal Row As Integer, ByVal Value As String)
        Entries.Enqueue(Value)
        p.SelectRow(List, Row)
        Assert.Empty(Entries)
    End Sub

    ''' <summary>The text a list shows in a row's column ("Setting" or "Value"), once drawn.</summary>
    Private Function Shown(ByVal p As ProgramHarness, ByVal List As EvreRex.TouchList.TouchList, ByVal Row As Integer, Optional ByVal Column As String = "Value") As String
        Return p.Run(Function()
                         Using Picture As New Bitmap(List.Width, List.Height)
                             List.DrawToBitmap(Picture, New Rectangle(Point.Empty, List.Size))
                         End Using
                         Return CStr(List.Rows(Row).Items(Column).Data)
                     End Function)
    End Function

    ''' <summary>
    ''' The date dialog gets 4 July 2030, day first, and OK; a numpad gets the next entry and
    ''' Enter.
    ''' </summary>
    Private Sub Answer(ByVal Dialog As Form)
        Dim Clock As frmDateTime = TryCast(Dialog, frmDateTime)
        If Clock IsNot Nothing Then
            Assert.Equal(New Rectangle(0, 0, 800, 480), Clock.Bounds)
            Opened = Clock.cboDay.Text & " of " & Clock.cboDay.Items.Count
            Clock.cboYear.SelectedIndex = 30
            Clock.cboMonth.SelectedIndex = 6
            Clock.cboDay.SelectedIndex = 3
            Clock.cboDateFormat.SelectedIndex = 1
            ProgramHarness.Press(Clock.cmdOk, New Point(5, 5))
            Exit Sub
        End If
        If Entries.Count = 0 Then Exit Sub
        Dim Pad As EvreRex.Keyboard.KeyboardControl = CType(Dialog.Controls.Find("kbNumpad", True)(0), EvreRex.Keyboard.KeyboardControl)
        For Each Key As Char In Entries.Dequeue()
            ProgramHarness.Tap(Pad, Key)
        Next
        ProgramHarness.Tap(Pad, "Enter")
    End Sub

End Class
