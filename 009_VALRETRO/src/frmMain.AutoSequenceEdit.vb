' Runs the auto-sequence editor on the main form. It adds, copies, edits and reorders the steps in
' ChAs.CurrentSequence, saves the sequence to a file and loads it onto the selected tab's channel,
' then starts or aborts a run. Control goes from the toolbar handlers through
' EditAutoSequenceStep, which fills the edit panel from one step, to cmdAsEditEditCancel_Click,
' which writes the panel back to the step at AsEditIndex. Most click handlers are gated by
' tmrDebounce: a click is ignored while it is enabled, and each accepted click enables it. The
' settings list draws its rows from m_ActiveAsEditStepMenu, so that menu must be set before the
' rows are rebuilt and reloaded.
Option Explicit On

Imports System.IO.StreamWriter
Imports JsonCF
Imports EvreRex.MessageBox.MessageBox

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serves both Add and Copy. It opens the placement panel (start, before, after, end), unless
    ''' the sequence is empty; then a blank step goes in at 0 and opens for editing at once.
    ''' CopyFlag records which button was pressed, so cmdAsEditAddOk_Click knows whether to clone
    ''' the selected step.
    ''' </summary>
    Private Sub cmdAsEditAddStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditAddStep.Click, cmdAsEditCopyStep.Click

        ' Debounce gate: a second press while tmrDebounce is still enabled is dropped; otherwise
        ' the timer is enabled and the click sound plays.
        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        ' End is preselected each time the panel opens, whatever was chosen last time.
        optAsAddAfter.Checked = False
        optAsAddBefore.Checked = False
        optAsAddEnd.Checked = True
        optAsAddStart.Checked = False

        ' The toolbar stays disabled while the add or edit panel is open; the matching Cancel or
        ' Done handler re-enables it.
        cmdAsEditAddStep.Enabled = False
        cmdAsEditCancel.Enabled = False
        cmdAsEditClear.Enabled = False
        cmdAsEditCopyStep.Enabled = False
        cmdAsEditDeleteStep.Enabled = False
        cmdAsEditEditStep.Enabled = False
        cmdAsEditMoveStepDown.Enabled = False
        cmdAsEditMoveStepUp.Enabled = False
        cmdAsEditSave.Enabled = False

        ' On an empty sequence there is nothing to place relative to, so Copy also lands here and
        ' inserts a blank step rather than a copy.
        If ChAs.CurrentSequence.Count = 0 Then
            ChAs.CurrentSequence.Insert(0, New AutoSequenceStep(CurrentLanguage))
            EditAutoSequenceStep(0)
            Exit Sub
        End If

        ' Before and After are relative to the selected row, so with no selection only Start and
        ' End are offered.
        If lstAsEdit1.SelectedIndex < 0 Then
            optAsAddBefore.Visible = False
            optAsAddAfter.Visible = False
        Else
            optAsAddBefore.Visible = True
            optAsAddAfter.Visible = True
        End If

        ' Both buttons share this handler, so the sender's control name tells them apart.
        Select Case CType(sender, Control).Name
            Case cmdAsEditAddStep.Name
                CopyFlag = False

            Case cmdAsEditCopyStep.Name
                CopyFlag = True

        End Select

        pnlAsEditAdd.Visible = True
        pnlAsEditAdd.BringToFront()

    End Sub

    ''' <summary>
    ''' Closes the placement panel without inserting anything. All buttons are enabled first, and
    ''' then ConfigureAsEditPanel narrows them to the current selection, so the order of these two
    ''' steps matters.
    ''' </summary>
    Private Sub cmdAsEditAddCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditAddCancel.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        cmdAsEditAddStep.Enabled = True
        cmdAsEditCancel.Enabled = True
        cmdAsEditClear.Enabled = True
        cmdAsEditCopyStep.Enabled = True
        cmdAsEditDeleteStep.Enabled = True
        cmdAsEditEditStep.Enabled = True
        cmdAsEditMoveStepDown.Enabled = True
        cmdAsEditMoveStepUp.Enabled = True
        cmdAsEditSave.Enabled = True

        pnlAsEditAdd.Visible = False
        ConfigureAsEditPanel()

    End Sub

    ''' <summary>
    ''' Builds the new step, either a clone of the selected step or a blank one, picks its index
    ''' from the placement options, inserts it and opens it for editing.
    ''' </summary>
    Private Sub cmdAsEditAddOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditAddOk.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        pnlAsEditAdd.Visible = False

        Dim Index As Int32
        Dim [Step] As AutoSequenceStep
        If CopyFlag Then
            ' Cloning reads the selected row, so a row must be selected; ConfigureAsEditPanel
            ' disables Copy when none is.
            [Step] = New AutoSequenceStep(ChAs.CurrentSequence.Item(lstAsEdit1.SelectedIndex))
        Else
            [Step] = New AutoSequenceStep(CurrentLanguage)
        End If

        ' Example: with 3 steps and row 1 selected, Start gives 0, Before gives 1, After gives 2
        ' and End gives 3, which appends. If no option is checked, Index keeps its default of 0.
        If optAsAddStart.Checked Then Index = 0
        If optAsAddBefore.Checked Then Index = lstAsEdit1.SelectedIndex
        If optAsAddAfter.Checked Then Index = lstAsEdit1.SelectedIndex + 1
        If optAsAddEnd.Checked Then Index = ChAs.CurrentSequence.Count
        ' Clamps a negative index, such as Before with no selection (-1), and any index into an
        ' empty list to 0, so Insert gets a valid position.
        If Index < 0 Or ChAs.CurrentSequence.Count = 0 Then Index = 0

        ChAs.CurrentSequence.Insert(Index, [Step])

        ' The step is inserted before editing because EditAutoSequenceStep reads the step back
        ' from the list at Index.
        EditAutoSequenceStep(Index)

    End Sub

    ''' <summary>
    ''' Checking the instruction type shows the instruction panel and hides TPanelVista3 and the
    ''' title-edit button. Unchecking only hides the instruction panel and returns.
    ''' </summary>
    Private Sub optAsEditEditInstrStep_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsEditEditInstrStep.CheckStateChanged

        ' Unlike the click handlers, this does not exit when the debounce timer is enabled. It
        ' also fires when EditAutoSequenceStep sets Checked, so only the sound is skipped there.
        If Not tmrDebounce.Enabled Then
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If

        cmdAsEditEditTitle.Visible = Not optAsEditEditInstrStep.Checked

        If optAsEditEditInstrStep.Checked Then
            pnlAsEditEditInstr.Visible = True
            TPanelVista3.Visible = False
        Else
            pnlAsEditEditInstr.Visible = False
            Exit Sub
        End If

        ' Only a title still equal to a test type's default name is swapped for the instruction
        ' default; a custom title survives the type change.
        If txtAsEditEditTitle.Text = CurrentLanguage.strFlowTest OrElse _
           txtAsEditEditTitle.Text = CurrentLanguage.strPcaTest OrElse _
           txtAsEditEditTitle.Text = CurrentLanguage.strOcclusionTest Then
            txtAsEditEditTitle.Text = CurrentLanguage.strInstructionStep
        End If

    End Sub

    Private Sub cmdAsEditEditStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditEditStep.Click
        EditAutoSequenceStep(lstAsEdit1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Loads the step at StepIndex into the edit panel. AsEditIndex keeps that index so Done writes
    ''' back to the same step. ChAs.Settings is replaced with a new Settings built from the step's,
    ''' so the settings list works on ChAs.Settings until Done stores it.
    ''' </summary>
    Private Sub EditAutoSequenceStep(ByVal StepIndex As Int32)

        AsEditIndex = StepIndex

        cmdAsEditAddStep.Enabled = False
        cmdAsEditCancel.Enabled = False
        cmdAsEditClear.Enabled = False
        cmdAsEditCopyStep.Enabled = False
        cmdAsEditDeleteStep.Enabled = False
        cmdAsEditEditStep.Enabled = False
        cmdAsEditMoveStepDown.Enabled = False
        cmdAsEditMoveStepUp.Enabled = False
        cmdAsEditSave.Enabled = False

        txtAsEditEditTitle.Text = ChAs.CurrentSequence.Item(StepIndex).StepTitle
        ' Removes the "type - " prefix that Done adds, so the user sees the bare title. For
        ' example, strFlowTest & " - Pump A" becomes "Pump A". Replace removes every occurrence,
        ' not just a leading one.
        txtAsEditEditTitle.Text = txtAsEditEditTitle.Text.Replace(CurrentLanguage.strFlowTest & " - ", "")
        txtAsEditEditTitle.Text = txtAsEditEditTitle.Text.Replace(CurrentLanguage.strPcaTest & " - ", "")
        txtAsEditEditTitle.Text = txtAsEditEditTitle.Text.Replace(CurrentLanguage.strOcclusionTest & " - ", "")
        txtAsEditEditInstructions.Text = ChAs.CurrentSequence.Item(StepIndex).StepInstructions
        ' All type options are cleared first, so checking the step's own type is a real state
        ' change and raises its CheckStateChanged handler even if that option was checked last
        ' time.
        optAsEditEditInstrStep.Checked = False
        optAsEditEditFlowStep.Checked = False
        optAsEditEditPcaStep.Checked = False
        optAsEditEditOccStep.Checked = False
        ' The view starts on instructions; the handlers for the test types then switch it to
        ' settings through optShowSettings.
        optShowInstructions.Checked = True
        ChAs.Settings = New Settings(ChAs.CurrentSequence.Item(StepIndex).Settings)

        ' Checking an option here also runs that option's CheckStateChanged handler, which
        ' rebuilds the same menu. For an occlusion step, this case also sets the active menu and
        ' refreshes the settings list directly.
        Select Case ChAs.CurrentSequence.Item(StepIndex).StepType
            Case TestType.Instructions
                optAsEditEditInstrStep.Checked = True

            Case TestType.FlowTest
                optAsEditEditFlowStep.Checked = True
                Build_m_Flow1(ChAs)

            Case TestType.PcaTest
                optAsEditEditPcaStep.Checked = True
                Build_m_Pca1(ChAs)

            Case TestType.OccTest
                optAsEditEditOccStep.Checked = True
                Build_m_Occ1(ChAs)
                m_ActiveAsEditStepMenu = m_Occ1
                ReCreateTouchListRows_AsStepEdit()
                lstAsEditSettings1.ReloadData()


        End Select

        pnlAsEditEdit.Visible = True

    End Sub

    ''' <summary>
    ''' Serves both Cancel and Done. Both re-enable the toolbar, rebuild the list and close the
    ''' panel, but only Done writes the panel back to the step. Cancel leaves a just-inserted step
    ''' in the list as it was created.
    ''' </summary>
    Private Sub cmdAsEditEditCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditEditCancel.Click, cmdAsEditEditDone.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        cmdAsEditAddStep.Enabled = True
        cmdAsEditCancel.Enabled = True
        cmdAsEditClear.Enabled = True
        cmdAsEditCopyStep.Enabled = True
        cmdAsEditDeleteStep.Enabled = True
        cmdAsEditEditStep.Enabled = True
        cmdAsEditMoveStepDown.Enabled = True
        cmdAsEditMoveStepUp.Enabled = True
        cmdAsEditSave.Enabled = True

        ' Instruction steps keep the typed title, or the instruction default when it is blank.
        ' Test steps get the type name plus " - " and the typed title, unless the title equals the
        ' instruction default or that type's name; then they get the bare type name.
        If CType(sender, Control).Name = cmdAsEditEditDone.Name Then
            If optAsEditEditInstrStep.Checked = True Then
                ChAs.CurrentSequence.Item(AsEditIndex).StepType = TestType.Instructions
                If txtAsEditEditTitle.Text <> "" Then
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = txtAsEditEditTitle.Text
                Else
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strInstructionStep
                End If
            End If
            If optAsEditEditFlowStep.Checked = True Then
                ChAs.CurrentSequence.Item(AsEditIndex).StepType = TestType.FlowTest
                ' Example: the title "Pump A" on a flow step becomes strFlowTest & " - Pump A",
                ' and EditAutoSequenceStep strips that prefix again on the next edit.
                If txtAsEditEditTitle.Text <> CurrentLanguage.strInstructionStep AndAlso txtAsEditEditTitle.Text <> CurrentLanguage.strFlowTest Then
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strFlowTest & " - " & txtAsEditEditTitle.Text
                Else
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strFlowTest
                End If
            End If
            If optAsEditEditPcaStep.Checked = True Then
                ChAs.CurrentSequence.Item(AsEditIndex).StepType = TestType.PcaTest
                If txtAsEditEditTitle.Text <> CurrentLanguage.strInstructionStep AndAlso txtAsEditEditTitle.Text <> CurrentLanguage.strPcaTest Then
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strPcaTest & " - " & txtAsEditEditTitle.Text
                Else
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strPcaTest
                End If
            End If
            If optAsEditEditOccStep.Checked = True Then
                ChAs.CurrentSequence.Item(AsEditIndex).StepType = TestType.OccTest
                ' This preset title is overwritten by whichever branch below runs.
                ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strOcclusionTest
                If txtAsEditEditTitle.Text <> CurrentLanguage.strInstructionStep AndAlso txtAsEditEditTitle.Text <> CurrentLanguage.strOcclusionTest Then
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strOcclusionTest & " - " & txtAsEditEditTitle.Text
                Else
                    ChAs.CurrentSequence.Item(AsEditIndex).StepTitle = CurrentLanguage.strOcclusionTest
                End If
            End If
            ' Instructions and settings are stored whatever type is chosen, so an instruction step
            ' also keeps the working settings.
            ChAs.CurrentSequence.Item(AsEditIndex).StepInstructions = txtAsEditEditInstructions.Text
            ChAs.CurrentSequence.Item(AsEditIndex).Settings = New Settings(ChAs.Settings)
        End If
        ' The list is rebuilt and the edited row reselected before ConfigureAsEditPanel, because
        ' that method reads lstAsEdit1.SelectedIndex.
        ReCreateTouchListRows_As(lstAsEdit1)
        lstAsEdit1.SelectedIndex = AsEditIndex

        pnlAsEditEdit.Visible = False
        ConfigureAsEditPanel()

    End Sub

    ''' <summary>
    ''' Pairs with optShowSettings so at most one view is checked; the instruction panel's
    ''' visibility follows this option directly.
    ''' </summary>
    Private Sub optShowInstructions_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShowInstructions.CheckStateChanged

        If Not tmrDebounce.Enabled Then
            tmrDebounce.Enabled = True
        End If

        If optShowInstructions.Checked Then optShowSettings.Checked = False
        pnlAsEditEditInstr.Visible = optShowInstructions.Checked

    End Sub

    ''' <summary>
    ''' The placement options only play the debounced click sound; cmdAsEditAddOk_Click reads their
    ''' values.
    ''' </summary>
    Private Sub optAsAddAfter_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsAddAfter.CheckStateChanged

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

    End Sub

    Private Sub optAsAddBefore_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsAddBefore.CheckStateChanged

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

    End Sub

    Private Sub optAsAddEnd_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsAddEnd.CheckStateChanged

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

    End Sub

    Private Sub optAsAddStart_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsAddStart.CheckStateChanged

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

    End Sub

    ''' <summary>
    ''' Selecting the flow type switches to the settings view, rebuilds the flow menu from ChAs and
    ''' reloads the settings list.
    ''' </summary>
    Private Sub optAsEditEditFlowStep_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsEditEditFlowStep.CheckStateChanged

        If Not tmrDebounce.Enabled Then
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If

        ' This also fires on uncheck, for example when EditAutoSequenceStep clears the options;
        ' nothing is done then.
        If optAsEditEditFlowStep.Checked = False Then Exit Sub

        optShowSettings.Checked = True

        Build_m_Flow1(ChAs)
        ReCreateTouchListRows_AsStepEdit()
        lstAsEditSettings1.ReloadData()
        ' A default title of another type becomes the flow default; a custom title is kept.
        If txtAsEditEditTitle.Text = CurrentLanguage.strInstructionStep OrElse txtAsEditEditTitle.Text = CurrentLanguage.strPcaTest OrElse txtAsEditEditTitle.Text = CurrentLanguage.strOcclusionTest Then
            txtAsEditEditTitle.Text = CurrentLanguage.strFlowTest
        End If

    End Sub

    ''' <summary>
    ''' Selecting the occlusion type builds the occlusion menu, makes it the active menu for the
    ''' settings list and reloads the list.
    ''' </summary>
    Private Sub optAsEditEditOccStep_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsEditEditOccStep.CheckStateChanged

        If Not tmrDebounce.Enabled Then
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If

        If optAsEditEditOccStep.Checked = False Then Exit Sub

        optShowSettings.Checked = True

        Build_m_Occ1(ChAs)
        ' The active menu is set before the rows are recreated, because both the row count and the
        ' cell text come from it.
        m_ActiveAsEditStepMenu = m_Occ1
        ReCreateTouchListRows_AsStepEdit()
        lstAsEditSettings1.ReloadData()
        If txtAsEditEditTitle.Text = CurrentLanguage.strInstructionStep OrElse txtAsEditEditTitle.Text = CurrentLanguage.strFlowTest OrElse txtAsEditEditTitle.Text = CurrentLanguage.strPcaTest Then
            txtAsEditEditTitle.Text = CurrentLanguage.strOcclusionTest
        End If

    End Sub

    ''' <summary>
    ''' Selecting the PCA type works like the occlusion handler but uses the PCA menu and default
    ''' title.
    ''' </summary>
    Private Sub optAsEditEditPcaStep_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsEditEditPcaStep.CheckStateChanged

        If Not tmrDebounce.Enabled Then
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If

        If optAsEditEditPcaStep.Checked = False Then Exit Sub

        optShowSettings.Checked = True

        Build_m_Pca1(ChAs)
        m_ActiveAsEditStepMenu = m_Pca1
        ReCreateTouchListRows_AsStepEdit()
        lstAsEditSettings1.ReloadData()
        If txtAsEditEditTitle.Text = CurrentLanguage.strInstructionStep OrElse txtAsEditEditTitle.Text = CurrentLanguage.strFlowTest OrElse txtAsEditEditTitle.Text = CurrentLanguage.strOcclusionTest Then
            txtAsEditEditTitle.Text = CurrentLanguage.strPcaTest
        End If

    End Sub

    ''' <summary>
    ''' Unchecks the instruction view, whose own handler then hides the instruction panel.
    ''' </summary>
    Private Sub optShowSettings_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShowSettings.CheckStateChanged
        If optShowSettings.Checked Then optShowInstructions.Checked = False
    End Sub

    ''' <summary>
    ''' Supplies the cell text for the settings list. Each menu entry is split on its first comma
    ''' only, so "Rate,10,5" gives the setting "Rate" and the value "10,5". Every entry needs a
    ''' comma, or s1(1) is out of range. The row style name picks which column is filled.
    ''' </summary>
    Private Sub lstAsEditSettings1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstAsEditSettings1.GatheringItemEvent

        args.Item = New EvreRex.TouchList.RowItem

        Dim s1 As String()
        Dim SenseItems As New List(Of String)
        Dim ValueItems As New List(Of String)

        ' The whole menu is split again on every cell request; RowIndex then indexes the split
        ' lists, which line up with the rows built by ReCreateTouchListRows_AsStepEdit.
        For i As Int32 = 0 To m_ActiveAsEditStepMenu.Count - 1
            s1 = Split(m_ActiveAsEditStepMenu.Item(i), ",", 2)
            SenseItems.Add(s1(0))
            ValueItems.Add(s1(1))
        Next

        If args.RowItemStyle.Name.Equals("Setting") Then
            args.Item.Data = SenseItems.Item(args.RowIndex)
        ElseIf args.RowItemStyle.Name.Equals("Value") Then
            args.Item.Data = ValueItems.Item(args.RowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Adds one empty row per menu entry; the text arrives later through GatheringItemEvent.
    ''' </summary>
    Private Sub ReCreateTouchListRows_AsStepEdit()

        If Not lstAsEditSettings1.Rows Is Nothing Then lstAsEditSettings1.Rows.Clear()

        Dim r As EvreRex.TouchList.Row

        For i As Int32 = 0 To m_ActiveAsEditStepMenu.Count - 1
            r = New EvreRex.TouchList.Row(0, 0)
            lstAsEditSettings1.Rows.Add(r)
        Next

    End Sub

    ''' <summary>
    ''' Refuses an empty sequence. Otherwise it resets each step's run state, stores the device info
    ''' in step 0, serializes the sequence and asks for a filename. After a save it loads a copy
    ''' into the selected tab's channel and shows the list panel.
    ''' </summary>
    Private Sub cmdAsEditSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditSave.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        Dim Index As Int32 = tabMain.SelectedTabIndex

        If ChAs.CurrentSequence.Count = 0 Then
            sndError.Play()
            ShowMessage(CurrentLanguage.strAutoSequenceIsEmpty, CurrentLanguage.strAutoSequenceEmptyMsg, frmMain.MessageBoxType.Ok)
            Exit Sub
        End If

        For Each step1 As AutoSequenceStep In ChAs.CurrentSequence
            ' Results and flags are cleared before serializing, so the saved file and the
            ' channel's copy start as unrun.
            step1.DataBucket = New List(Of Readings)
            step1.StepComplete = False
            step1.StepPassed = False
            step1.StepStopped = False
        Next

        ' Device info is kept only on the first step; cmdAsListStart_Click reads it from there.
        ChAs.CurrentSequence.Item(0).DutManuf = txtAsEditDutManuf.Text
        ChAs.CurrentSequence.Item(0).DutModel = txtAsEditDutModel.Text

        Dim objJsonSerializer As New Newtonsoft.Json.JsonSerializer
        ' The JSON is built before the dialog, and the channel later gets a deserialized copy.
        ' That gives the channel its own step objects, apart from ChAs.CurrentSequence.
        Dim strJsonString As String = Newtonsoft.Json.JsonConvert.SerializeObject(ChAs.CurrentSequence, Newtonsoft.Json.Formatting.Indented)

        Dim filename As String = ShowLoadSave(CurrentLanguage.strEnterFilename, ".seq", AutoSequenceFolderPath, True)
        ' An empty filename means the dialog was dismissed: nothing is saved or loaded and the
        ' editor stays open, though the step resets above have already happened.
        If filename <> "" Then
            SaveData(ChAs.CurrentSequence, filename)
            ' Example: "dir\Pump.A.seq" splits to "Pump.A.seq", and the text before the first dot,
            ' "Pump", becomes the loaded name.
            Dim PathFilename() As String = Split(filename, "\")
            Dim ext() As String = Split(PathFilename(UBound(PathFilename)), ".")
            Channels.Item(Index).LoadedAutoSequenceFilename = ext(0)
            Dim jsonSettings As New Newtonsoft.Json.JsonSerializerSettings
            Channels.Item(Index).CurrentSequence = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of AutoSequenceStep))(strJsonString, jsonSettings)
            ReCreateTouchListRows_As(lstAsList1)
            lstAsList1.SelectedIndex = 0
            pnlAsEdit.Visible = False
            ConfigureAsListPanel(Index)
        End If

    End Sub

    ''' <summary>
    ''' Refuses an empty sequence. Otherwise it shows the configuring panel, resets the channel to a
    ''' multi-step run with CurrentStep at -1, copies the device info from step 0 into a fresh
    ''' DutInfo and starts the sequence.
    ''' </summary>
    Private Sub cmdAsListStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsListStart.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        Dim Index As Int32 = tabMain.SelectedTabIndex

        If Channels.Item(Index).CurrentSequence.Count = 0 Then
            sndError.Play()
            ShowMessage(CurrentLanguage.strAutoSequenceError, CurrentLanguage.strCurrentAsIsEmpty, frmMain.MessageBoxType.Ok)
            Exit Sub
        End If

        lblConfiguringText1.Text = ConfiguringTestText

        pnlConfiguring.Visible = True
        pnlConfiguring.BringToFront()
        ' Refresh repaints at once, so the configuring panel is drawn before StartSequence runs.
        Refresh()


        Channels.Item(Index).SingleTest = False
        CurrentStep(Index) = -1

        Channels.Item(Index).DutInfo = New DutInfo
        Channels.Item(Index).DutInfo.Manufacturer = Channels.Item(Index).CurrentSequence.Item(0).DutManuf
        Channels.Item(Index).DutInfo.Model = Channels.Item(Index).CurrentSequence.Item(0).DutModel

        StartSequence(Index)

    End Sub

    ''' <summary>
    ''' Shows the current step only when its channel is the visible tab. For step index 0 of 5 the
    ''' title reads "Step 1/5 - " plus the step title. An unfinished step clears both result
    ''' options; a finished one checks Passed or Failed.
    ''' </summary>
    Private Sub ConfigureInstrPanel(ByVal ChannelIndex As Int32)

        If ChannelIndex <> tabMain.SelectedTabIndex Then Exit Sub

        Dim step1 As Int32 = CurrentStep(ChannelIndex)

        lblInstrTitle.Text = "Step " & step1 + 1 & "/" & Channels.Item(ChannelIndex).CurrentSequence.Count & " - " & Channels.Item(ChannelIndex).CurrentSequence.Item(step1).StepTitle
        txtInstrInstructions.Text = Channels.Item(ChannelIndex).CurrentSequence.Item(step1).StepInstructions

        If Channels.Item(ChannelIndex).CurrentSequence.Item(step1).StepComplete = False Then
            optInstrPassed.Checked = False
            optInstrFailed.Checked = False
        Else
            If Channels.Item(ChannelIndex).CurrentSequence.Item(step1).StepPassed Then
                optInstrPassed.Checked = True
                optInstrFailed.Checked = False
            Else
                optInstrPassed.Checked = False
                optInstrFailed.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' All four abort buttons share this handler. After a Yes/No prompt, a return of 0 records
    ''' Abort in StepResponse for the visible tab.
    ''' </summary>
    Private Sub cmdFlowAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowAbort.Click, cmdOccAbort.Click, cmdPcaAbort.Click, cmdInstrAbort.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        If ShowMessage(CurrentLanguage.strAbortAutoSequence, CurrentLanguage.strAbortAutoSequenceMsg, frmMain.MessageBoxType.YesNo) = 0 Then
            StepResponse(tabMain.SelectedTabIndex) = StepResponseType.Abort
        End If

    End Sub

    ''' <summary>
    ''' Sets the toolbar for the current selection. Example with 3 steps: row 0 hides Up, row 2
    ''' hides Down, and no selection (-1) disables the edit buttons and hides Clear, Up and Down.
    ''' </summary>
    Private Sub ConfigureAsEditPanel()

        Dim Index As Int32 = lstAsEdit1.SelectedIndex

        If Index < 1 Then
            cmdAsEditMoveStepUp.Visible = False
        Else
            cmdAsEditMoveStepUp.Visible = True
        End If

        ' An empty list also hides Down, since Count - 1 is -1 and would only match a missing
        ' selection.
        If Index = ChAs.CurrentSequence.Count - 1 OrElse ChAs.CurrentSequence.Count = 0 Then
            cmdAsEditMoveStepDown.Enabled = False
            cmdAsEditMoveStepDown.Visible = False
        Else
            cmdAsEditMoveStepDown.Enabled = True
            cmdAsEditMoveStepDown.Visible = True
        End If

        If ChAs.CurrentSequence.Count = 0 OrElse lstAsEdit1.SelectedIndex < 0 Then
            cmdAsEditEditStep.Enabled = False
            cmdAsEditCopyStep.Enabled = False
            cmdAsEditDeleteStep.Enabled = False
            cmdAsEditClear.Enabled = False
            cmdAsEditClear.Visible = False
            cmdAsEditMoveStepUp.Visible = False
            cmdAsEditMoveStepDown.Visible = False
        Else
            cmdAsEditEditStep.Enabled = True
            cmdAsEditCopyStep.Enabled = True
            cmdAsEditDeleteStep.Enabled = True
            cmdAsEditClear.Enabled = True
            cmdAsEditClear.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Moves the selected step up one place by inserting the same object at NewIndex, which pushes
    ''' the original down by one, then removing it from there. Example: selected 2 inserts at 1 and
    ''' removes at 3. This needs SelectedIndex of at least 1, and ConfigureAsEditPanel hides Up
    ''' otherwise.
    ''' </summary>
    Private Sub cmdAsEditMoveStepUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditMoveStepUp.Click

        If tmrDebounce.Enabled Then Exit Sub
        tmrDebounce.Enabled = True
        sndKeyClick.Play()

        Dim NewIndex As Int32 = lstAsEdit1.SelectedIndex - 1
        Dim Step1 As AutoSequenceStep = ChAs.CurrentSequence.Item(lstAsEdit1.SelectedIndex)
        ChAs.CurrentSequence.Insert(NewIndex, Step1)
        ' SelectedIndex still holds the old row here, because the list is not rebuilt until after
        ' the removal.
        ChAs.CurrentSequence.RemoveAt(lstAsEdit1.SelectedIndex + 1)

        ' The rows are rebuilt before reselecting, so NewIndex refers to the new order.
        ReCreateTouchListRows_As(lstAsEdit1)
        lstAsEdit1.Refresh()
        lstAsEdit1.SelectedIndex = NewIndex

        ConfigureAsEditPanel()

    End Sub

End Class
