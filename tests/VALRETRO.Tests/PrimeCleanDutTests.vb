Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports VALRETRO

''' <summary>
''' The channel main menu's Prime, Drain, Clean and DUT Information rows, on channel 1 with the
''' module stand-in on its serial line (its -l log holds every command it received).
''' </summary>
Public Class PrimeCleanDutTests
    Implements IDisposable

    Private ReadOnly Texts As New LanguagePack.LanguagePack()
    Private ReadOnly Log As String = Path.GetTempFileName()
    ''' <summary>What the next keypads are given, each typed and entered.</summary>
    Private ReadOnly Entries As New Queue(Of String)

    <Fact>
    Public Sub Prime_AsksForDoneAndMarksTheChannelPrimed()
        Using p As New ProgramHarness("-m", "1")
            p.SelectRow(p.Main.lstCmd2, 0)

            Assert.Equal({Texts.strPrime & " " & Texts.strChannel & " 1|" & Texts.strPrimeMsgText}, p.Messages)
            Assert.True(p.Run(Function() p.Main.Channels(0).Primed))
            Assert.True(p.Run(Function() p.Main.pnlCommand.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub Drain_IdlesTheModuleShowsItsMessageAndLeavesTheChannelToBePrimedAgain()
        Using p As New ProgramHarness("-m", "1", "-l", Log)
            p.Run(Sub() p.Main.Channels(0).Primed = True)
            File.WriteAllText(Log, "")
            p.SelectRow(p.Main.lstCmd2, 1)

            Assert.Equal({Texts.strDrainChannel & " 1|" & Texts.strDrainChannelMsg}, p.Messages)
            Assert.Equal({"ch1 MODE:FLOWHI", "ch1 CONF:BP 200", "ch1 KEY:AUTO"}, File.ReadAllLines(Log))
            Assert.False(p.Run(Function() p.Main.Channels(0).Primed))
            Assert.True(p.Run(Function() p.Main.pnlCommand.Visible AndAlso p.Main.lstCmd2.SelectedIndex = -1))
        End Using
    End Sub

    <Fact>
    Public Sub Clean_PumpsCountsDownAndLeavesTheModulesCountersUpdated()
        Using p As New ProgramHarness("-m", "1", "-c", "1:odm=10,lc=3", "-l", Log)
            p.Run(Sub() p.Main.Channels(0).Settings.Cleaning.CleaningDuration = 2)
            p.SelectRow(p.Main.lstCmd4, 0)
            Assert.True(p.Run(Function() p.Main.pnlCleaning.Visible))
            File.WriteAllText(Log, "")
            p.Click(p.Main.cmdCleanStartStop)

            p.WaitUntil(Function() p.Main.lblCleanSecondsRemaining.Text = "00h:00m:01s")
            p.WaitUntil(Function() Not p.Main.tmrCh1RunSequence.Enabled)
            ' A completed clean keeps the run time (whole minutes) and resets the clean time.
            Assert.Equal({"ch1 MODE:PUMP", "ch1 CONF:PUMP 50%0", "ch1 KEY:START", "ch1 MODE:FLOWHI", "ch1 CONF:BP 200", "ch1 KEY:AUTO", "ch1 SYS:ODM 10", "ch1 SYS:LC 0"},
                         File.ReadAllLines(Log).Where(Function(Line) Line <> "ch1 R").Select(Function(Line) Line.TrimEnd()))
            Dim ModuleWrite As MethodInfo = GetType(frmMain).GetMethod("ModuleWrite", BindingFlags.Instance Or BindingFlags.NonPublic)
            Assert.Equal({"10", "0"}, p.Run(Function() {"sys:odm?", "sys:lc?"}.Select(Function(Query) CStr(ModuleWrite.Invoke(p.Main, {0, Query & vbCr, 0, 50}))).ToArray()))
            Assert.Equal(Texts.strStart, p.Run(Function() p.Main.cmdCleanStartStop.Text))
        End Using
    End Sub

    <Fact>
    Public Sub DutInformation_KeepsWhatIsTypedOnTheKeypadUntilCleared()
        Using p As New ProgramHarness("-m", "1")
            p.DialogHandler = AddressOf Answer
            p.SelectRow(p.Main.lstCmd4, 1)
            Assert.True(p.Run(Function() p.Main.pnlDutInfo.Visible))
            Entries.Enqueue("acme")
            p.Click(p.Main.txtDutManuf)
            Entries.Enqueue("sn42")
            p.Click(p.Main.txtDutSerial)
            Assert.Empty(Entries)

            p.Click(p.Main.cmdDutInfoBack)
            Assert.True(p.Run(Function() p.Main.pnlCommand.Visible))
            p.SelectRow(p.Main.lstCmd4, 1)
            Assert.Equal({"acme", "sn42", ""}, p.Run(Function() {p.Main.txtDutManuf.Text, p.Main.txtDutSerial.Text, p.Main.txtDutModel.Text}))
            Assert.Equal("acme", p.Run(Function() p.Main.Channels(0).DutInfo.Manufacturer))

            p.Click(p.Main.cmdDutInfoClear)
            Assert.Equal({"", ""}, p.Run(Function() {p.Main.txtDutManuf.Text, p.Main.Channels(0).DutInfo.Serial}))
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Log)
    End Sub

    ''' <summary>Types the next entry on the keypad and presses Enter.</summary>
    Private Sub Answer(ByVal Dialog As Form)
        Assert.Equal(New Rectangle(0, 0, 800, 480), Dialog.Bounds)
        For Each Key As Char In Entries.Dequeue()
            ProgramHarness.Tap(CType(Dialog.Controls.Find("kbKeypad55x45", True)(0), EvreRex.Keyboard.KeyboardControl), Key)
        Next
        ProgramHarness.Tap(CType(Dialog.Controls.Find("kbCommandKeys", True)(0), EvreRex.Keyboard.KeyboardControl), "Enter")
    End Sub

End Class
