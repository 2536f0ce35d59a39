' Drives the main form's flow-test screen: moving through a nested touch-list menu, formatting a
' seconds count as a duration, and starting or stopping a test on the selected channel tab.
' SwapFlowMenus picks the next menu from which menu list object is active and the form's Index,
' rebuilds it through the Build_ methods, recreates the rows of the list that called it and
' reloads that list with an animation direction. The start/stop handler is gated by tmrDebounce,
' primes an unprimed channel before starting from the menu state, and otherwise acts on StepStatus
' and StepResponse. Channels, CurrentStep, StepStatus and StepResponse are all indexed by the
' selected tab index.
Imports System.Threading
Imports GARSALIX.Components.PDF4NET
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Test Flow Methods"

    ''' <summary>
    ''' Serves both lstFlow1 and lstAsEditSettings1, and writes the new menu into whichever
    ''' active-menu field belongs to the calling list.
    ''' </summary>
    Private Sub SwapFlowMenus(ByVal tempTouchList As EvreRex.TouchList.TouchList)

        Dim tempChannel As Channel
        Dim tempFlowMenuType As New List(Of String)

        ' Any other list name leaves tempFlowMenuType as a new empty list that matches no menu, so
        ' the final Else branch runs with tempChannel unset.
        Select Case tempTouchList.Name
            Case lstFlow1.Name
                tempFlowMenuType = Me.m_ActiveFlowMenu
                tempChannel = Channels(Me.tabMain.SelectedTabIndex)
            Case lstAsEditSettings1.Name
                tempFlowMenuType = Me.m_ActiveAsEditStepMenu
                tempChannel = ChAs
        End Select

        ' Branches that do not set this, such as the numeric limit rows, reload with the enum's
        ' default value.
        Dim AnimationDirection As EvreRex.TouchList.AnimationDirection

        ' ReferenceEquals compares list identity, not contents, so the active field must hold the
        ' very list instance built for each menu.
        If ReferenceEquals(tempFlowMenuType, Me.m_Flow1) Then
            ' Index 3 rebuilds the criteria submenu, while 5 and 6 switch to the start or end
            ' condition list and replace the status label with a large bold caption.
            Select Case Me.Index
                Case 3
                    Me.Build_m_Flow1_a(tempChannel)
                Case 5
                    Select Case tempTouchList.Name
                        Case lstFlow1.Name
                            Me.m_ActiveFlowMenu = Me.m_Flow1StartCondition
                        Case lstAsEditSettings1.Name
                            Me.m_ActiveAsEditStepMenu = Me.m_Flow1StartCondition
                    End Select
                    Me.lblFlowStatus.Visible = False
                    Me.lblFlowTest.Text = CurrentLanguage.strFlowTestStartCondition
                    Me.lblFlowTest.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 22, System.Drawing.FontStyle.Bold)
                Case 6
                    Select Case tempTouchList.Name
                        Case lstFlow1.Name
                            Me.m_ActiveFlowMenu = Me.m_Flow1EndCondition
                        Case lstAsEditSettings1.Name
                            Me.m_ActiveAsEditStepMenu = Me.m_Flow1EndCondition
                    End Select
                    Me.lblFlowStatus.Visible = False
                    Me.lblFlowTest.Text = CurrentLanguage.strFlowTestEndCondition
                    Me.lblFlowTest.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 22, System.Drawing.FontStyle.Bold)
            End Select
            AnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
        ElseIf ReferenceEquals(tempFlowMenuType, Me.m_Flow1Limits) Then
            Select Case Me.Index
                Case 0 'LimitIndex - 0 = "Type" 
                    Select Case tempTouchList.Name
                        Case lstFlow1.Name
                            Me.m_ActiveFlowMenu = Me.m_Flow1LimitType
                        Case lstAsEditSettings1.Name
                            Me.m_ActiveAsEditStepMenu = Me.m_Flow1LimitType
                    End Select
                Case 4 'LimitIndex - 4 = "Back" Key
                    AnimationDirection = EvreRex.TouchList.AnimationDirection.Backward
                    Build_m_Flow1_a(tempChannel)
                ' Numeric rows keep the current menu, but the rows are still recreated and
                ' reloaded below.
                Case 1 'LimitIndex - 1 = Numeric Description
                Case 2 'LimitIndex - 2 = Numeric Description
                Case 3 'LimitIndex - 3 = Numeric Description
            End Select
        ElseIf ReferenceEquals(tempFlowMenuType, Me.m_Flow1LimitType) Then
            AnimationDirection = EvreRex.TouchList.AnimationDirection.Backward
            Me.Build_m_Flow1Limits(tempChannel)
        ElseIf ReferenceEquals(tempFlowMenuType, Me.m_Flow1_a) Then
            ' Index 0 opens the test parameter list, 1 the limits and 3 goes back to the top-level
            ' flow menu; 2 and 4 change nothing.
            Select Case Me.Index
                Case 0 'CriteriaIndex - 1, Test Parameter
                    AnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
                    Select Case tempTouchList.Name
                        Case lstFlow1.Name
                            Me.m_ActiveFlowMenu = Me.m_Flow1TestParameter
                        Case lstAsEditSettings1.Name
                            Me.m_ActiveAsEditStepMenu = Me.m_Flow1TestParameter
                    End Select
                Case 1 'CriteriaIndex - 2, Limits
                    AnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
                    Me.Build_m_Flow1Limits(tempChannel)
                Case 3 'CriteriaIndex - 4
                    AnimationDirection = EvreRex.TouchList.AnimationDirection.Backward
                    Me.Build_m_Flow1(tempChannel)
                Case 2 'CriteriaIndex - 3
                Case 4 'CriteriaIndex - 5
            End Select
        ElseIf ReferenceEquals(tempFlowMenuType, Me.m_Flow1TestParameter) Then
            AnimationDirection = EvreRex.TouchList.AnimationDirection.Backward
            Me.Build_m_Flow1_a(tempChannel)
        Else
            AnimationDirection = EvreRex.TouchList.AnimationDirection.Backward
            Me.Build_m_Flow1(tempChannel)
        End If

        ' Rows are rebuilt from whatever menu is now active, so this must follow the branch above.
        Select Case tempTouchList.Name
            Case lstFlow1.Name
                ReCreateTouchListRows_Flow()
            Case lstAsEditSettings1.Name
                ReCreateTouchListRows_AsStepEdit()
        End Select

        tempTouchList.ReloadData(AnimationDirection, tempTouchList.Rows)

        ' Only m_ActiveFlowMenu is checked, so these buttons are enabled just while the top-level
        ' flow menu is shown, whichever list called.
        If ReferenceEquals(Me.m_ActiveFlowMenu, Me.m_Flow1) Then
            Me.cmdFlowBack.Enabled = True
            Me.cmdFlowStartStop.Enabled = True
            Me.cmdFlowSaveTest.Enabled = True
        Else
            Me.cmdFlowBack.Enabled = False
            Me.cmdFlowStartStop.Enabled = False
            Me.cmdFlowSaveTest.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Splits whole seconds into hours, minutes and seconds, e.g. 3725 gives 1, 2 and 5 and so
    ''' "01h:02m:05s"; CInt throws OverflowException above Integer.MaxValue.
    ''' </summary>
    Private Function Seconds2Time(ByVal seconds As Long) As String
        Dim hour As Integer
        Dim min As Integer
        Dim sec As Integer
        Dim tempString As String

        hour = CInt(seconds) \ 3600
        min = (CInt(seconds) Mod 3600) \ 60
        sec = ((CInt(seconds) Mod 3600) Mod 60)
        tempString = Format(hour, "00") & "h:" & Format(min, "00") & "m:" & Format(sec, "00s")

        Return tempString

    End Function

    Private Sub cmdFlowStartStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFlowStartStop.Click

        ' Clicks are ignored while the debounce timer runs.
        If Me.tmrDebounce.Enabled = True Then
            Return
        End If

        Me.tmrDebounce.Enabled = True

        sndKeyClick.Play()

        Dim channelIndex As Integer = tabMain.SelectedTabIndex
        Dim currStepIndex As Integer = CurrentStep(channelIndex)

        ' The button caption decides the action, so it must match CurrentLanguage.strStart exactly
        ' for a start to happen.
        If cmdFlowStartStop.Text = CurrentLanguage.strStart Then

            Select Case StepStatus(channelIndex)

                Case StepStatusType.Menu

                    If Channels(channelIndex).Primed = False Then
                        PrimeChannel(channelIndex)
                    End If

                    StartFlowTest(channelIndex)

                ' Clearing both flags and requesting SameStep makes the waiting step run again.
                Case StepStatusType.DoneWait
                    Channels(channelIndex).CurrentSequence(currStepIndex).StepComplete = False
                    Channels(channelIndex).CurrentSequence(currStepIndex).StepStopped = False
                    StepResponse(channelIndex) = StepResponseType.SameStep

                ' No action in these states.
                Case StepStatusType.Configuring

                Case StepStatusType.Running

                Case StepStatusType.Stopped

                Case StepStatusType.Completed

            End Select

        Else
            StopTest(channelIndex)
        End If

    End Sub

    ''' <summary>
    ''' Idles the channel, then shows a modal prime dialog titled with the 1-based tab number, and
    ''' marks the selected tab's channel primed once the dialog closes, whatever its result.
    ''' </summary>
    Private Sub PrimeChannel(ByVal ChannelIndex As Integer)
        IdleChannel(ChannelIndex)

        msgPrimeDrain.Title = CurrentLanguage.strPrime & " " & CurrentLanguage.strChannel & " " & (tabMain.SelectedTabIndex + 1)
        msgPrimeDrain.Text = CurrentLanguage.strPrimeMsgText
        msgPrimeDrain.ShowDialog(Me)
        sndKeyClick.PlaySync()

        Channels(tabMain.SelectedTabIndex).Primed = True

    End Sub

#End Region

End Class
