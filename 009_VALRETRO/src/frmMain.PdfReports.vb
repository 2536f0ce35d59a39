Imports System.IO
Imports GARSALIX.Components.PDF4NET
Imports GARSALIX.Components.PDF4NET.Graphics
Imports GARSALIX.Components.PDF4NET.Graphics.Fonts
Imports GARSALIX.Components.PDF4NET.Graphics.Shapes

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "AutoSequence PDF reports"

    ''' <summary>The report being written, its file, its current page and the top of its next line (points from the page's top).</summary>
    Private ReportDocument As PDFDocument
    Private ReportPage As PDFPage
    Private ReportTop As Double
    Private ReportTitle As String
    Private ReportFilename As String

    ''' <summary>
    ''' Shows or hides the sequence view's print choices, as cmdAsResultsPrintReport_Click does
    ''' for the results screen.
    ''' </summary>
    Private Sub cmdAsListPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsListPrint.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        pnlAsListPrintSelect.Visible = Not pnlAsListPrintSelect.Visible
        pnlAsListPrintSelect.BringToFront()
    End Sub

    ''' <summary>
    ''' The loaded sequence as a PDF: its name, the DUT it is made for (kept on step 0) and each
    ''' step with its settings.
    ''' </summary>
    Private Sub cmdAsListPrintPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsListPrintPdf.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()
        pnlAsListPrintSelect.Visible = False

        Dim Ch As Channel = Channels(tabMain.SelectedTabIndex)
        If Ch.CurrentSequence.Count = 0 OrElse Not StartReport(CurrentLanguage.strAutoSequence & ": " & Ch.LoadedAutoSequenceFilename) Then Exit Sub
        ReportLine(CurrentLanguage.strManufacturer & ": " & Ch.CurrentSequence(0).DutManuf & "    " & CurrentLanguage.strModel & ": " & Ch.CurrentSequence(0).DutModel)
        ReportLine(CurrentLanguage.strPrintDate & ": " & Format(OpenNETCF.WindowsCE.DateTimeHelper.LocalTime, FrameProfile.DateTimeFormat))
        For i As Integer = 0 To Ch.CurrentSequence.Count - 1
            ReportTop += 8
            ReportLine(CurrentLanguage.strStep & " " & (i + 1) & ": " & Ch.CurrentSequence(i).StepTitle, 0, True)
            For Each Row As String In StepConfiguration(Ch.CurrentSequence(i))
                ReportLine(Row, 20)
            Next
        Next
        SaveReport()
    End Sub

    ''' <summary>
    ''' The results on screen as a PDF: the test summary (analyser, DUT, dates, the sequence's
    ''' verdict and each step's), then each step's settings, measured values, limits and verdict.
    ''' </summary>
    Private Sub cmdAsResultsPrintPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsResultsPrintPdf.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()
        pnlAsResultsPrintSelect.Visible = False

        Dim Ch As Channel = Channels(tabMain.SelectedTabIndex)
        If Not StartReport(CurrentLanguage.strTestSummary & ": " & Ch.LoadedAutoSequenceFilename) Then Exit Sub
        Dim Frame As FrameInfo = If(Ch.LoadedFrameInfo, FrameInfo)
        Dim ModuleUsed As ModuleInfo = If(Ch.LoadedModuleInfo, Ch.ModuleInfo)
        ReportLine(Trim(Frame.Model & "  " & CurrentLanguage.strSn & ": " & Frame.SerialNumber & "    " & CurrentLanguage.strChannel & " " & (tabMain.SelectedTabIndex + 1) & " " & CurrentLanguage.strSn & ": " & ModuleUsed.SerialNumber & "    " & CurrentLanguage.strCalDue & ": " & ModuleUsed.CalibrationDue))
        ReportLine(CurrentLanguage.strManufacturer & ": " & Ch.DutInfo.Manufacturer & "    " & CurrentLanguage.strModel & ": " & Ch.DutInfo.Model & "    " & CurrentLanguage.strSn & ": " & Ch.DutInfo.Serial)
        ReportLine(CurrentLanguage.strDutAssetNum & ": " & Ch.DutInfo.PumpId & "    " & CurrentLanguage.strTestedBy & ": " & Ch.DutInfo.Technician)
        ReportLine(CurrentLanguage.strTestDate & " " & Format(Ch.TestDate, FrameProfile.DateTimeFormat) & "    " & CurrentLanguage.strPrintDate & ": " & Format(OpenNETCF.WindowsCE.DateTimeHelper.LocalTime, FrameProfile.DateTimeFormat))

        ' The sequence's verdict follows SaveResults' rule: an incomplete step fails it, a meter
        ' step does not count.
        Dim Passed As Boolean = True
        For Each TempStep As AutoSequenceStep In Ch.CurrentSequence
            If Not TempStep.StepComplete OrElse (Not MeterStep(TempStep) AndAlso Not TempStep.StepPassed) Then Passed = False
        Next
        ReportTop += 8
        ReportLine(If(Passed, CurrentLanguage.strAutoSequencePassed, CurrentLanguage.strAutoSequenceFailed), 0, True)
        ReportTop += 8
        ReportLine(CurrentLanguage.strStepNumber & " / " & CurrentLanguage.strStepTitle & " / " & CurrentLanguage.strStepStatus, 0, True)
        For i As Integer = 0 To Ch.CurrentSequence.Count - 1
            ReportLine((i + 1) & "    " & Ch.CurrentSequence(i).StepTitle & "    " & StepStatusText(Ch.CurrentSequence(i)), 20)
        Next

        ReportTop += 8
        ReportLine(CurrentLanguage.strTestDetails, 0, True)
        For i As Integer = 0 To Ch.CurrentSequence.Count - 1
            Dim TempStep As AutoSequenceStep = Ch.CurrentSequence(i)
            ReportTop += 8
            ReportLine(CurrentLanguage.strStep & " " & (i + 1) & ": " & TempStep.StepTitle & " - " & StepStatusText(TempStep), 0, True)
            ReportLine(CurrentLanguage.strStepConfiguration, 10, True)
            For Each Row As String In StepConfiguration(TempStep)
                ReportLine(Row, 20)
            Next
            If TempStep.StepType <> TestType.Instructions Then
                ReportLine(CurrentLanguage.strTestResults, 10, True)
                For Each Row As String In StepResults(TempStep)
                    ReportLine(Row, 20)
                Next
            End If
        Next
        SaveReport()
    End Sub

    ''' <summary>A step in flow, PCA or occlusion meter mode is measured, never passed or failed.</summary>
    Private Function MeterStep(ByVal TempStep As AutoSequenceStep) As Boolean
        Return TempStep.Settings.Flow.FlowMeterMode OrElse TempStep.Settings.Pca.PcaMeterMode OrElse TempStep.Settings.Occ.OccMeterMode
    End Function

    ''' <summary>The step's verdict as the results list colours it.</summary>
    Private Function StepStatusText(ByVal TempStep As AutoSequenceStep) As String
        If Not TempStep.StepComplete Then Return CurrentLanguage.strIncomplete
        If MeterStep(TempStep) Then Return CurrentLanguage.strComplete
        Return If(TempStep.StepPassed, CurrentLanguage.strPassed, CurrentLanguage.strFailed)
    End Function

    ''' <summary>The step's settings, as "label: value" rows with the texts and units of its settings menu.</summary>
    Private Function StepConfiguration(ByVal TempStep As AutoSequenceStep) As List(Of String)
        Dim Rows As New List(Of String)
        Dim Unit As String
        Select Case TempStep.StepType
            Case TestType.FlowTest
                Rows.Add(CurrentLanguage.strStepType & ": " & CurrentLanguage.strFlowTest)
                With TempStep.Settings.Flow
                    Rows.Add(CurrentLanguage.strFlowRate & ": " & Format(.FlowFlowRate, FlowFormat) & " mL/hr")
                    Rows.Add(CurrentLanguage.strVolumeTBI & ": " & Format(.FlowVolumeTBI, VolumeFormat) & " mL")
                    Rows.Add(CurrentLanguage.strTestDuration & ": " & Seconds2Time(.FlowDuration))
                    If Not .FlowMeterMode Then
                        Unit = If(.FlowLimitType = LimitThresholdType.Percent, "%", If(.FlowLimitParameter = LimitParameterType.Volume, " mL", " mL/hr"))
                        Rows.Add(CurrentLanguage.strTestTolerance & ": " & LimitName(.FlowLimitParameter) & " +" & .FlowLimitUpper & Unit & " / -" & .FlowLimitLower & Unit)
                    End If
                    Rows.Add(CurrentLanguage.strBackPressure & ": " & Format(.FlowBackPressure * PressureMultiplier, PressureFormat) & " " & PressureUnit)
                End With
            Case TestType.PcaTest
                Rows.Add(CurrentLanguage.strStepType & ": " & CurrentLanguage.strPcaTest)
                With TempStep.Settings.Pca
                    Rows.Add(CurrentLanguage.strBasalFlowRate & ": " & .PcaBasalFlow & " mL/hr")
                    Rows.Add(CurrentLanguage.strTestDuration & ": " & Seconds2Time(.PcaDuration))
                    If Not .PcaMeterMode Then
                        Unit = If(.PcaLimitParameter = LimitParameterType.Volume, " mL", If(.PcaLimitParameter = LimitParameterType.Duration, " s", " mL/hr"))
                        Rows.Add(CurrentLanguage.strBolusTestParameter & ": " & LimitName(.PcaLimitParameter))
                        Rows.Add(CurrentLanguage.strExpectedMeasurement & ": " & .PcaLimitExpectedMeasurement & Unit)
                        If .PcaLimitType = LimitThresholdType.Percent Then Unit = "%"
                        Rows.Add(CurrentLanguage.strLimitTolerance & ": +" & .PcaLimitUpperThreshold & Unit & " / -" & .PcaLimitLowerThreshold & Unit)
                    End If
                    Rows.Add(CurrentLanguage.strLockoutTime & ": " & .PcaLockoutTime & " min")
                    Rows.Add(CurrentLanguage.strLoadingDose & ": " & .PcaLoadingDose & " mL")
                    Rows.Add(CurrentLanguage.strBackPressure & ": " & Format(.PcaBackPressure * PressureMultiplier, PressureFormat) & " " & PressureUnit)
                End With
            Case TestType.OccTest
                Rows.Add(CurrentLanguage.strStepType & ": " & CurrentLanguage.strOcclusionTest)
                With TempStep.Settings.Occ
                    Rows.Add(CurrentLanguage.strPumpType & ": " & If(.OccPumpType = OccPumpTypeType.Automatic, CurrentLanguage.strAutoReverse, CurrentLanguage.strManual))
                    If Not .OccMeterMode Then
                        Rows.Add(CurrentLanguage.strUpperLimit & ": " & Format(.OccUpperLimit * PressureMultiplier, PressureFormat) & " " & PressureUnit)
                        Rows.Add(CurrentLanguage.strLowerLimit & ": " & Format(.OccLowerLimit * PressureMultiplier, PressureFormat) & " " & PressureUnit)
                    End If
                    Rows.Add(CurrentLanguage.strBackPressure & ": " & Format(.OccBackPressure * PressureMultiplier, PressureFormat) & " " & PressureUnit)
                End With
            Case Else
                Rows.Add(CurrentLanguage.strStepType & ": " & CurrentLanguage.strInstructionStep)
                Rows.Add(CurrentLanguage.strStepInstructions & ": " & TempStep.StepInstructions)
        End Select
        Return Rows
    End Function

    Private Function LimitName(ByVal Parameter As LimitParameterType) As String
        Select Case Parameter
            Case LimitParameterType.AverageFlow
                Return CurrentLanguage.strAvgFlow
            Case LimitParameterType.InstantFlow
                Return CurrentLanguage.strInstFlow
            Case LimitParameterType.Volume
                Return CurrentLanguage.strVolume
            Case LimitParameterType.Duration
                Return CurrentLanguage.strDuration
            Case LimitParameterType.Pressure
                Return CurrentLanguage.strPressure
            Case Else
                Return CurrentLanguage.strFlowRate
        End Select
    End Function

    ''' <summary>
    ''' What the step measured (its last reading, its boluses or its peak pressure) and the limits
    ''' it was judged by, worked out as the test's own screen does.
    ''' </summary>
    Private Function StepResults(ByVal TempStep As AutoSequenceStep) As List(Of String)
        Dim Rows As New List(Of String)
        Dim Last As Readings = If(TempStep.DataBucket.Count > 0, TempStep.DataBucket(TempStep.DataBucket.Count - 1), New Readings())
        Dim Target, Upper, Lower As Single
        Dim Unit As String = " mL/hr"
        Select Case TempStep.StepType
            Case TestType.FlowTest
                Rows.Add(CurrentLanguage.strTime & ": " & Seconds2Time(Last.Seconds))
                Rows.Add(CurrentLanguage.strAvgFlow & ": " & Format(Last.AvgFlow, FlowFormat) & " mL/hr")
                Rows.Add(CurrentLanguage.strVolume & ": " & Format(Last.Volume, VolumeFormat) & " mL")
                Rows.Add(CurrentLanguage.strMaxInstFlow & ": " & Format(Last.MaxInstFlow, FlowFormat) & " mL/hr    " & CurrentLanguage.strMinInstFlow & ": " & Format(Last.MinInstFlow, FlowFormat) & " mL/hr")
                Rows.Add(CurrentLanguage.strPercentError & ": " & Format(Last.PercentError, PercentErrorFormat) & "%")
                With TempStep.Settings.Flow
                    If .FlowMeterMode Then Return Rows
                    Target = .FlowFlowRate
                    If .FlowLimitParameter = LimitParameterType.Volume Then Target = .FlowVolumeTBI : Unit = " mL"
                    Upper = If(.FlowLimitType = LimitThresholdType.Percent, Target * (1 + .FlowLimitUpper / 100), Target + .FlowLimitUpper)
                    Lower = If(.FlowLimitType = LimitThresholdType.Percent, Target * (1 - .FlowLimitLower / 100), Target - .FlowLimitLower)
                    Rows.Add(LimitName(.FlowLimitParameter) & " " & CurrentLanguage.strLowerLimit & ": " & Format(Lower, FlowFormat) & Unit & "    " & CurrentLanguage.strUpperLimit & ": " & Format(Upper, FlowFormat) & Unit)
                End With
            Case TestType.PcaTest
                Rows.Add(CurrentLanguage.strBasalAverageFlow & ": " & Format(Last.AvgFlow, FlowFormat) & " mL/hr")
                Rows.Add(CurrentLanguage.strVolume & ": " & Format(Last.Volume, VolumeFormat) & " mL")
                Rows.Add(CurrentLanguage.strBolusCount & ": " & TempStep.BolusCount)
                If TempStep.BolusCount > 0 Then
                    Rows.Add(CurrentLanguage.strBolusAvgFlow & ": " & Format(TempStep.BolusAvgAvgFlow, FlowFormat) & " mL/hr    " & CurrentLanguage.strVolume & ": " & Format(TempStep.BolusTotalVolume / TempStep.BolusCount, VolumeFormat) & " mL")
                    Rows.Add(CurrentLanguage.strBolusAverageDuration & ": " & Format(TempStep.BolusTotalTime / TempStep.BolusCount / 1000.0, "0.00") & " s")
                End If
                If TempStep.BolusCount > 1 Then
                    Rows.Add(CurrentLanguage.strBolusAverageInterval & ": " & Format(TempStep.BolusTotalInterval / (TempStep.BolusCount - 1) / 1000.0, "0.00") & " s")
                End If
                With TempStep.Settings.Pca
                    If .PcaMeterMode Then Return Rows
                    If .PcaLimitParameter = LimitParameterType.Volume Then Unit = " mL"
                    If .PcaLimitParameter = LimitParameterType.Duration Then Unit = " s"
                    Target = .PcaLimitExpectedMeasurement
                    Upper = If(.PcaLimitType = LimitThresholdType.Percent, Target * (1 + .PcaLimitUpperThreshold / 100), Target + .PcaLimitUpperThreshold)
                    Lower = If(.PcaLimitType = LimitThresholdType.Percent, Target * (1 - .PcaLimitLowerThreshold / 100), Target - .PcaLimitLowerThreshold)
                    Rows.Add(LimitName(.PcaLimitParameter) & " " & CurrentLanguage.strLowerLimit & ": " & Format(Lower, FlowFormat) & Unit & "    " & CurrentLanguage.strUpperLimit & ": " & Format(Upper, FlowFormat) & Unit)
                End With
            Case TestType.OccTest
                Rows.Add(CurrentLanguage.strPressure & ": " & Format(TempStep.OccMaxPressure * PressureMultiplier, PressureFormat) & " " & PressureUnit & "    " & CurrentLanguage.strTime & ": " & Seconds2Time(TempStep.OccMaxSeconds))
                Rows.Add(CurrentLanguage.strAlarm & ": " & Seconds2Time(Last.AlarmSeconds) & "    " & CurrentLanguage.strVolume & ": " & Format(Last.Volume, VolumeFormat) & " mL")
                With TempStep.Settings.Occ
                    If Not .OccMeterMode Then Rows.Add(CurrentLanguage.strPressure & " " & CurrentLanguage.strLowerLimit & ": " & Format(.OccLowerLimit * PressureMultiplier, PressureFormat) & " " & PressureUnit & "    " & CurrentLanguage.strUpperLimit & ": " & Format(.OccUpperLimit * PressureMultiplier, PressureFormat) & " " & PressureUnit)
                End With
        End Select
        Return Rows
    End Function

    ''' <summary>
    ''' Asks for the report's file; when one is given, a new report (Letter, portrait) whose
    ''' pages carry the title.
    ''' </summary>
    Private Function StartReport(ByVal Title As String) As Boolean
        ReportFilename = ShowLoadSave(CurrentLanguage.strSaveAsPdf, ".pdf", "\Data", True)
        If ReportFilename = "" Then Return False
        ReportDocument = New PDFDocument()
        ReportDocument.PageSize = PDFPageSize.Letter
        ReportDocument.DocumentInformation = New PDFDocumentInformation()
        ReportDocument.DocumentInformation.Title = Title
        ReportTitle = Title
        ReportNewPage()
        Return True
    End Function

    ''' <summary>
    ''' A page: the model's header image, the title (with "Continued" after the first page) and
    ''' the page number at the foot.
    ''' </summary>
    Private Sub ReportNewPage()
        ReportPage = ReportDocument.AddPage()
        Using Header As New FileStream(New ModelInfo().strAutoSequenceHeaderImagePath, FileMode.Open, FileAccess.Read)
            ReportPage.Canvas.DrawImage(New PDFImage(Header), 40, 30, 532, 60, 0)
        End Using
        Dim Black As New PDFBrush(New PDFRgbColor(0, 0, 0))
        Dim Title As String = ReportTitle
        If ReportDocument.Pages.Count > 1 Then Title &= " (" & CurrentLanguage.strContinued & ")"
        ReportPage.Canvas.DrawText(Title, New PDFFont(PDFFontFace.Helvetica, 16) With {.Bold = True}, Nothing, Black, 40, 100, 0, PDFTextAlign.TopLeft)
        ReportPage.Canvas.DrawText(CurrentLanguage.strPage & " " & ReportDocument.Pages.Count, New PDFFont(PDFFontFace.Helvetica, 10), Nothing, Black, 572, 755, 0, PDFTextAlign.TopRight)
        ReportTop = 130
    End Sub

    ''' <summary>One line of the report, indented by Indent points; a long line wraps, a full page goes on on the next.</summary>
    Private Sub ReportLine(ByVal Text As String, Optional ByVal Indent As Integer = 0, Optional ByVal Bold As Boolean = False)
        Dim Font As New PDFFont(PDFFontFace.Helvetica, 10) With {.Bold = Bold}
        ' Words wrap, so a line is counted as nine tenths of the width.
        Dim Lines As Integer = Math.Max(1, CInt(Math.Ceiling(Font.MeasureString(Text) / (0.9 * (532 - Indent)))))
        If ReportTop + 14 * Lines > 740 Then ReportNewPage()
        ReportPage.Canvas.DrawText(Text, Font, Nothing, New PDFBrush(New PDFRgbColor(0, 0, 0)), 40 + Indent, ReportTop, 532 - Indent, 14 * Lines + 4, New PDFTextFormatOptions())
        ReportTop += 14 * Lines
    End Sub

    ''' <summary>Writes the report to the chosen file, showing "Saving PDF Report" meanwhile.</summary>
    Private Sub SaveReport()
        lblConfiguringText1.Text = CurrentLanguage.strSavingPdfReport
        pnlConfiguring.Visible = True
        pnlConfiguring.BringToFront()
        pnlConfiguring.Refresh()
        Try
            ReportDocument.Save(ReportFilename)
        Catch ex As Exception
            sndError.Play()
            ShowMessage(CurrentLanguage.strErrorGeneratingPdfFile, ex.Message, MessageBoxType.Ok)
        Finally
            lblConfiguringText1.Text = ConfiguringTestText
            pnlConfiguring.Visible = False
            ReportDocument = Nothing
            ReportPage = Nothing
        End Try
    End Sub

#End Region

End Class
