Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Sequence steps"

    ''' <summary>
    ''' Each channel's sequence timer runs that channel's step machine.
    ''' </summary>
    Private Sub tmrCh1RunSequence_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCh1RunSequence.Tick, tmrCh2RunSequence.Tick, tmrCh3RunSequence.Tick, tmrCh4RunSequence.Tick
        RunSequence(Array.IndexOf(New Timer() {tmrCh1RunSequence, tmrCh2RunSequence, tmrCh3RunSequence, tmrCh4RunSequence}, sender))
    End Sub

    Private Sub cmdFlowNextStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowNextStep.Click, cmdPcaNextStep.Click, cmdOccNextStep.Click, cmdInstrNextStep.Click
        SetStepResponse(StepResponseType.NextStep)
    End Sub

    Private Sub cmdFlowPrevStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowPrevStep.Click, cmdPcaPrevStep.Click, cmdOccPrevStep.Click, cmdInstrPrevStep.Click
        SetStepResponse(StepResponseType.PreviousStep)
    End Sub

    ''' <summary>
    ''' Re-run Test: the finished step runs again (RunSequence clears its results).
    ''' </summary>
    Private Sub cmdFlowRedoStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowRedoStep.Click, cmdPcaRedoStep.Click, cmdOccRedoStep.Click
        SetStepResponse(StepResponseType.SameStep)
    End Sub

    ''' <summary>
    ''' The step buttons answer the selected channel's step, which its RunSequence reads while
    ''' the step waits, as Abort does.
    ''' </summary>
    Private Sub SetStepResponse(ByVal Response As StepResponseType)
        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        StepResponse(tabMain.SelectedTabIndex) = Response
    End Sub

#End Region

End Class
