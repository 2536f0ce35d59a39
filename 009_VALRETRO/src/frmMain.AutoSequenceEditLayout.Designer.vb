Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart11()
        Dim TouchHandlerConfiguration1 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim TouchHandlerConfiguration2 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        '
        'optAsEditEditInstrStep
        '
        Me.optAsEditEditInstrStep.TabIndex = 5
        Me.optAsEditEditInstrStep.Text = "   Instruction Step"
        Me.optAsEditEditInstrStep.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'optAsEditEditOccStep
        '
        Me.optAsEditEditOccStep.BackColor = System.Drawing.Color.Transparent
        Me.optAsEditEditOccStep.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsEditEditOccStep.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsEditEditOccStep.Location = New System.Drawing.Point(30, 155)
        Me.optAsEditEditOccStep.Name = "optAsEditEditOccStep"
        Me.optAsEditEditOccStep.Size = New System.Drawing.Size(210, 30)
        Me.optAsEditEditOccStep.TabIndex = 4
        Me.optAsEditEditOccStep.Text = "   Occlusion Test"
        Me.optAsEditEditOccStep.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'optAsEditEditPcaStep
        '
        Me.optAsEditEditPcaStep.BackColor = System.Drawing.Color.Transparent
        Me.optAsEditEditPcaStep.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsEditEditPcaStep.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsEditEditPcaStep.Location = New System.Drawing.Point(30, 120)
        Me.optAsEditEditPcaStep.Name = "optAsEditEditPcaStep"
        Me.optAsEditEditPcaStep.Size = New System.Drawing.Size(210, 30)
        Me.optAsEditEditPcaStep.TabIndex = 3
        Me.optAsEditEditPcaStep.Text = "   PCA Test"
        Me.optAsEditEditPcaStep.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'optAsEditEditFlowStep
        '
        Me.optAsEditEditFlowStep.BackColor = System.Drawing.Color.Transparent
        Me.optAsEditEditFlowStep.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsEditEditFlowStep.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsEditEditFlowStep.Location = New System.Drawing.Point(30, 85)
        Me.optAsEditEditFlowStep.Name = "optAsEditEditFlowStep"
        Me.optAsEditEditFlowStep.Size = New System.Drawing.Size(210, 30)
        Me.optAsEditEditFlowStep.TabIndex = 2
        Me.optAsEditEditFlowStep.Text = "   Flow Test"
        Me.optAsEditEditFlowStep.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'pnlAsEditEditInstr
        '
        Me.pnlAsEditEditInstr.Controls.Add(Me.txtAsEditEditInstructions)
        Me.pnlAsEditEditInstr.Controls.Add(Me.txtAsEditEditTitle)
        Me.pnlAsEditEditInstr.Location = New System.Drawing.Point(370, 8)
        Me.pnlAsEditEditInstr.Name = "pnlAsEditEditInstr"
        Me.pnlAsEditEditInstr.Size = New System.Drawing.Size(540, 300)
        '
        'txtAsEditEditInstructions
        '
        Me.txtAsEditEditInstructions.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtAsEditEditInstructions.Location = New System.Drawing.Point(20, 75)
        Me.txtAsEditEditInstructions.Name = "txtAsEditEditInstructions"
        Me.txtAsEditEditInstructions.OpacityPercent = CType(80, Byte)
        Me.txtAsEditEditInstructions.Radius = 16
        Me.txtAsEditEditInstructions.Size = New System.Drawing.Size(500, 223)
        Me.txtAsEditEditInstructions.TabIndex = 1
        '
        'txtAsEditEditTitle
        '
        Me.txtAsEditEditTitle.BackColor = System.Drawing.Color.White
        Me.txtAsEditEditTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtAsEditEditTitle.Location = New System.Drawing.Point(20, 14)
        Me.txtAsEditEditTitle.MaxLength = 60
        Me.txtAsEditEditTitle.Name = "txtAsEditEditTitle"
        Me.txtAsEditEditTitle.ShadowText = "Enter Step Title"
        Me.txtAsEditEditTitle.Size = New System.Drawing.Size(500, 43)
        Me.txtAsEditEditTitle.TabIndex = 0
        '
        'pnlAsEditSettings1
        '
        Me.pnlAsEditSettings1.Controls.Add(Me.lstAsEditSettings1)
        Me.pnlAsEditSettings1.Location = New System.Drawing.Point(244, 23)
        Me.pnlAsEditSettings1.Name = "pnlAsEditSettings1"
        Me.pnlAsEditSettings1.Size = New System.Drawing.Size(532, 296)
        Me.pnlAsEditSettings1.Tag = "touchlist"
        '
        'lstAsEditSettings1
        '
        Me.lstAsEditSettings1.Size = New System.Drawing.Size(518, 286)
        Me.lstAsEditSettings1.Location = New System.Drawing.Point(7, 7)
        Me.lstAsEditSettings1.Name = "lstAsEditSettings1"
        Me.lstAsEditSettings1.TabIndex = 0
        TouchHandlerConfiguration1.DragThreshold = 5
        Me.lstAsEditSettings1.TouchConfig = TouchHandlerConfiguration1
        '
        'txtAsEditDutManuf
        '
        Me.txtAsEditDutManuf.BackColor = System.Drawing.Color.White
        Me.txtAsEditDutManuf.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtAsEditDutManuf.Location = New System.Drawing.Point(222, 87)
        Me.txtAsEditDutManuf.Name = "txtAsEditDutManuf"
        Me.txtAsEditDutManuf.Size = New System.Drawing.Size(230, 33)
        Me.txtAsEditDutManuf.TabIndex = 20
        '
        'txtAsEditDutModel
        '
        Me.txtAsEditDutModel.BackColor = System.Drawing.Color.White
        Me.txtAsEditDutModel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtAsEditDutModel.Location = New System.Drawing.Point(520, 87)
        Me.txtAsEditDutModel.Name = "txtAsEditDutModel"
        Me.txtAsEditDutModel.Size = New System.Drawing.Size(230, 33)
        Me.txtAsEditDutModel.TabIndex = 18
        '
        'lblAsEditDutModel
        '
        Me.lblAsEditDutModel.BackColor = System.Drawing.Color.Transparent
        Me.lblAsEditDutModel.BackgroundRadius = 0
        Me.lblAsEditDutModel.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblAsEditDutModel.Location = New System.Drawing.Point(447, 87)
        Me.lblAsEditDutModel.Name = "lblAsEditDutModel"
        Me.lblAsEditDutModel.Size = New System.Drawing.Size(76, 30)
        Me.lblAsEditDutModel.Text = "Model:"
        Me.lblAsEditDutModel.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Right
        '
        'lblAsEditDutManuf
        '
        Me.lblAsEditDutManuf.BackColor = System.Drawing.Color.Transparent
        Me.lblAsEditDutManuf.BackgroundRadius = 0
        Me.lblAsEditDutManuf.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblAsEditDutManuf.Location = New System.Drawing.Point(50, 87)
        Me.lblAsEditDutManuf.Name = "lblAsEditDutManuf"
        Me.lblAsEditDutManuf.Size = New System.Drawing.Size(183, 30)
        Me.lblAsEditDutManuf.Text = "DUT Manufacturer:"
        '
        'pnlAsEditAdd
        '
        Me.pnlAsEditAdd.Controls.Add(Me.cmdAsEditAddCancel)
        Me.pnlAsEditAdd.Controls.Add(Me.cmdAsEditAddOk)
        Me.pnlAsEditAdd.Controls.Add(Me.optAsAddEnd)
        Me.pnlAsEditAdd.Controls.Add(Me.optAsAddAfter)
        Me.pnlAsEditAdd.Controls.Add(Me.optAsAddBefore)
        Me.pnlAsEditAdd.Controls.Add(Me.optAsAddStart)
        Me.pnlAsEditAdd.Controls.Add(Me.lblAddStepText)
        Me.pnlAsEditAdd.Location = New System.Drawing.Point(396, 428)
        Me.pnlAsEditAdd.Name = "pnlAsEditAdd"
        Me.pnlAsEditAdd.Size = New System.Drawing.Size(702, 302)
        '
        'cmdAsEditAddCancel
        '
        Me.cmdAsEditAddCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditAddCancel.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditAddCancel.Location = New System.Drawing.Point(154, 226)
        Me.cmdAsEditAddCancel.Name = "cmdAsEditAddCancel"
        Me.cmdAsEditAddCancel.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditAddCancel.TabIndex = 10
        Me.cmdAsEditAddCancel.Text = "Cancel"
        '
        'cmdAsEditAddOk
        '
        Me.cmdAsEditAddOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditAddOk.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditAddOk.Location = New System.Drawing.Point(435, 226)
        Me.cmdAsEditAddOk.Name = "cmdAsEditAddOk"
        Me.cmdAsEditAddOk.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditAddOk.TabIndex = 9
        Me.cmdAsEditAddOk.Text = "Ok"
        '
        'optAsAddEnd
        '
        Me.optAsAddEnd.BackColor = System.Drawing.Color.Transparent
        Me.optAsAddEnd.Checked = True
        Me.optAsAddEnd.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsAddEnd.IconPosition = New System.Drawing.Point(2, 5)
        Me.optAsAddEnd.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsAddEnd.Location = New System.Drawing.Point(66, 168)
        Me.optAsAddEnd.Name = "optAsAddEnd"
        Me.optAsAddEnd.Size = New System.Drawing.Size(317, 30)
        Me.optAsAddEnd.TabIndex = 4
        Me.optAsAddEnd.Text = "   At End of AutoSequence"
        Me.optAsAddEnd.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'optAsAddAfter
        '
        Me.optAsAddAfter.BackColor = System.Drawing.Color.Transparent
        Me.optAsAddAfter.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsAddAfter.IconPosition = New System.Drawing.Point(2, 5)
        Me.optAsAddAfter.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsAddAfter.Location = New System.Drawing.Point(389, 168)
        Me.optAsAddAfter.Name = "optAsAddAfter"
        Me.optAsAddAfter.Size = New System.Drawing.Size(317, 30)
        Me.optAsAddAfter.TabIndex = 3
        Me.optAsAddAfter.Text = "   After the Current Step"
        Me.optAsAddAfter.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'optAsAddBefore
        '
        Me.optAsAddBefore.BackColor = System.Drawing.Color.Transparent
        Me.optAsAddBefore.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsAddBefore.IconPosition = New System.Drawing.Point(2, 5)
        Me.optAsAddBefore.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsAddBefore.Location = New System.Drawing.Point(389, 110)
        Me.optAsAddBefore.Name = "optAsAddBefore"
        Me.optAsAddBefore.Size = New System.Drawing.Size(317, 30)
        Me.optAsAddBefore.TabIndex = 2
        Me.optAsAddBefore.Text = "   Before the Current Step"
        Me.optAsAddBefore.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'optAsAddStart
        '
        Me.optAsAddStart.BackColor = System.Drawing.Color.Transparent
        Me.optAsAddStart.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsAddStart.IconPosition = New System.Drawing.Point(2, 5)
        Me.optAsAddStart.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optAsAddStart.Location = New System.Drawing.Point(66, 110)
        Me.optAsAddStart.Name = "optAsAddStart"
        Me.optAsAddStart.Size = New System.Drawing.Size(317, 30)
        Me.optAsAddStart.TabIndex = 1
        Me.optAsAddStart.Text = "   At Beginning of AutoSequence"
        Me.optAsAddStart.TextAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        '
        'lblAddStepText
        '
        Me.lblAddStepText.BackColor = System.Drawing.Color.Transparent
        Me.lblAddStepText.BackgroundRadius = 0
        Me.lblAddStepText.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblAddStepText.Location = New System.Drawing.Point(0, 22)
        Me.lblAddStepText.Name = "lblAddStepText"
        Me.lblAddStepText.Size = New System.Drawing.Size(702, 41)
        Me.lblAddStepText.Text = "Where would you like to add the step?"
        Me.lblAddStepText.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'cmdAsEditCancel
        '
        Me.cmdAsEditCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditCancel.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditCancel.Location = New System.Drawing.Point(530, 11)
        Me.cmdAsEditCancel.Name = "cmdAsEditCancel"
        Me.cmdAsEditCancel.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsEditCancel.TabIndex = 14
        Me.cmdAsEditCancel.Text = "Cancel"
        '
        'cmdAsEditClear
        '
        Me.cmdAsEditClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditClear.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditClear.Location = New System.Drawing.Point(390, 11)
        Me.cmdAsEditClear.Name = "cmdAsEditClear"
        Me.cmdAsEditClear.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsEditClear.TabIndex = 15
        Me.cmdAsEditClear.Text = "Clear"
        '
        'lblAsEditTitle
        '
        Me.lblAsEditTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblAsEditTitle.BackgroundRadius = 0
        Me.lblAsEditTitle.Font = New System.Drawing.Font("Tahoma", 26.0!, System.Drawing.FontStyle.Bold)
        Me.lblAsEditTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblAsEditTitle.Name = "lblAsEditTitle"
        Me.lblAsEditTitle.Size = New System.Drawing.Size(542, 58)
        Me.lblAsEditTitle.Text = "Edit AutoSequences"
        '
        'cmdAsEditMoveStepDown
        '
        Me.cmdAsEditMoveStepDown.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditMoveStepDown.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditMoveStepDown.Location = New System.Drawing.Point(676, 415)
        Me.cmdAsEditMoveStepDown.Name = "cmdAsEditMoveStepDown"
        Me.cmdAsEditMoveStepDown.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditMoveStepDown.TabIndex = 13
        Me.cmdAsEditMoveStepDown.Text = "Move Down"
        '
        'cmdAsEditMoveStepUp
        '
        Me.cmdAsEditMoveStepUp.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditMoveStepUp.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditMoveStepUp.Location = New System.Drawing.Point(543, 415)
        Me.cmdAsEditMoveStepUp.Name = "cmdAsEditMoveStepUp"
        Me.cmdAsEditMoveStepUp.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditMoveStepUp.TabIndex = 12
        Me.cmdAsEditMoveStepUp.Text = "Move Up"
        '
        'cmdAsEditEditStep
        '
        Me.cmdAsEditEditStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditEditStep.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditEditStep.Location = New System.Drawing.Point(410, 415)
        Me.cmdAsEditEditStep.Name = "cmdAsEditEditStep"
        Me.cmdAsEditEditStep.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditEditStep.TabIndex = 11
        Me.cmdAsEditEditStep.Text = "Edit"
        '
        'cmdAsEditCopyStep
        '
        Me.cmdAsEditCopyStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditCopyStep.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditCopyStep.Location = New System.Drawing.Point(277, 415)
        Me.cmdAsEditCopyStep.Name = "cmdAsEditCopyStep"
        Me.cmdAsEditCopyStep.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditCopyStep.TabIndex = 10
        Me.cmdAsEditCopyStep.Text = "Copy"
        '
        'cmdAsEditDeleteStep
        '
        Me.cmdAsEditDeleteStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditDeleteStep.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditDeleteStep.Location = New System.Drawing.Point(144, 415)
        Me.cmdAsEditDeleteStep.Name = "cmdAsEditDeleteStep"
        Me.cmdAsEditDeleteStep.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditDeleteStep.TabIndex = 9
        Me.cmdAsEditDeleteStep.Text = "Delete"
        '
        'cmdAsEditAddStep
        '
        Me.cmdAsEditAddStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditAddStep.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditAddStep.Location = New System.Drawing.Point(11, 415)
        Me.cmdAsEditAddStep.Name = "cmdAsEditAddStep"
        Me.cmdAsEditAddStep.Size = New System.Drawing.Size(113, 55)
        Me.cmdAsEditAddStep.TabIndex = 8
        Me.cmdAsEditAddStep.Text = "Add"
        '
        'cmdAsEditSave
        '
        Me.cmdAsEditSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditSave.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditSave.Location = New System.Drawing.Point(670, 11)
        Me.cmdAsEditSave.Name = "cmdAsEditSave"
        Me.cmdAsEditSave.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsEditSave.TabIndex = 6
        Me.cmdAsEditSave.Text = "Save"
        '
        'pnlAsEdit1
        '
        Me.pnlAsEdit1.Controls.Add(Me.lstAsEdit1)
        Me.pnlAsEdit1.Location = New System.Drawing.Point(50, 134)
        Me.pnlAsEdit1.Name = "pnlAsEdit1"
        Me.pnlAsEdit1.Size = New System.Drawing.Size(700, 257)
        Me.pnlAsEdit1.Tag = "touchlist"
        '
        'lstAsEdit1
        '
        Me.lstAsEdit1.Size = New System.Drawing.Size(686, 247)
        Me.lstAsEdit1.Location = New System.Drawing.Point(7, 7)
        Me.lstAsEdit1.Name = "lstAsEdit1"
        Me.lstAsEdit1.TabIndex = 0
        TouchHandlerConfiguration2.DragThreshold = 5
        Me.lstAsEdit1.TouchConfig = TouchHandlerConfiguration2
        '
        'pnlInstrTest
        '
        Me.pnlInstrTest.Controls.Add(Me.optInstrFailed)
        Me.pnlInstrTest.Controls.Add(Me.optInstrPassed)
        Me.pnlInstrTest.Controls.Add(Me.cmdInstrAbort)
        Me.pnlInstrTest.Controls.Add(Me.lblInstrTitle)
        Me.pnlInstrTest.Controls.Add(Me.txtInstrInstructions)
        Me.pnlInstrTest.Controls.Add(Me.cmdInstrNextStep)
        Me.pnlInstrTest.Controls.Add(Me.cmdInstrPrevStep)
        Me.pnlInstrTest.Location = New System.Drawing.Point(969, 1125)
        Me.pnlInstrTest.Name = "pnlInstrTest"
        Me.pnlInstrTest.Size = New System.Drawing.Size(800, 420)
        '
        'optInstrFailed
        '
        Me.optInstrFailed.BackColor = System.Drawing.Color.Transparent
        Me.optInstrFailed.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optInstrFailed.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optInstrFailed.Location = New System.Drawing.Point(532, 378)
        Me.optInstrFailed.Name = "optInstrFailed"
        Me.optInstrFailed.Size = New System.Drawing.Size(120, 30)
        Me.optInstrFailed.TabIndex = 60
        Me.optInstrFailed.Text = "Fail"
        '
        'optInstrPassed
        '
        Me.optInstrPassed.BackColor = System.Drawing.Color.Transparent
        Me.optInstrPassed.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optInstrPassed.ImageAlignment = EvreRex.Common.Layout.Alignment.Far_Left
        Me.optInstrPassed.Location = New System.Drawing.Point(532, 348)
        Me.optInstrPassed.Name = "optInstrPassed"
        Me.optInstrPassed.Size = New System.Drawing.Size(120, 30)
        Me.optInstrPassed.TabIndex = 59
        Me.optInstrPassed.Text = "Pass"
        '
        'cmdInstrAbort
        '
        Me.cmdInstrAbort.BackColor = System.Drawing.Color.Transparent
        Me.cmdInstrAbort.BorderColor = System.Drawing.Color.Black
        Me.cmdInstrAbort.BorderColorDisabled = System.Drawing.Color.Black
        Me.cmdInstrAbort.BorderColorFocused = System.Drawing.Color.Black
        Me.cmdInstrAbort.BorderColorPressed = System.Drawing.Color.Black
        Me.cmdInstrAbort.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.cmdInstrAbort.ForeColor = System.Drawing.Color.White
        Me.cmdInstrAbort.GradientBackground.Color1 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackground.Color2 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackground.Color3 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackground.Color4 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundFocused.Color1 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundFocused.Color2 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundFocused.Color3 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundFocused.Color4 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundPressed.Color1 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundPressed.Color2 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundPressed.Color3 = System.Drawing.Color.Red
        Me.cmdInstrAbort.GradientBackgroundPressed.Color4 = System.Drawing.Color.Red
        Me.cmdInstrAbort.Location = New System.Drawing.Point(389, 348)
        Me.cmdInstrAbort.Name = "cmdInstrAbort"
        Me.cmdInstrAbort.Size = New System.Drawing.Size(120, 55)
        Me.cmdInstrAbort.TabIndex = 58
        Me.cmdInstrAbort.Tag = "alarm"
        Me.cmdInstrAbort.Text = "Abort"
        '
        'lblInstrTitle
        '
        Me.lblInstrTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblInstrTitle.BackgroundRadius = 0
        Me.lblInstrTitle.Location = New System.Drawing.Point(10, 11)
        Me.lblInstrTitle.Name = "lblInstrTitle"
        Me.lblInstrTitle.Size = New System.Drawing.Size(781, 40)
        Me.lblInstrTitle.Text = "TLabel78"
        '
        'txtInstrInstructions
        '
        Me.txtInstrInstructions.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtInstrInstructions.Location = New System.Drawing.Point(10, 58)
        Me.txtInstrInstructions.Name = "txtInstrInstructions"
        Me.txtInstrInstructions.OpacityPercent = CType(80, Byte)
        Me.txtInstrInstructions.Radius = 16
        Me.txtInstrInstructions.Size = New System.Drawing.Size(782, 276)
        Me.txtInstrInstructions.TabIndex = 34
        Me.txtInstrInstructions.Text = "RoundTextBoxMultiline1"
        '
        'cmdInstrNextStep
        '
        Me.cmdInstrNextStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdInstrNextStep.ForeColor = System.Drawing.Color.White
        Me.cmdInstrNextStep.Location = New System.Drawing.Point(673, 348)
        Me.cmdInstrNextStep.Name = "cmdInstrNextStep"
        Me.cmdInstrNextStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdInstrNextStep.TabIndex = 33
        Me.cmdInstrNextStep.Text = "Next"
        '
        'cmdInstrPrevStep
        '
        Me.cmdInstrPrevStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdInstrPrevStep.ForeColor = System.Drawing.Color.White
        Me.cmdInstrPrevStep.Location = New System.Drawing.Point(10, 348)
        Me.cmdInstrPrevStep.Name = "cmdInstrPrevStep"
        Me.cmdInstrPrevStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdInstrPrevStep.TabIndex = 31
        Me.cmdInstrPrevStep.Text = "Previous"
        '
        'pnlSystemUpdates
        '
        Me.pnlSystemUpdates.Controls.Add(Me.pnlSysUpdatesFtp)
        Me.pnlSystemUpdates.Controls.Add(Me.pnlSysUpdates2)
        Me.pnlSystemUpdates.Controls.Add(Me.pnlSysUpdates1)
        Me.pnlSystemUpdates.Controls.Add(Me.lblSystemUpdatesTitle)
        Me.pnlSystemUpdates.Controls.Add(Me.cmdSysUpdatesBack)
        Me.pnlSystemUpdates.Location = New System.Drawing.Point(1669, 581)
        Me.pnlSystemUpdates.Name = "pnlSystemUpdates"
        Me.pnlSystemUpdates.Size = New System.Drawing.Size(800, 480)
        '
        'pnlSysUpdatesFtp
        '
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesConnecting)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.cmdSysUpdatesRefresh)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFtpConnect)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesInternetConnect)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesNetworkConnect)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.cmdSysUpdatesCancel)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.cmdSysUpdatesUpdate)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFtpModule)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFtpBackplane)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFtpSoftware)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFtpOs)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFrameModule)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFrameBackplane)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFrameSoftware)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFrameOs)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesModuleName)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesBackplaneName)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesSoftwareName)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesOsName)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesFtpVersion)
        Me.pnlSysUpdatesFtp.Controls.Add(Me.lblSysUpdatesSystemVersion)
        Me.pnlSysUpdatesFtp.Location = New System.Drawing.Point(18, 77)
        Me.pnlSysUpdatesFtp.Name = "pnlSysUpdatesFtp"
        Me.pnlSysUpdatesFtp.Size = New System.Drawing.Size(800, 400)
        '
        'lblSysUpdatesConnecting
        '
        Me.lblSysUpdatesConnecting.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesConnecting.BackgroundRadius = 0
        Me.lblSysUpdatesConnecting.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesConnecting.Location = New System.Drawing.Point(200, 203)
        Me.lblSysUpdatesConnecting.Name = "lblSysUpdatesConnecting"
        Me.lblSysUpdatesConnecting.Size = New System.Drawing.Size(400, 35)
        Me.lblSysUpdatesConnecting.Text = "Connecting to File Server, please wait."
        Me.lblSysUpdatesConnecting.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'cmdSysUpdatesRefresh
        '
        Me.cmdSysUpdatesRefresh.BackColor = System.Drawing.Color.Transparent
        Me.cmdSysUpdatesRefresh.ForeColor = System.Drawing.Color.White
        Me.cmdSysUpdatesRefresh.Location = New System.Drawing.Point(340, 293)
        Me.cmdSysUpdatesRefresh.Name = "cmdSysUpdatesRefresh"
        Me.cmdSysUpdatesRefresh.Size = New System.Drawing.Size(120, 55)
        Me.cmdSysUpdatesRefresh.TabIndex = 40
        Me.cmdSysUpdatesRefresh.Text = "Refresh"
        '
        'lblSysUpdatesFtpConnect
        '
        Me.lblSysUpdatesFtpConnect.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFtpConnect.BackgroundRadius = 0
        Me.lblSysUpdatesFtpConnect.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFtpConnect.Location = New System.Drawing.Point(526, 244)
        Me.lblSysUpdatesFtpConnect.Name = "lblSysUpdatesFtpConnect"
        Me.lblSysUpdatesFtpConnect.Size = New System.Drawing.Size(269, 31)
        Me.lblSysUpdatesFtpConnect.Text = "File Server Not Connected"
        '
        'lblSysUpdatesInternetConnect
        '
        Me.lblSysUpdatesInternetConnect.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesInternetConnect.BackgroundRadius = 0
        Me.lblSysUpdatesInternetConnect.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesInternetConnect.Location = New System.Drawing.Point(266, 244)
        Me.lblSysUpdatesInternetConnect.Name = "lblSysUpdatesInternetConnect"
        Me.lblSysUpdatesInternetConnect.Size = New System.Drawing.Size(247, 31)
        Me.lblSysUpdatesInternetConnect.Text = "Internet Not Connected"
        '
        'lblSysUpdatesNetworkConnect
        '
        Me.lblSysUpdatesNetworkConnect.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesNetworkConnect.BackgroundRadius = 0
        Me.lblSysUpdatesNetworkConnect.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesNetworkConnect.Location = New System.Drawing.Point(7, 244)
        Me.lblSysUpdatesNetworkConnect.Name = "lblSysUpdatesNetworkConnect"
        Me.lblSysUpdatesNetworkConnect.Size = New System.Drawing.Size(248, 31)
        Me.lblSysUpdatesNetworkConnect.Text = "Network Not Connected"
        '
        'cmdSysUpdatesCancel
        '
        Me.cmdSysUpdatesCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdSysUpdatesCancel.ForeColor = System.Drawing.Color.White
        Me.cmdSysUpdatesCancel.Location = New System.Drawing.Point(564, 293)
        Me.cmdSysUpdatesCancel.Name = "cmdSysUpdatesCancel"
        Me.cmdSysUpdatesCancel.Size = New System.Drawing.Size(120, 55)
        Me.cmdSysUpdatesCancel.TabIndex = 25
        Me.cmdSysUpdatesCancel.Text = "Cancel"
        '
        'cmdSysUpdatesUpdate
        '
        Me.cmdSysUpdatesUpdate.BackColor = System.Drawing.Color.Transparent
        Me.cmdSysUpdatesUpdate.ForeColor = System.Drawing.Color.White
        Me.cmdSysUpdatesUpdate.Location = New System.Drawing.Point(116, 293)
        Me.cmdSysUpdatesUpdate.Name = "cmdSysUpdatesUpdate"
        Me.cmdSysUpdatesUpdate.Size = New System.Drawing.Size(120, 55)
        Me.cmdSysUpdatesUpdate.TabIndex = 24
        Me.cmdSysUpdatesUpdate.Text = "Update"
        '
        'lblSysUpdatesFtpModule
        '
        Me.lblSysUpdatesFtpModule.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFtpModule.BackgroundRadius = 0
        Me.lblSysUpdatesFtpModule.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFtpModule.Location = New System.Drawing.Point(588, 166)
        Me.lblSysUpdatesFtpModule.Name = "lblSysUpdatesFtpModule"
        Me.lblSysUpdatesFtpModule.Size = New System.Drawing.Size(174, 31)
        Me.lblSysUpdatesFtpModule.Text = "---"
        Me.lblSysUpdatesFtpModule.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFtpBackplane
        '
        Me.lblSysUpdatesFtpBackplane.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFtpBackplane.BackgroundRadius = 0
        Me.lblSysUpdatesFtpBackplane.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFtpBackplane.Location = New System.Drawing.Point(588, 135)
        Me.lblSysUpdatesFtpBackplane.Name = "lblSysUpdatesFtpBackplane"
        Me.lblSysUpdatesFtpBackplane.Size = New System.Drawing.Size(174, 31)
        Me.lblSysUpdatesFtpBackplane.Text = "---"
        Me.lblSysUpdatesFtpBackplane.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFtpSoftware
        '
        Me.lblSysUpdatesFtpSoftware.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFtpSoftware.BackgroundRadius = 0
        Me.lblSysUpdatesFtpSoftware.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFtpSoftware.Location = New System.Drawing.Point(588, 104)
        Me.lblSysUpdatesFtpSoftware.Name = "lblSysUpdatesFtpSoftware"
        Me.lblSysUpdatesFtpSoftware.Size = New System.Drawing.Size(174, 31)
        Me.lblSysUpdatesFtpSoftware.Text = "---"
        Me.lblSysUpdatesFtpSoftware.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFtpOs
        '
        Me.lblSysUpdatesFtpOs.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFtpOs.BackgroundRadius = 0
        Me.lblSysUpdatesFtpOs.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFtpOs.Location = New System.Drawing.Point(588, 73)
        Me.lblSysUpdatesFtpOs.Name = "lblSysUpdatesFtpOs"
        Me.lblSysUpdatesFtpOs.Size = New System.Drawing.Size(174, 31)
        Me.lblSysUpdatesFtpOs.Text = "---"
        Me.lblSysUpdatesFtpOs.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFrameModule
        '
        Me.lblSysUpdatesFrameModule.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFrameModule.BackgroundRadius = 0
        Me.lblSysUpdatesFrameModule.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFrameModule.Location = New System.Drawing.Point(306, 166)
        Me.lblSysUpdatesFrameModule.Name = "lblSysUpdatesFrameModule"
        Me.lblSysUpdatesFrameModule.Size = New System.Drawing.Size(209, 31)
        Me.lblSysUpdatesFrameModule.Text = "---"
        Me.lblSysUpdatesFrameModule.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFrameBackplane
        '
        Me.lblSysUpdatesFrameBackplane.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFrameBackplane.BackgroundRadius = 0
        Me.lblSysUpdatesFrameBackplane.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFrameBackplane.Location = New System.Drawing.Point(306, 135)
        Me.lblSysUpdatesFrameBackplane.Name = "lblSysUpdatesFrameBackplane"
        Me.lblSysUpdatesFrameBackplane.Size = New System.Drawing.Size(209, 31)
        Me.lblSysUpdatesFrameBackplane.Text = "---"
        Me.lblSysUpdatesFrameBackplane.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFrameSoftware
        '
        Me.lblSysUpdatesFrameSoftware.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFrameSoftware.BackgroundRadius = 0
        Me.lblSysUpdatesFrameSoftware.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFrameSoftware.Location = New System.Drawing.Point(306, 104)
        Me.lblSysUpdatesFrameSoftware.Name = "lblSysUpdatesFrameSoftware"
        Me.lblSysUpdatesFrameSoftware.Size = New System.Drawing.Size(209, 31)
        Me.lblSysUpdatesFrameSoftware.Text = "---"
        Me.lblSysUpdatesFrameSoftware.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesFrameOs
        '
        Me.lblSysUpdatesFrameOs.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFrameOs.BackgroundRadius = 0
        Me.lblSysUpdatesFrameOs.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesFrameOs.Location = New System.Drawing.Point(306, 73)
        Me.lblSysUpdatesFrameOs.Name = "lblSysUpdatesFrameOs"
        Me.lblSysUpdatesFrameOs.Size = New System.Drawing.Size(209, 31)
        Me.lblSysUpdatesFrameOs.Text = "---"
        Me.lblSysUpdatesFrameOs.TextAlignment = EvreRex.Common.Layout.Alignment.Near_Center
        '
        'lblSysUpdatesModuleName
        '
        Me.lblSysUpdatesModuleName.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesModuleName.BackgroundRadius = 0
        Me.lblSysUpdatesModuleName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesModuleName.Location = New System.Drawing.Point(24, 166)
        Me.lblSysUpdatesModuleName.Name = "lblSysUpdatesModuleName"
        Me.lblSysUpdatesModuleName.Size = New System.Drawing.Size(220, 31)
        Me.lblSysUpdatesModuleName.Text = "Module Firmware"
        '
        'lblSysUpdatesBackplaneName
        '
        Me.lblSysUpdatesBackplaneName.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesBackplaneName.BackgroundRadius = 0
        Me.lblSysUpdatesBackplaneName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesBackplaneName.Location = New System.Drawing.Point(24, 135)
        Me.lblSysUpdatesBackplaneName.Name = "lblSysUpdatesBackplaneName"
        Me.lblSysUpdatesBackplaneName.Size = New System.Drawing.Size(220, 31)
        Me.lblSysUpdatesBackplaneName.Text = "Backplane Firmware"
        '
        'lblSysUpdatesSoftwareName
        '
        Me.lblSysUpdatesSoftwareName.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesSoftwareName.BackgroundRadius = 0
        Me.lblSysUpdatesSoftwareName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesSoftwareName.Location = New System.Drawing.Point(24, 104)
        Me.lblSysUpdatesSoftwareName.Name = "lblSysUpdatesSoftwareName"
        Me.lblSysUpdatesSoftwareName.Size = New System.Drawing.Size(220, 31)
        Me.lblSysUpdatesSoftwareName.Text = "System Software"
        '
        'lblSysUpdatesOsName
        '
        Me.lblSysUpdatesOsName.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesOsName.BackgroundRadius = 0
        Me.lblSysUpdatesOsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblSysUpdatesOsName.Location = New System.Drawing.Point(24, 73)
        Me.lblSysUpdatesOsName.Name = "lblSysUpdatesOsName"
        Me.lblSysUpdatesOsName.Size = New System.Drawing.Size(220, 31)
        Me.lblSysUpdatesOsName.Text = "System OS"
        '
        'lblSysUpdatesFtpVersion
        '
        Me.lblSysUpdatesFtpVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesFtpVersion.BackgroundRadius = 0
        Me.lblSysUpdatesFtpVersion.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblSysUpdatesFtpVersion.Location = New System.Drawing.Point(587, 40)
        Me.lblSysUpdatesFtpVersion.Name = "lblSysUpdatesFtpVersion"
    End Sub
End Class
