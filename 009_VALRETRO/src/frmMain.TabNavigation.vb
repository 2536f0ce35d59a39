' Switches the main form's panels as the operator moves between tabs, picks commands, presses Back
' buttons, and supplies row text to the flow list. Tabs 0 to 3 are channels: each channel's
' CurrentMenu in Channels records which panel it last showed, so returning to that tab brings the
' same panel forward. The tab, command-list and Back handlers share tmrDebounce as a gate: a
' handler returns early while the timer is enabled, and otherwise enables it before acting.
' Per-channel arrays StepStatus, StepResponse, TestSaved and CurrentStep hold test progress, which
' the Back handler reads and resets.
Imports EvreRex.TouchList

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "TabControl"
    ''' <summary>
    ''' Runs on every tab change; taps that arrive while tmrDebounce is still enabled are dropped.
    ''' </summary>
    Private Sub tabMain_SelectedTabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedTabIndexChanged
        If tmrDebounce.Enabled Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If
        If SoundEnabled = True Then
            sndKeyClick.PlaySync()
        End If

        tabMain.Enabled = False
        Me.Refresh()

        ' Captures the selected index before ConfigureTabs runs; this value, not a re-read, picks
        ' the channel whose panel is restored below.
        Dim PrevSelected As Integer = tabMain.SelectedTabIndex

        ConfigureTabs()

        ' Panels are hidden only when a non-channel tab (index 4 or more) is chosen; for channel
        ' tabs, the restored panel is brought to the front over whatever is showing.
        If PrevSelected > 3 Then
            HidePanels()
        End If

        ' Indexes 0 to 3 double as positions in Channels. For example, tab 2 whose CurrentMenu is
        ' PCA gets ConfigurePcaPanel(2) and the PCA panel in front.
        If tabMain.SelectedTabIndex < 4 Then
            Select Case Channels(PrevSelected).CurrentMenu
                Case MenuType.MainMenu
                    ConfigureCommandPanel(PrevSelected)
                    Me.pnlCommand.Visible = True
                    Me.pnlCommand.BringToFront()
                Case MenuType.Flow
                    ConfigureFlowPanel(PrevSelected)
                    Me.pnlFlowTest.Visible = True
                    Me.pnlFlowTest.BringToFront()
                Case MenuType.PCA
                    ConfigurePcaPanel(PrevSelected)
                    Me.pnlPcaTest.Visible = True
                    Me.pnlPcaTest.BringToFront()
                Case MenuType.Occlusion
                    ConfigureOccPanel(PrevSelected)
                    Me.pnlOccTest.Visible = True
                    Me.pnlOccTest.BringToFront()
                Case MenuType.Cleaning
                    ConfigureCleaningPanel(PrevSelected)
                    Me.pnlCleaning.Visible = True
                    Me.pnlCleaning.BringToFront()
                Case MenuType.DutInfo
                    ConfigureDutInfoPanel(PrevSelected)
                    Me.pnlDutInfo.Visible = True
                    Me.pnlDutInfo.BringToFront()
                Case MenuType.ASResults
                    ConfigureAsResultsPanel(PrevSelected)
                    Me.pnlASResults.Visible = True
                    Me.pnlASResults.BringToFront()
                Case MenuType.AutoSequence
                    ConfigureAsListPanel(PrevSelected)
                    Me.pnlAutoSequence.Visible = True
                    Me.pnlAutoSequence.BringToFront()
                Case MenuType.Instructions
                    ConfigureInstrPanel(PrevSelected)
                    Me.pnlInstrTest.Visible = True
                    Me.pnlInstrTest.BringToFront()
            End Select

        Else
            ' Of the higher tabs, only index 5 shows a panel here, and only while the debug
            ' terminal box is checked; other tabs keep every panel hidden by HidePanels.
            Select Case tabMain.SelectedTabIndex
                Case 5
                    If Me.chkDebugTerminal.Checked Then
                        Me.pnlDebugCommunications.Visible = True
                        Me.pnlDebugCommunications.BringToFront()
                    End If
            End Select
        End If

        ' Clears every command list selection, so a later tap on the same entry still counts as a
        ' change of index.
        Me.lstCmd1.SelectedIndex = -1
        Me.lstCmd2.SelectedIndex = -1
        Me.lstCmd3.SelectedIndex = -1
        Me.lstCmd4.SelectedIndex = -1


        Me.tabMain.Enabled = True

    End Sub

    ''' <summary>
    ''' Hides all the listed panels and clears the command lists. Callers then show the single panel
    ''' they want, so any panel added to the form should be hidden here too.
    ''' </summary>
    Private Sub HidePanels()
        Me.pnlCommand.Visible = False
        Me.pnlFlowTest.Visible = False
        Me.pnlPcaTest.Visible = False
        Me.pnlCleaning.Visible = False
        Me.pnlOccTest.Visible = False
        Me.pnlInstrTest.Visible = False
        Me.pnlSettingsSystemSetup.Visible = False
        Me.pnlSettingsSystemMaintenance.Visible = False
        Me.pnlSettingsSystemInfo.Visible = False
        Me.pnlDebugCommunications.Visible = False
        Me.pnlASResults.Visible = False
        Me.pnlDutInfo.Visible = False
        Me.pnlConfiguring.Visible = False
        Me.pnlAutoSequence.Visible = False
        Me.pnlSystemUpdates.Visible = False
        Me.pnlSysUpdatesFtp.Visible = False
        Me.pnlNetInfo.Visible = False

        Me.pnlAsListPrintSelect.Visible = False
        Me.pnlTransferFiles.Visible = False

        Me.lstCmd1.SelectedIndex = -1
        Me.lstCmd2.SelectedIndex = -1
        Me.lstCmd3.SelectedIndex = -1
        Me.lstCmd4.SelectedIndex = -1
    End Sub

#End Region


#Region "Command Panel"

    ''' <summary>
    ''' Command list for the current channel: entry 0 opens flow, 1 opens PCA, and 2 opens
    ''' occlusion. Any other index leaves the panels unchanged.
    ''' </summary>
    Private Sub lstCmd1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstCmd1.SelectedIndexChanged
        If tmrDebounce.Enabled Then
            ' Resets the selection when a tap is debounced, so no item stays highlighted without
            ' its command running.
            Me.lstCmd1.SelectedIndex = -1
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If
        ' Unlike the tab handler, this plays the click without checking SoundEnabled.
        sndKeyClick.PlaySync()

        Select Case lstCmd1.SelectedIndex
            Case 0
                ConfigureFlowPanel(tabMain.SelectedTabIndex)
                Me.pnlFlowTest.Visible = True
                Me.pnlFlowTest.BringToFront()
                ' Stores the choice on the channel, so switching away and back to this tab
                ' restores the same test panel.
                Channels(tabMain.SelectedTabIndex).CurrentMenu = MenuType.Flow
            Case 1
                ConfigurePcaPanel(tabMain.SelectedTabIndex)
                Me.pnlPcaTest.Visible = True
                Me.pnlPcaTest.BringToFront()
                Channels(tabMain.SelectedTabIndex).CurrentMenu = MenuType.PCA
            Case 2
                ConfigureOccPanel(tabMain.SelectedTabIndex)
                Me.pnlOccTest.Visible = True
                Me.pnlOccTest.BringToFront()
                Channels(tabMain.SelectedTabIndex).CurrentMenu = MenuType.Occlusion
        End Select

    End Sub

#End Region

#Region "Flow Panel"
    ''' <summary>
    ''' Shared by seven Back buttons. It hides every panel, then chooses where to return from the
    ''' channel's StepStatus rather than from which button was pressed.
    ''' </summary>
    Private Sub cmdFlowBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowBack.Click, cmdAsResultsBack.Click, cmdPcaBack.Click, cmdOccBack.Click, cmdCleanBack.Click, cmdDutInfoBack.Click, cmdAsListBack.Click
        If tmrDebounce.Enabled Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If
        sndKeyClick.PlaySync()


        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex
        HidePanels()

        ' Menu goes back to the command panel. Stopped, Completed and DoneWait finish the test and
        ' reopen its panel. AutoSequenceList goes to the auto-sequence list, and AutoSeqResults
        ' goes back one level to that list.
        Select Case StepStatus(ChannelIndex)
            Case StepStatusType.Menu
                Channels(ChannelIndex).CurrentMenu = MenuType.MainMenu
                ' Leaving a test menu puts the channel back into single-test mode and clears its
                ' cleaning indicator on the view-all screen.
                Channels(ChannelIndex).SingleTest = True
                ConfigureCommandPanel(ChannelIndex)
                Me.pnlCommand.Visible = True
                Me.pnlCommand.BringToFront()
                Select Case ChannelIndex
                    Case 0
                        Me.pnlViewAll1Cleaning.Visible = False
                        Me.lblViewAll1Test.Text = CurrentLanguage.strIdle
                    Case 1
                        Me.pnlViewAll2Cleaning.Visible = False
                        Me.lblViewAll2Test.Text = CurrentLanguage.strIdle
                    Case 2
                        Me.pnlViewAll3Cleaning.Visible = False
                        Me.lblViewAll3Test.Text = CurrentLanguage.strIdle
                    Case 3
                        Me.pnlViewAll4Cleaning.Visible = False
                        Me.lblViewAll4Test.Text = CurrentLanguage.strIdle
                End Select
            Case StepStatusType.Stopped, StepStatusType.Completed, StepStatusType.DoneWait
                ' Saves only if no save was recorded, so a finished test is written once. The flag
                ' is then cleared for the channel's next test.
                If TestSaved(ChannelIndex) = False Then
                    SaveResults(ChannelIndex, True)
                End If
                TestSaved(ChannelIndex) = False
                ' + binds tighter than &, so channel index 2 gives the channel string, a space,
                ' and 3.
                tabMain.TabPages(ChannelIndex).Title = CurrentLanguage.strChannel & " " & ChannelIndex + 1
                tabMain.TabPages(ChannelIndex).TitleColor = Color.White
                ' Returns the channel to Menu with a waiting response, so a second Back press
                ' takes the Menu branch to the command panel.
                StepStatus(ChannelIndex) = StepStatusType.Menu
                StepResponse(ChannelIndex) = StepResponseType.Waiting
                ' Reopens the test type that just finished so the operator can run it again, and
                ' hides that test's view-all panel.
                Select Case Channels(ChannelIndex).CurrentMenu
                    Case MenuType.Flow
                        ConfigureFlowPanel(ChannelIndex)
                        Me.pnlFlowTest.Visible = True
                        Me.pnlFlowTest.BringToFront()
                        Select Case ChannelIndex
                            Case 0
                                Me.pnlViewAll1Flow.Visible = False
                                Me.lblViewAll1Test.Text = CurrentLanguage.strIdle
                            Case 1
                                Me.pnlViewAll2Flow.Visible = False
                                Me.lblViewAll2Test.Text = CurrentLanguage.strIdle
                            Case 2
                                Me.pnlViewAll3Flow.Visible = False
                                Me.lblViewAll3Test.Text = CurrentLanguage.strIdle
                            Case 3
                                Me.pnlViewAll4Flow.Visible = False
                                Me.lblViewAll4Test.Text = CurrentLanguage.strIdle
                        End Select
                    Case MenuType.PCA
                        ConfigurePcaPanel(ChannelIndex)
                        Me.pnlPcaTest.Visible = True
                        Me.pnlPcaTest.BringToFront()
                        Select Case ChannelIndex
                            Case 0
                                Me.pnlViewAll1Pca.Visible = False
                                Me.lblViewAll1Test.Text = CurrentLanguage.strIdle
                            Case 1
                                Me.pnlViewAll2Pca.Visible = False
                                Me.lblViewAll2Test.Text = CurrentLanguage.strIdle
                            Case 2
                                Me.pnlViewAll3Pca.Visible = False
                                Me.lblViewAll3Test.Text = CurrentLanguage.strIdle
                            Case 3
                                Me.pnlViewAll4Pca.Visible = False
                                Me.lblViewAll4Test.Text = CurrentLanguage.strIdle
                        End Select
                    Case MenuType.Occlusion
                        ConfigureOccPanel(ChannelIndex)
                        Me.pnlOccTest.Visible = True
                        Me.pnlOccTest.BringToFront()
                        Select Case ChannelIndex
                            Case 0
                                Me.pnlViewAll1Occ.Visible = False
                                Me.lblViewAll1Test.Text = CurrentLanguage.strIdle
                            Case 1
                                Me.pnlViewAll2Occ.Visible = False
                                Me.lblViewAll2Test.Text = CurrentLanguage.strIdle
                            Case 2
                                Me.pnlViewAll3Occ.Visible = False
                                Me.lblViewAll3Test.Text = CurrentLanguage.strIdle
                            Case 3
                                Me.pnlViewAll4Occ.Visible = False
                                Me.lblViewAll4Test.Text = CurrentLanguage.strIdle
                        End Select
                End Select
                ' Stops the channel's run-sequence timer so the finished sequence does not keep
                ' stepping.
                Select Case ChannelIndex
                    Case 0
                        Me.tmrCh1RunSequence.Enabled = False
                    Case 1
                        Me.tmrCh2RunSequence.Enabled = False
                    Case 2
                        Me.tmrCh3RunSequence.Enabled = False
                    Case 3
                        Me.tmrCh4RunSequence.Enabled = False
                End Select

            Case StepStatusType.AutoSequenceList
                StepStatus(ChannelIndex) = StepStatusType.Menu
                ConfigureAsListPanel(ChannelIndex)
                Me.pnlAutoSequence.Visible = True
                Me.pnlAutoSequence.BringToFront()
            Case StepStatusType.AutoSeqResults
                ' Resets the step index to -1 and drops back to the list state. A further Back
                ' then passes through the AutoSequenceList branch to Menu.
                CurrentStep(ChannelIndex) = -1
                StepStatus(ChannelIndex) = StepStatusType.AutoSequenceList
                Channels(ChannelIndex).CurrentMenu = MenuType.AutoSequence
                Channels(ChannelIndex).SingleTest = True
                ConfigureAsListPanel(ChannelIndex)
                Me.pnlAutoSequence.Visible = True
                Me.pnlAutoSequence.BringToFront()
        End Select
    End Sub

    ''' <summary>
    ''' Called for each cell of lstFlow1. It rebuilds both lists from m_ActiveFlowMenu on every call
    ''' and returns the entry at args.RowIndex for the requested column.
    ''' </summary>
    Private Sub lstFlow1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstFlow1.GatheringItemEvent

        args.Item = New RowItem()
        Dim sSetting As New List(Of String)
        Dim sValue As New List(Of String)
        Dim sMenu() As String

        For iLoop As Integer = 0 To m_ActiveFlowMenu.Count - 1
            ' Splits at the first comma only, so a value may itself contain commas: "Rate,10,5"
            ' becomes setting "Rate" and value "10,5".
            sMenu = Split(m_ActiveFlowMenu(iLoop), ",", 2)
            sSetting.Add(sMenu(0))
            sValue.Add(sMenu(1))
        Next
        ' The row style's name picks the column. A style named neither Setting nor Value leaves
        ' the new RowItem's Data unset.
        If args.RowItemStyle.Name.Equals("Setting") Then
            args.Item.Data = sSetting(args.RowIndex)
        ElseIf args.RowItemStyle.Name.Equals("Value") Then
            args.Item.Data = sValue(args.RowIndex)
        End If
    End Sub


#End Region

End Class
