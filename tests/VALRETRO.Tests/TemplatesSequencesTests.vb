Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports VALRETRO

''' <summary>
''' Test templates, saved results and auto-sequences as a user runs them from a channel's main
''' menu: the load/save dialog is answered as a user would (a name typed on its keypad, or a file
''' picked in its list, then OK), settings through the numpad and duration dialogs.
''' </summary>
Public Class TemplatesSequencesTests

    Private Const Disk As String = "/Hard Disk/IPA-3400"
    Private ReadOnly Texts As New LanguagePack.LanguagePack()
    ''' <summary>What the next keypad, numpad or duration dialogs are given, each typed and entered.</summary>
    Private ReadOnly Entries As New Queue(Of String)
    ''' <summary>The file the next load/save dialog picks (load) or is given (save, typed without its type).</summary>
    Private FileName As String
    ''' <summary>The taps given to the load/save dialog's OK.</summary>
    Private OkTaps As Integer

    <Fact>
    Public Sub SaveSetup_WritesTheTemplate_LoadTestTemplateReadsItIntoAnotherChannel()
        File.Delete(Disk & "/Configuration/tpl17.tst")
        Using p As ProgramHarness = Start("-m", "1,2")
            p.SelectRow(p.Main.lstCmd1, 0)
            Enter(p, p.Main.lstFlow1, 0, "123")
            FileName = "tpl17"
            p.Click(p.Main.cmdFlowSaveTest)
            p.WaitUntil(Function() File.Exists(Disk & "/Configuration/tpl17.tst"))
            ' One tap on OK saves, right after the keypad that took the name has closed.
            Assert.Equal(1, OkTaps)
            Assert.Equal("tpl17", p.Run(Function() p.Main.Channels(0).FlowTestTemplateFilename))

            p.SelectTab(1)
            FileName = "tpl17.tst"
            p.SelectRow(p.Main.lstCmd3, 0)
            Assert.True(p.Run(Function() p.Main.pnlFlowTest.Visible))
            Assert.Equal(123, p.Run(Function() p.Main.Channels(1).Settings.Flow.FlowFlowRate))
            Assert.Equal("tpl17", p.Run(Function() p.Main.Channels(1).FlowTestTemplateFilename))
            Assert.Empty(p.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteInTheSaveDialog_DeletesTheFilePickedInItsList()
        Dim Picked As String = Disk & "/Configuration/del17a.tst", Typed As String = Disk & "/Configuration/del17b.tst"
        File.WriteAllText(Picked, "{}")
        File.WriteAllText(Typed, "{}")
        Using p As ProgramHarness = Start("-m", "1")
            p.SelectRow(p.Main.lstCmd1, 0)
            ' In the save dialog a file is picked, another name typed, Delete tapped (and Yes), then Cancel.
            Dim Busy As Boolean
            p.DialogHandler = Sub(Dialog As Form)
                                  Dim LoadSave As frmLoadSave_v3 = TryCast(Dialog, frmLoadSave_v3)
                                  If LoadSave Is Nothing OrElse Busy Then Exit Sub
                                  Busy = True
                                  Dim Click As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
                                  If File.Exists(Picked) AndAlso File.Exists(Typed) Then
                                      Dim Item As ListViewItem = LoadSave.ListView1.FindItemWithText("del17a.tst")
                                      Item.Focused = True
                                      Item.Selected = True
                                      LoadSave.txtFileName.Text = "del17b.tst"
                                      Click.Invoke(LoadSave.imgDelete, {EventArgs.Empty})
                                  Else
                                      Click.Invoke(LoadSave.cmdCancel, {EventArgs.Empty})
                                  End If
                                  Busy = False
                              End Sub
            p.Click(p.Main.cmdFlowSaveTest)
            Assert.False(File.Exists(Picked))
            Assert.True(File.Exists(Typed))
        End Using
        File.Delete(Typed)
    End Sub

    <Fact>
    Public Sub SaveResults_WritesTheFlowTestsResults_ViewSavedResultsShowsThemOnAnotherChannel()
        File.Delete(Disk & "/Data/res17.dat")
        Using p As ProgramHarness = Start("-m", "1,2", "-c", "1:rate=360")
            p.SelectRow(p.Main.lstCmd1, 0)
            Enter(p, p.Main.lstFlow1, 0, "360")
            Enter(p, p.Main.lstFlow1, 2, "0000002")
            p.Click(p.Main.cmdFlowStartStop)
            p.WaitUntil(Function() p.Main.cmdFlowSaveData.Visible, 20)
            Dim AvgFlow As String = p.Run(Function() p.Main.lblFlowDoneAvgFlow.Text)
            Assert.True(p.OnScreen(p.Main.cmdFlowSaveData))
            FileName = "res17"
            p.Click(p.Main.cmdFlowSaveData)
            Dim Saved As SequenceData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of SequenceData)(File.ReadAllText(Disk & "/Data/res17.dat"))
            Assert.True(Saved.SingleTest)
            Assert.Equal(360, Saved.CurrentSequence(0).Settings.Flow.FlowFlowRate)

            p.SelectTab(1)
            ' A results file that fails to load, or an empty one, shows its message and leaves the
            ' main menu up.
            For Each Bad As String In {"{", ""}
                File.WriteAllText(Disk & "/Data/bad17.dat", Bad)
                FileName = "bad17.dat"
                p.SelectRow(p.Main.lstCmd3, 1)
                Assert.StartsWith(Texts.strInvalidTestFile & "|", p.Messages.Last())
                Assert.True(p.OnScreen(p.Main.lstCmd3))
            Next
            FileName = "res17.dat"
            p.SelectRow(p.Main.lstCmd3, 1)
            p.WaitUntil(Function() p.Main.cmdFlowSaveData.Visible)
            Assert.True(p.Run(Function() p.Main.pnlFlowTest.Visible))
            Assert.Equal(AvgFlow, p.Run(Function() p.Main.lblFlowDoneAvgFlow.Text))
            Assert.Equal("00h:00m:02s", p.Run(Function() p.Main.lblFlowDoneSeconds.Text))
        End Using
    End Sub

    <Fact>
    Public Sub AutoSequence_BuiltSavedLoadedAndRun_ShowsItsResults_NextDutStartsItAgain()
        File.Delete(Disk & "/Configuration/seq17.seq")
        Using p As ProgramHarness = Start("-m", "1,2", "-c", "2:rate=300")
            p.SelectRow(p.Main.lstCmd3, 2)
            p.SelectRow(p.Main.lstAs1, 1)
            Type(p, p.Main.txtAsEditDutManuf, "acme")
            Type(p, p.Main.txtAsEditDutModel, "m1")
            ' An instruction step, then a flow step of 360 mL/h for 2 s titled "rate".
            p.Click(p.Main.cmdAsEditAddStep)
            p.Click(p.Main.cmdAsEditEditDone)
            p.Click(p.Main.cmdAsEditAddStep)
            Assert.True(p.OnScreen(p.Main.cmdAsEditAddOk))
            p.Click(p.Main.cmdAsEditAddOk)
            Check(p, p.Main.optAsEditEditFlowStep)
            Assert.True(p.OnScreen(p.Main.lstAsEditSettings1))
            Enter(p, p.Main.lstAsEditSettings1, 0, "360")
            Enter(p, p.Main.lstAsEditSettings1, 2, "0000002")
            Type(p, p.Main.cmdAsEditEditTitle, "rate")
            p.Click(p.Main.cmdAsEditEditDone)
            FileName = "seq17"
            p.Click(p.Main.cmdAsEditSave)
            Assert.False(p.Run(Function() p.Main.pnlAsEdit.Visible))

            ' Loaded and run on channel 2.
            p.SelectTab(1)
            p.SelectRow(p.Main.lstCmd3, 2)
            FileName = "seq17.seq"
            p.SelectRow(p.Main.lstAs1, 0)
            Assert.Equal("seq17", p.Run(Function() p.Main.lblAsListFilename.Text))
            Dim Steps As List(Of AutoSequenceStep) = p.Run(Function() p.Main.Channels(1).CurrentSequence)
            Assert.Equal({TestType.Instructions, TestType.FlowTest}, Steps.Select(Function(s) s.StepType).ToArray())
            Assert.Equal(Texts.strFlowTest & " - rate", Steps(1).StepTitle)
            Assert.Equal(2, Steps(1).Settings.Flow.FlowDuration)

            p.Click(p.Main.cmdAsListStart)
            p.WaitUntil(Function() p.Main.pnlDutInfo.Visible)
            Assert.Equal("acme", p.Run(Function() p.Main.txtDutManuf.Text))
            p.Click(p.Main.cmdDutInfoNext)
            p.WaitUntil(Function() p.Main.pnlInstrTest.Visible)
            Check(p, p.Main.optInstrPassed)
            p.Click(p.Main.cmdInstrNextStep)
            p.WaitUntil(Function() p.Main.lblFlowTestPassFail.Text = Texts.strTestFailed, 20)
            p.Click(p.Main.cmdFlowNextStep)
            p.WaitUntil(Function() p.Main.pnlASResults.Visible)
            Assert.Equal(2, p.Run(Function() p.Main.lstAsResults1.Rows.Count))
            ' Each row's status item shows the step's verdict in its colour.
            Dim Status = p.Run(Function() p.Main.lstAsResults1.Rows.Cast(Of EvreRex.TouchList.Row).Select(Function(r) CType(p.Main.lstAsResults1.RowStyles(r.NormalRowStyle).ItemStyles(2), EvreRex.TouchList.ItemStyleLabel)).Select(Function(l) l.Text & " " & l.ForeColor.Name).ToArray())
            Assert.Equal({Texts.strPassed & " Lime", Texts.strFailed & " Red"}, Status)

            ' Next DUT keeps the unsaved results and asks for the next device's information.
            Dim AutoSave As String = Disk & "/Data/_AutoSave/Ch2AutoSave.dat"
            File.Delete(AutoSave)
            p.Click(p.Main.cmdAsResultsNextDut)
            p.WaitUntil(Function() p.Main.pnlDutInfo.Visible)
            p.WaitUntil(Function() File.Exists(AutoSave) AndAlso File.ReadAllText(AutoSave).TrimEnd().EndsWith("}"))
            Dim Saved As SequenceData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of SequenceData)(File.ReadAllText(AutoSave))
            Assert.Equal({True, False}, Saved.CurrentSequence.Select(Function(s) s.StepPassed).ToArray())
            Assert.False(Saved.SequencePassed)
            Assert.Equal("m1", Saved.DutInfo.Model)
            Assert.Equal("acme", p.Run(Function() p.Main.txtDutManuf.Text))
            Assert.Empty(p.Messages)
        End Using
    End Sub

    ''' <summary>Starts the program on the stand-in; dialogs are answered by Answer.</summary>
    Private Function Start(ParamArray DeviceOptions() As String) As ProgramHarness
        Dim p As New ProgramHarness(DeviceOptions)
        p.DialogHandler = AddressOf Answer
        Return p
    End Function

    ''' <summary>Taps a settings row whose dialog is given Value.</summary>
    Private Sub Enter(ByVal p As ProgramHarness, ByVal List As EvreRex.TouchList.TouchList, ByVal Row As Integer, ByVal Value As String)
        Entries.Enqueue(Value)
        p.SelectRow(List, Row)
        Assert.Empty(Entries)
    End Sub

    ''' <summary>Taps an option button, once the tap debounce has passed.</summary>
    Private Shared Sub Check(ByVal p As ProgramHarness, ByVal Target As Control)
        p.WaitUntil(Function() Not p.Main.tmrDebounce.Enabled)
        p.Run(Sub() ProgramHarness.Press(Target, New Point(Target.Width \ 2, Target.Height \ 2)))
    End Sub

    ''' <summary>Taps a control whose keypad is given Value.</summary>
    Private Sub Type(ByVal p As ProgramHarness, ByVal Target As Control, ByVal Value As String)
        Entries.Enqueue(Value)
        p.Click(Target)
        Assert.Empty(Entries)
    End Sub

    ''' <summary>
    ''' Answers the dialog on top, one step each time the program is idle once the tap debounce
    ''' has passed: the load/save dialog gets FileName (its name box tapped and the name typed on
    ''' the keypad that opens when saving, picked in its list when loading) and a tap on OK, both
    ''' taps through the window system; the keypad, numpad and duration dialogs get the
    ''' next entry (cleared, typed key by key as a finger does: Mono's SoundPlayer crashes when one
    ''' sound is started again while it plays) and then Enter.
    ''' </summary>
    Private Sub Answer(ByVal Dialog As Form)
        If VALRETRO.My.MyProject.Forms.frmMain.tmrDebounce.Enabled Then Exit Sub
        Dim LoadSave As frmLoadSave_v3 = TryCast(Dialog, frmLoadSave_v3)
        If LoadSave Is Nothing Then
            Dim Keys As EvreRex.Keyboard.KeyboardControl = CType(Dialog.Controls.Find(If(TypeOf Dialog Is frmKeypad_55x45_v2, "kbCommandKeys", "kbNumpad"), True)(0), EvreRex.Keyboard.KeyboardControl)
            If Entries.Count = 0 Then
                ProgramHarness.Tap(Keys, "Enter")
                Exit Sub
            End If
            Dim Pad As EvreRex.Keyboard.KeyboardControl = CType(Dialog.Controls.Find(If(TypeOf Dialog Is frmKeypad_55x45_v2, "kbKeypad55x45", "kbNumpad"), True)(0), EvreRex.Keyboard.KeyboardControl)
            ProgramHarness.Tap(Keys, "PageUp")
            For Each Key As Char In Entries.Dequeue()
                Threading.Thread.Sleep(40)
                ProgramHarness.Tap(Pad, Key)
            Next
        ElseIf Application.OpenForms.OfType(Of frmKeypad_55x45_v2)().Any(Function(f) f.Visible) Then
        ElseIf LoadSave.SaveMode AndAlso LoadSave.txtFileName.Text = "" Then
            If Entries.Count = 0 Then Entries.Enqueue(FileName)
            ProgramHarness.Touch(LoadSave.txtFileName)
        Else
            If Not LoadSave.SaveMode Then
                Dim Item As ListViewItem = LoadSave.ListView1.FindItemWithText(FileName)
                Item.Focused = True
                Item.Selected = True
            End If
            OkTaps += 1
            ProgramHarness.Touch(LoadSave.cmdOk)
        End If
    End Sub

End Class
