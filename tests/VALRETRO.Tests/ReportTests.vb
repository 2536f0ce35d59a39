Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports VALRETRO

''' <summary>
''' The PDF reports of an auto-sequence and of its results, printed from the sequence view and the
''' results screen to files named in the load/save dialog, read back with pdftotext.
''' </summary>
Public Class ReportTests

    Private Const Disk As String = "/Hard Disk/IPA-3400"
    Private ReadOnly Texts As New LanguagePack.LanguagePack()
    ''' <summary>The file the next load/save dialog picks (load) or is given (save).</summary>
    Private FileName As String

    <Fact>
    Public Sub SequenceAndResultsPdfs_HoldTheStepsTheirSettingsValuesAndVerdicts()
        Dim Instruction As New AutoSequenceStep() With {.StepTitle = "tubing", .StepInstructions = "Connect the set.", .DutManuf = "acme", .DutModel = "m1"}
        Dim Flow As New AutoSequenceStep() With {.StepType = TestType.FlowTest, .StepTitle = "rate"}
        Flow.Settings.Flow = New FlowTest() With {.FlowFlowRate = 360, .FlowDuration = 2, .FlowLimitType = LimitThresholdType.Percent, .FlowLimitUpper = 50, .FlowLimitLower = 50}
        File.WriteAllText(Disk & "/Configuration/rep19.seq", Newtonsoft.Json.JsonConvert.SerializeObject(New List(Of AutoSequenceStep) From {Instruction, Flow}))
        File.Delete(Disk & "/Data/seq19.pdf")
        File.Delete(Disk & "/Data/res19.pdf")

        Using p As New ProgramHarness("-m", "1", "-c", "1:rate=360")
            p.DialogHandler = AddressOf Answer
            p.SelectRow(p.Main.lstCmd3, 2)
            FileName = "rep19.seq"
            p.SelectRow(p.Main.lstAs1, 0)
            p.Click(p.Main.cmdAsListPrint)
            Assert.True(p.Run(Function() p.Main.pnlAsListPrintSelect.Visible))
            FileName = "seq19.pdf"
            p.Click(p.Main.cmdAsListPrintPdf)
            Dim Sequence As String = PdfText(Disk & "/Data/seq19.pdf")
            Assert.Contains("AutoSequence: rep19", Sequence)
            Assert.Contains("Manufacturer: acme Model: m1", Sequence)
            Assert.Contains("Step 1: tubing Step Type: Instruction Step Step Instructions: Connect the set.", Sequence)
            Assert.Contains("Step 2: rate Step Type: Flow Test Flow Rate: 360.00 mL/hr", Sequence)
            Assert.Contains("Test Duration: 00h:00m:02s Test Tolerance: Avg. Flow +50% / -50%", Sequence)

            ' Run: the instruction step is failed by the operator, the flow step passes.
            p.Click(p.Main.cmdAsListStart)
            p.WaitUntil(Function() p.Main.pnlDutInfo.Visible)
            p.Click(p.Main.cmdDutInfoNext)
            p.WaitUntil(Function() p.Main.pnlInstrTest.Visible)
            p.WaitUntil(Function() Not p.Main.tmrDebounce.Enabled)
            p.Run(Sub() ProgramHarness.Press(p.Main.optInstrFailed, New Point(5, 5)))
            p.Click(p.Main.cmdInstrNextStep)
            p.WaitUntil(Function() p.Main.lblFlowTestPassFail.Text = Texts.strTestPassed, 20)
            Dim AvgFlow As String = p.Run(Function() p.Main.lblFlowDoneAvgFlow.Text)
            p.Click(p.Main.cmdFlowNextStep)
            p.WaitUntil(Function() p.Main.pnlASResults.Visible)
            p.Click(p.Main.cmdAsResultsPrintReport)
            FileName = "res19.pdf"
            p.Click(p.Main.cmdAsResultsPrintPdf)
            Dim Results As String = PdfText(Disk & "/Data/res19.pdf")
            Assert.Contains("Test Summary: rep19", Results)
            Assert.Contains("Test Date: " & p.Run(Function() Format(p.Main.Channels(0).TestDate, p.Main.FrameProfile.DateTimeFormat)), Results)
            Assert.Contains("AutoSequence Failed", Results)
            Assert.Contains("1 tubing Failed 2 rate Passed", Results)
            Assert.Contains("Avg. Flow: " & AvgFlow & " mL/hr", Results)
            Assert.Contains("Avg. Flow Lower Limit: 180.00 mL/hr Upper Limit: 540.00 mL/hr", Results)
            Assert.False(p.Run(Function() p.Main.pnlAsResultsPrintSelect.Visible))
        End Using
    End Sub

    ''' <summary>The file's text as pdftotext reads it, white space folded.</summary>
    Private Shared Function PdfText(ByVal Pdf As String) As String
        Dim Info As New ProcessStartInfo("pdftotext", """" & Pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Info.EnvironmentVariables.Remove("LD_PRELOAD")
        Using Reader As Process = Process.Start(Info)
            Dim Text As String = Reader.StandardOutput.ReadToEnd()
            Reader.WaitForExit()
            Return Regex.Replace(Text, "\s+", " ")
        End Using
    End Function

    ''' <summary>
    ''' Answers the load/save dialog once the tap debounce has passed: FileName is picked in its
    ''' list (load) or given as the name (save), then OK.
    ''' </summary>
    Private Sub Answer(ByVal Dialog As Form)
        If VALRETRO.My.MyProject.Forms.frmMain.tmrDebounce.Enabled Then Exit Sub
        Dim LoadSave As frmLoadSave_v3 = CType(Dialog, frmLoadSave_v3)
        Assert.Equal(New Rectangle(0, 0, 800, 480), LoadSave.Bounds)
        If LoadSave.SaveMode Then
            LoadSave.txtFileName.Text = FileName
            LoadSave.FullFilename = FileName
        Else
            Dim Item As ListViewItem = LoadSave.ListView1.FindItemWithText(FileName)
            Item.Focused = True
            Item.Selected = True
        End If
        ProgramHarness.Press(LoadSave.cmdOk, New Point(LoadSave.cmdOk.Width \ 2, LoadSave.cmdOk.Height \ 2))
    End Sub

End Class
