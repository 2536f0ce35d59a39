Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim TouchHandlerConfiguration2 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim TouchHandlerConfiguration3 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim TouchHandlerConfiguration4 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim TouchHandlerConfiguration5 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        'cmdOccPrevStep
        Me.cmdOccPrevStep.TabIndex = 30
        Me.cmdOccPrevStep.Text = "Previous"
        '
        'pnlOccData
        '
        Me.pnlOccData.Controls.Add(Me.lblOccDataInstructions)
        Me.pnlOccData.Controls.Add(Me.lblOccPumpType)
        Me.pnlOccData.Controls.Add(Me.TLabel166)
        Me.pnlOccData.Controls.Add(Me.lblOccPeakPressUnit)
        Me.pnlOccData.Controls.Add(Me.lblOccPressUnit)
        Me.pnlOccData.Controls.Add(Me.lblOccVolume)
        Me.pnlOccData.Controls.Add(Me.lblOccPeakTime)
        Me.pnlOccData.Controls.Add(Me.lblOccSeconds)
        Me.pnlOccData.Controls.Add(Me.lblOccPress)
        Me.pnlOccData.Controls.Add(Me.lblOccPeakPress)
        Me.pnlOccData.Controls.Add(Me.cmdOccAlarm)
        Me.pnlOccData.Controls.Add(Me.lblOccDataBolusVolumeName)
        Me.pnlOccData.Controls.Add(Me.lblOccDataPeakTimeName)
        Me.pnlOccData.Controls.Add(Me.lblOccDataPeakPressureName)
        Me.pnlOccData.Controls.Add(Me.lblOccDataCurrentTimeName)
        Me.pnlOccData.Controls.Add(Me.lblOccDataCurrenPressureName)
        Me.pnlOccData.Location = New System.Drawing.Point(97, 105)
        Me.pnlOccData.Name = "pnlOccData"
        Me.pnlOccData.Size = New System.Drawing.Size(800, 340)
        '
        'lblOccDataInstructions
        '
        Me.lblOccDataInstructions.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDataInstructions.BackgroundRadius = 0
        Me.lblOccDataInstructions.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDataInstructions.Location = New System.Drawing.Point(473, 159)
        Me.lblOccDataInstructions.Name = "lblOccDataInstructions"
        Me.lblOccDataInstructions.Size = New System.Drawing.Size(299, 93)
        Me.lblOccDataInstructions.Text = "Press the Alarm button when the Infusion Pump Occlusion Alarm sounds."
        Me.lblOccDataInstructions.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblOccPumpType
        '
        Me.lblOccPumpType.BackColor = System.Drawing.Color.Transparent
        Me.lblOccPumpType.BackgroundRadius = 0
        Me.lblOccPumpType.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccPumpType.Location = New System.Drawing.Point(473, 10)
        Me.lblOccPumpType.Name = "lblOccPumpType"
        Me.lblOccPumpType.Size = New System.Drawing.Size(328, 52)
        Me.lblOccPumpType.Text = "Pump Type: "
        '
        'TLabel166
        '
        Me.TLabel166.BackColor = System.Drawing.Color.Transparent
        Me.TLabel166.BackgroundRadius = 0
        Me.TLabel166.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel166.Location = New System.Drawing.Point(383, 246)
        Me.TLabel166.Name = "TLabel166"
        Me.TLabel166.Size = New System.Drawing.Size(100, 52)
        Me.TLabel166.Text = "mL"
        '
        'lblOccPeakPressUnit
        '
        Me.lblOccPeakPressUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblOccPeakPressUnit.BackgroundRadius = 0
        Me.lblOccPeakPressUnit.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccPeakPressUnit.Location = New System.Drawing.Point(383, 142)
        Me.lblOccPeakPressUnit.Name = "lblOccPeakPressUnit"
        Me.lblOccPeakPressUnit.Size = New System.Drawing.Size(100, 52)
        Me.lblOccPeakPressUnit.Text = "PSI"
        '
        'lblOccPressUnit
        '
        Me.lblOccPressUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblOccPressUnit.BackgroundRadius = 0
        Me.lblOccPressUnit.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccPressUnit.Location = New System.Drawing.Point(383, 39)
        Me.lblOccPressUnit.Name = "lblOccPressUnit"
        Me.lblOccPressUnit.Size = New System.Drawing.Size(100, 52)
        Me.lblOccPressUnit.Text = "PSI"
        '
        'lblOccVolume
        '
        Me.lblOccVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblOccVolume.BackgroundRadius = 0
        Me.lblOccVolume.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccVolume.Location = New System.Drawing.Point(257, 246)
        Me.lblOccVolume.Name = "lblOccVolume"
        Me.lblOccVolume.Size = New System.Drawing.Size(129, 52)
        Me.lblOccVolume.Text = "0"
        Me.lblOccVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblOccPeakTime
        '
        Me.lblOccPeakTime.BackColor = System.Drawing.Color.Transparent
        Me.lblOccPeakTime.BackgroundRadius = 0
        Me.lblOccPeakTime.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccPeakTime.Location = New System.Drawing.Point(171, 180)
        Me.lblOccPeakTime.Name = "lblOccPeakTime"
        Me.lblOccPeakTime.Size = New System.Drawing.Size(215, 52)
        Me.lblOccPeakTime.Text = "00:00"
        Me.lblOccPeakTime.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblOccSeconds
        '
        Me.lblOccSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblOccSeconds.BackgroundRadius = 0
        Me.lblOccSeconds.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccSeconds.Location = New System.Drawing.Point(204, 77)
        Me.lblOccSeconds.Name = "lblOccSeconds"
        Me.lblOccSeconds.Size = New System.Drawing.Size(182, 52)
        Me.lblOccSeconds.Text = "00:00"
        Me.lblOccSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblOccPress
        '
        Me.lblOccPress.BackColor = System.Drawing.Color.Transparent
        Me.lblOccPress.BackgroundRadius = 0
        Me.lblOccPress.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccPress.Location = New System.Drawing.Point(257, 39)
        Me.lblOccPress.Name = "lblOccPress"
        Me.lblOccPress.Size = New System.Drawing.Size(129, 52)
        Me.lblOccPress.Text = "0"
        Me.lblOccPress.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblOccPeakPress
        '
        Me.lblOccPeakPress.BackColor = System.Drawing.Color.Transparent
        Me.lblOccPeakPress.BackgroundRadius = 0
        Me.lblOccPeakPress.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccPeakPress.Location = New System.Drawing.Point(257, 142)
        Me.lblOccPeakPress.Name = "lblOccPeakPress"
        Me.lblOccPeakPress.Size = New System.Drawing.Size(129, 52)
        Me.lblOccPeakPress.Text = "0"
        Me.lblOccPeakPress.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'cmdOccAlarm
        '
        Me.cmdOccAlarm.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccAlarm.BorderColor = System.Drawing.Color.Black
        Me.cmdOccAlarm.BorderColorDisabled = System.Drawing.Color.Black
        Me.cmdOccAlarm.BorderColorFocused = System.Drawing.Color.Black
        Me.cmdOccAlarm.BorderColorPressed = System.Drawing.Color.Black
        Me.cmdOccAlarm.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOccAlarm.ForeColor = System.Drawing.Color.White
        Me.cmdOccAlarm.GradientBackground.Color1 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackground.Color2 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackground.Color3 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackground.Color4 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundFocused.Color1 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundFocused.Color2 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundFocused.Color3 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundFocused.Color4 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundPressed.Color1 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundPressed.Color2 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundPressed.Color3 = System.Drawing.Color.Red
        Me.cmdOccAlarm.GradientBackgroundPressed.Color4 = System.Drawing.Color.Red
        Me.cmdOccAlarm.Location = New System.Drawing.Point(537, 77)
        Me.cmdOccAlarm.Name = "cmdOccAlarm"
        Me.cmdOccAlarm.Size = New System.Drawing.Size(145, 59)
        Me.cmdOccAlarm.TabIndex = 21
        Me.cmdOccAlarm.Tag = "alarm"
        Me.cmdOccAlarm.Text = "Alarm"
        '
        'lblOccDataBolusVolumeName
        '
        Me.lblOccDataBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDataBolusVolumeName.BackgroundRadius = 0
        Me.lblOccDataBolusVolumeName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDataBolusVolumeName.Location = New System.Drawing.Point(13, 246)
        Me.lblOccDataBolusVolumeName.Name = "lblOccDataBolusVolumeName"
        Me.lblOccDataBolusVolumeName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDataBolusVolumeName.Text = "Bolus Volume:"
        '
        'lblOccDataPeakTimeName
        '
        Me.lblOccDataPeakTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDataPeakTimeName.BackgroundRadius = 0
        Me.lblOccDataPeakTimeName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDataPeakTimeName.Location = New System.Drawing.Point(13, 178)
        Me.lblOccDataPeakTimeName.Name = "lblOccDataPeakTimeName"
        Me.lblOccDataPeakTimeName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDataPeakTimeName.Text = "Peak Time:"
        '
        'lblOccDataPeakPressureName
        '
        Me.lblOccDataPeakPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDataPeakPressureName.BackgroundRadius = 0
        Me.lblOccDataPeakPressureName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDataPeakPressureName.Location = New System.Drawing.Point(13, 140)
        Me.lblOccDataPeakPressureName.Name = "lblOccDataPeakPressureName"
        Me.lblOccDataPeakPressureName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDataPeakPressureName.Text = "Peak Pressure:"
        '
        'lblOccDataCurrentTimeName
        '
        Me.lblOccDataCurrentTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDataCurrentTimeName.BackgroundRadius = 0
        Me.lblOccDataCurrentTimeName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDataCurrentTimeName.Location = New System.Drawing.Point(13, 77)
        Me.lblOccDataCurrentTimeName.Name = "lblOccDataCurrentTimeName"
        Me.lblOccDataCurrentTimeName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDataCurrentTimeName.Text = "Current Time:"
        '
        'lblOccDataCurrenPressureName
        '
        Me.lblOccDataCurrenPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDataCurrenPressureName.BackgroundRadius = 0
        Me.lblOccDataCurrenPressureName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDataCurrenPressureName.Location = New System.Drawing.Point(13, 39)
        Me.lblOccDataCurrenPressureName.Name = "lblOccDataCurrenPressureName"
        Me.lblOccDataCurrenPressureName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDataCurrenPressureName.Text = "Current Pressure:"
        '
        'lblOccTestTemplate
        '
        Me.lblOccTestTemplate.BackColor = System.Drawing.Color.Transparent
        Me.lblOccTestTemplate.BackgroundRadius = 0
        Me.lblOccTestTemplate.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccTestTemplate.Location = New System.Drawing.Point(133, 390)
        Me.lblOccTestTemplate.Name = "lblOccTestTemplate"
        Me.lblOccTestTemplate.Size = New System.Drawing.Size(532, 30)
        Me.lblOccTestTemplate.Text = "TLabel3"
        Me.lblOccTestTemplate.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'cmdOccSaveTest
        '
        Me.cmdOccSaveTest.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccSaveTest.ForeColor = System.Drawing.Color.White
        Me.cmdOccSaveTest.Location = New System.Drawing.Point(670, 73)
        Me.cmdOccSaveTest.Name = "cmdOccSaveTest"
        Me.cmdOccSaveTest.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccSaveTest.TabIndex = 9
        Me.cmdOccSaveTest.Text = "Save Setup"
        '
        'lblOccStatus
        '
        Me.lblOccStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblOccStatus.BackgroundRadius = 0
        Me.lblOccStatus.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccStatus.Location = New System.Drawing.Point(248, 4)
        Me.lblOccStatus.MarginLeftRight = 0
        Me.lblOccStatus.Name = "lblOccStatus"
        Me.lblOccStatus.Size = New System.Drawing.Size(136, 58)
        Me.lblOccStatus.Text = "Status"
        '
        'pnlOcc1
        '
        Me.pnlOcc1.Controls.Add(Me.lstOcc1)
        Me.pnlOcc1.Location = New System.Drawing.Point(133, 91)
        Me.pnlOcc1.Name = "pnlOcc1"
        Me.pnlOcc1.Size = New System.Drawing.Size(532, 296)
        Me.pnlOcc1.Tag = "touchlist"
        '
        'lstOcc1
        '
        Me.lstOcc1.Size = New System.Drawing.Size(518, 286)
        Me.lstOcc1.Location = New System.Drawing.Point(7, 7)
        Me.lstOcc1.Name = "lstOcc1"
        Me.lstOcc1.TabIndex = 0
        TouchHandlerConfiguration2.DragThreshold = 5
        Me.lstOcc1.TouchConfig = TouchHandlerConfiguration2
        '
        'cmdOccGraph
        '
        Me.cmdOccGraph.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccGraph.ForeColor = System.Drawing.Color.White
        Me.cmdOccGraph.Location = New System.Drawing.Point(390, 11)
        Me.cmdOccGraph.Name = "cmdOccGraph"
        Me.cmdOccGraph.Radius = 10
        Me.cmdOccGraph.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccGraph.TabIndex = 7
        Me.cmdOccGraph.Text = "Show Graph"
        '
        'cmdOccStartStop
        '
        Me.cmdOccStartStop.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccStartStop.ForeColor = System.Drawing.Color.White
        Me.cmdOccStartStop.Location = New System.Drawing.Point(532, 11)
        Me.cmdOccStartStop.Name = "cmdOccStartStop"
        Me.cmdOccStartStop.Radius = 10
        Me.cmdOccStartStop.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccStartStop.TabIndex = 6
        Me.cmdOccStartStop.Text = "Start"
        '
        'cmdOccBack
        '
        Me.cmdOccBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccBack.ForeColor = System.Drawing.Color.White
        Me.cmdOccBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdOccBack.Name = "cmdOccBack"
        Me.cmdOccBack.Radius = 10
        Me.cmdOccBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccBack.TabIndex = 5
        Me.cmdOccBack.Text = "Back"
        '
        'lblOccTest
        '
        Me.lblOccTest.BackColor = System.Drawing.Color.Transparent
        Me.lblOccTest.BackgroundRadius = 0
        Me.lblOccTest.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccTest.ForeColor = System.Drawing.Color.Black
        Me.lblOccTest.Location = New System.Drawing.Point(3, 4)
        Me.lblOccTest.MarginLeftRight = 0
        Me.lblOccTest.MarginTopBottom = 0
        Me.lblOccTest.Name = "lblOccTest"
        Me.lblOccTest.Size = New System.Drawing.Size(379, 58)
        Me.lblOccTest.Text = "Occl. Test"
        '
        'pnlCleaning
        '
        Me.pnlCleaning.Controls.Add(Me.lblCleanSecondsRemaining)
        Me.pnlCleaning.Controls.Add(Me.lblCleanSecondsRemainingName)
        Me.pnlCleaning.Controls.Add(Me.lblCleanSeconds)
        Me.pnlCleaning.Controls.Add(Me.lblCleanSecondsName)
        Me.pnlCleaning.Controls.Add(Me.lblCleaningInstructions)
        Me.pnlCleaning.Controls.Add(Me.cmdCleanStartStop)
        Me.pnlCleaning.Controls.Add(Me.cmdCleanBack)
        Me.pnlCleaning.Controls.Add(Me.lblCleaningCycleTitle)
        Me.pnlCleaning.Location = New System.Drawing.Point(820, 130)
        Me.pnlCleaning.Name = "pnlCleaning"
        Me.pnlCleaning.Size = New System.Drawing.Size(800, 420)
        '
        'lblCleanSecondsRemaining
        '
        Me.lblCleanSecondsRemaining.BackColor = System.Drawing.Color.Transparent
        Me.lblCleanSecondsRemaining.BackgroundRadius = 0
        Me.lblCleanSecondsRemaining.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblCleanSecondsRemaining.Location = New System.Drawing.Point(608, 103)
        Me.lblCleanSecondsRemaining.Name = "lblCleanSecondsRemaining"
        Me.lblCleanSecondsRemaining.Size = New System.Drawing.Size(189, 44)
        Me.lblCleanSecondsRemaining.Text = "00:00:00"
        '
        'lblCleanSecondsRemainingName
        '
        Me.lblCleanSecondsRemainingName.BackColor = System.Drawing.Color.Transparent
        Me.lblCleanSecondsRemainingName.BackgroundRadius = 0
        Me.lblCleanSecondsRemainingName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblCleanSecondsRemainingName.Location = New System.Drawing.Point(378, 102)
        Me.lblCleanSecondsRemainingName.Name = "lblCleanSecondsRemainingName"
        Me.lblCleanSecondsRemainingName.Size = New System.Drawing.Size(244, 44)
        Me.lblCleanSecondsRemainingName.Text = "Remaining Time:"
        '
        'lblCleanSeconds
        '
        Me.lblCleanSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblCleanSeconds.BackgroundRadius = 0
        Me.lblCleanSeconds.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblCleanSeconds.Location = New System.Drawing.Point(207, 102)
        Me.lblCleanSeconds.MarginLeftRight = 2
        Me.lblCleanSeconds.Name = "lblCleanSeconds"
        Me.lblCleanSeconds.Size = New System.Drawing.Size(186, 44)
        Me.lblCleanSeconds.Text = "00:00:00"
        '
        'lblCleanSecondsName
        '
        Me.lblCleanSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblCleanSecondsName.BackgroundRadius = 0
        Me.lblCleanSecondsName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblCleanSecondsName.Location = New System.Drawing.Point(8, 102)
        Me.lblCleanSecondsName.Name = "lblCleanSecondsName"
        Me.lblCleanSecondsName.Size = New System.Drawing.Size(211, 44)
        Me.lblCleanSecondsName.Text = "Elapsed Time:"
        '
        'lblCleaningInstructions
        '
        Me.lblCleaningInstructions.BackColor = System.Drawing.Color.Transparent
        Me.lblCleaningInstructions.BackgroundRadius = 0
        Me.lblCleaningInstructions.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblCleaningInstructions.Location = New System.Drawing.Point(31, 152)
        Me.lblCleaningInstructions.Name = "lblCleaningInstructions"
        Me.lblCleaningInstructions.Size = New System.Drawing.Size(721, 210)
        Me.lblCleaningInstructions.Text = "Some Instructions here?..."
        Me.lblCleaningInstructions.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'cmdCleanStartStop
        '
        Me.cmdCleanStartStop.BackColor = System.Drawing.Color.Transparent
        Me.cmdCleanStartStop.ForeColor = System.Drawing.Color.White
        Me.cmdCleanStartStop.Location = New System.Drawing.Point(532, 11)
        Me.cmdCleanStartStop.Name = "cmdCleanStartStop"
        Me.cmdCleanStartStop.Radius = 10
        Me.cmdCleanStartStop.Size = New System.Drawing.Size(120, 55)
        Me.cmdCleanStartStop.TabIndex = 6
        Me.cmdCleanStartStop.Text = "Start"
        '
        'cmdCleanBack
        '
        Me.cmdCleanBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdCleanBack.ForeColor = System.Drawing.Color.White
        Me.cmdCleanBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdCleanBack.Name = "cmdCleanBack"
        Me.cmdCleanBack.Radius = 10
        Me.cmdCleanBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdCleanBack.TabIndex = 5
        Me.cmdCleanBack.Text = "Back"
        '
        'lblCleaningCycleTitle
        '
        Me.lblCleaningCycleTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblCleaningCycleTitle.BackgroundRadius = 0
        Me.lblCleaningCycleTitle.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblCleaningCycleTitle.ForeColor = System.Drawing.Color.Black
        Me.lblCleaningCycleTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblCleaningCycleTitle.MarginLeftRight = 0
        Me.lblCleaningCycleTitle.MarginTopBottom = 0
        Me.lblCleaningCycleTitle.Name = "lblCleaningCycleTitle"
        Me.lblCleaningCycleTitle.Size = New System.Drawing.Size(379, 58)
        Me.lblCleaningCycleTitle.Text = "Cleaning Cycle"
        '
        'pnlAutoSequence
        '
        Me.pnlAutoSequence.Controls.Add(Me.cmdAsListPrint)
        Me.pnlAutoSequence.Controls.Add(Me.cmdAsListEdit)
        Me.pnlAutoSequence.Controls.Add(Me.cmdAsListStart)
        Me.pnlAutoSequence.Controls.Add(Me.pnlAsList)
        Me.pnlAutoSequence.Controls.Add(Me.pnlAs2)
        Me.pnlAutoSequence.Controls.Add(Me.pnlAs1)
        Me.pnlAutoSequence.Controls.Add(Me.cmdAsListBack)
        Me.pnlAutoSequence.Controls.Add(Me.lblAutoSequences)
        Me.pnlAutoSequence.Location = New System.Drawing.Point(14, 538)
        Me.pnlAutoSequence.Name = "pnlAutoSequence"
        Me.pnlAutoSequence.Size = New System.Drawing.Size(800, 420)
        '
        'cmdAsListPrint
        '
        Me.cmdAsListPrint.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsListPrint.ForeColor = System.Drawing.Color.White
        Me.cmdAsListPrint.Location = New System.Drawing.Point(250, 11)
        Me.cmdAsListPrint.Name = "cmdAsListPrint"
        Me.cmdAsListPrint.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsListPrint.TabIndex = 13
        Me.cmdAsListPrint.Text = "Print"
        '
        'cmdAsListEdit
        '
        Me.cmdAsListEdit.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsListEdit.ForeColor = System.Drawing.Color.White
        Me.cmdAsListEdit.Location = New System.Drawing.Point(390, 11)
        Me.cmdAsListEdit.Name = "cmdAsListEdit"
        Me.cmdAsListEdit.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsListEdit.TabIndex = 8
        Me.cmdAsListEdit.Text = "Edit"
        '
        'cmdAsListStart
        '
        Me.cmdAsListStart.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsListStart.ForeColor = System.Drawing.Color.White
        Me.cmdAsListStart.Location = New System.Drawing.Point(530, 11)
        Me.cmdAsListStart.Name = "cmdAsListStart"
        Me.cmdAsListStart.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsListStart.TabIndex = 7
        Me.cmdAsListStart.Text = "Start"
        '
        'pnlAsList
        '
        Me.pnlAsList.Controls.Add(Me.lblAsListFilename)
        Me.pnlAsList.Controls.Add(Me.pnlAsList1)
        Me.pnlAsList.Location = New System.Drawing.Point(0, 80)
        Me.pnlAsList.Name = "pnlAsList"
        Me.pnlAsList.Size = New System.Drawing.Size(800, 340)
        '
        'lblAsListFilename
        '
        Me.lblAsListFilename.BackColor = System.Drawing.Color.Transparent
        Me.lblAsListFilename.BackgroundRadius = 0
        Me.lblAsListFilename.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblAsListFilename.Location = New System.Drawing.Point(0, 314)
        Me.lblAsListFilename.MarginLeftRight = 1
        Me.lblAsListFilename.Name = "lblAsListFilename"
        Me.lblAsListFilename.Size = New System.Drawing.Size(800, 25)
        Me.lblAsListFilename.Text = "Loaded AutoSequence Filename"
        Me.lblAsListFilename.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'pnlAsList1
        '
        Me.pnlAsList1.Controls.Add(Me.pnlAsListPrintSelect)
        Me.pnlAsList1.Controls.Add(Me.lstAsList1)
        Me.pnlAsList1.Location = New System.Drawing.Point(50, 11)
        Me.pnlAsList1.Name = "pnlAsList1"
        Me.pnlAsList1.Size = New System.Drawing.Size(700, 300)
        Me.pnlAsList1.Tag = "touchlist"
        '
        'pnlAsListPrintSelect
        '
        Me.pnlAsListPrintSelect.BorderColor = System.Drawing.Color.Black
        Me.pnlAsListPrintSelect.Controls.Add(Me.lblAsListPrintTextPrompt)
        Me.pnlAsListPrintSelect.Controls.Add(Me.cmdAsListPrintPdf)
        Me.pnlAsListPrintSelect.Controls.Add(Me.cmdAsListPrintLocal)
        Me.pnlAsListPrintSelect.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlAsListPrintSelect.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlAsListPrintSelect.Location = New System.Drawing.Point(175, 46)
        Me.pnlAsListPrintSelect.Name = "pnlAsListPrintSelect"
        Me.pnlAsListPrintSelect.Radius = 10
        Me.pnlAsListPrintSelect.Size = New System.Drawing.Size(350, 183)
        Me.pnlAsListPrintSelect.Visible = False
        '
        'lblAsListPrintTextPrompt
        '
        Me.lblAsListPrintTextPrompt.BackColor = System.Drawing.Color.Transparent
        Me.lblAsListPrintTextPrompt.BackgroundRadius = 0
        Me.lblAsListPrintTextPrompt.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblAsListPrintTextPrompt.Location = New System.Drawing.Point(0, 23)
        Me.lblAsListPrintTextPrompt.Name = "lblAsListPrintTextPrompt"
        Me.lblAsListPrintTextPrompt.Size = New System.Drawing.Size(350, 45)
        Me.lblAsListPrintTextPrompt.Text = "Please Select"
        Me.lblAsListPrintTextPrompt.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'cmdAsListPrintPdf
        '
        Me.cmdAsListPrintPdf.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsListPrintPdf.ForeColor = System.Drawing.Color.White
        Me.cmdAsListPrintPdf.Location = New System.Drawing.Point(44, 88)
        Me.cmdAsListPrintPdf.Name = "cmdAsListPrintPdf"
        Me.cmdAsListPrintPdf.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsListPrintPdf.TabIndex = 15
        Me.cmdAsListPrintPdf.Text = "PDF"
        '
        'cmdAsListPrintLocal
        '
        Me.cmdAsListPrintLocal.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsListPrintLocal.ForeColor = System.Drawing.Color.White
        Me.cmdAsListPrintLocal.Location = New System.Drawing.Point(184, 88)
        Me.cmdAsListPrintLocal.Name = "cmdAsListPrintLocal"
        Me.cmdAsListPrintLocal.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsListPrintLocal.TabIndex = 14
        Me.cmdAsListPrintLocal.Text = "Local Printer"
        '
        'lstAsList1
        '
        Me.lstAsList1.Size = New System.Drawing.Size(686, 290)
        Me.lstAsList1.Location = New System.Drawing.Point(7, 7)
        Me.lstAsList1.Name = "lstAsList1"
        Me.lstAsList1.TabIndex = 0
        TouchHandlerConfiguration3.DragThreshold = 5
        Me.lstAsList1.TouchConfig = TouchHandlerConfiguration3
        '
        'pnlAs2
        '
        Me.pnlAs2.BorderColor = System.Drawing.Color.Black
        Me.pnlAs2.Controls.Add(Me.lstAs2)
        Me.pnlAs2.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlAs2.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlAs2.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlAs2.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlAs2.Location = New System.Drawing.Point(149, 271)
        Me.pnlAs2.Name = "pnlAs2"
        Me.pnlAs2.Radius = 15
        Me.pnlAs2.Size = New System.Drawing.Size(502, 73)
        Me.pnlAs2.Tag = "touchlist"
        '
        'lstAs2
        '
        Me.lstAs2.Size = New System.Drawing.Size(492, 55)
        Me.lstAs2.Location = New System.Drawing.Point(7, 7)
        Me.lstAs2.Name = "lstAs2"
        Me.lstAs2.SeparatorColor = System.Drawing.Color.Black
        Me.lstAs2.TabIndex = 0
        TouchHandlerConfiguration4.DragThreshold = 5
        Me.lstAs2.TouchConfig = TouchHandlerConfiguration4
        '
        'pnlAs1
        '
        Me.pnlAs1.BorderColor = System.Drawing.Color.Black
        Me.pnlAs1.Controls.Add(Me.lstAs1)
        Me.pnlAs1.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlAs1.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlAs1.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlAs1.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlAs1.Location = New System.Drawing.Point(149, 137)
        Me.pnlAs1.Name = "pnlAs1"
        Me.pnlAs1.Radius = 15
        Me.pnlAs1.Size = New System.Drawing.Size(502, 128)
        Me.pnlAs1.Tag = "touchlist"
        '
        'lstAs1
        '
        Me.lstAs1.Size = New System.Drawing.Size(492, 110)
        Me.lstAs1.Location = New System.Drawing.Point(7, 7)
        Me.lstAs1.Name = "lstAs1"
        Me.lstAs1.SeparatorColor = System.Drawing.Color.Black
        Me.lstAs1.TabIndex = 0
        TouchHandlerConfiguration5.DragThreshold = 5
        Me.lstAs1.TouchConfig = TouchHandlerConfiguration5
        '
        'cmdAsListBack
        '
        Me.cmdAsListBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsListBack.ForeColor = System.Drawing.Color.White
        Me.cmdAsListBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdAsListBack.Name = "cmdAsListBack"
        Me.cmdAsListBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsListBack.TabIndex = 5
        Me.cmdAsListBack.Text = "Back"
        '
        'lblAutoSequences
        '
        Me.lblAutoSequences.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoSequences.BackgroundRadius = 0
        Me.lblAutoSequences.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblAutoSequences.Location = New System.Drawing.Point(3, 4)
        Me.lblAutoSequences.MarginTopBottom = 1
        Me.lblAutoSequences.Name = "lblAutoSequences"
        Me.lblAutoSequences.Size = New System.Drawing.Size(542, 84)
        Me.lblAutoSequences.Text = "AutoSequences"
        Me.lblAutoSequences.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        '
        'pnlAsEdit
        '
        Me.pnlAsEdit.Controls.Add(Me.pnlAsEditEdit)
        Me.pnlAsEdit.Controls.Add(Me.txtAsEditDutManuf)
        Me.pnlAsEdit.Controls.Add(Me.txtAsEditDutModel)
        Me.pnlAsEdit.Controls.Add(Me.lblAsEditDutModel)
        Me.pnlAsEdit.Controls.Add(Me.lblAsEditDutManuf)
        Me.pnlAsEdit.Controls.Add(Me.pnlAsEditAdd)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditCancel)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditClear)
        Me.pnlAsEdit.Controls.Add(Me.lblAsEditTitle)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditMoveStepDown)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditMoveStepUp)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditEditStep)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditCopyStep)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditDeleteStep)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditAddStep)
        Me.pnlAsEdit.Controls.Add(Me.cmdAsEditSave)
        Me.pnlAsEdit.Controls.Add(Me.pnlAsEdit1)
        Me.pnlAsEdit.Location = New System.Drawing.Point(924, 1181)
        Me.pnlAsEdit.Name = "pnlAsEdit"
        Me.pnlAsEdit.Size = New System.Drawing.Size(800, 480)
        '
        'pnlAsEditEdit
        '
        Me.pnlAsEditEdit.Controls.Add(Me.cmdAsEditEditTitle)
        Me.pnlAsEditEdit.Controls.Add(Me.TPanelVista3)
        Me.pnlAsEditEdit.Controls.Add(Me.cmdAsEditEditDone)
        Me.pnlAsEditEdit.Controls.Add(Me.cmdAsEditEditCancel)
        Me.pnlAsEditEdit.Controls.Add(Me.lblAsEditEditStepType)
        Me.pnlAsEditEdit.Controls.Add(Me.optAsEditEditInstrStep)
        Me.pnlAsEditEdit.Controls.Add(Me.optAsEditEditOccStep)
        Me.pnlAsEditEdit.Controls.Add(Me.optAsEditEditPcaStep)
        Me.pnlAsEditEdit.Controls.Add(Me.optAsEditEditFlowStep)
        Me.pnlAsEditEdit.Controls.Add(Me.pnlAsEditEditInstr)
        Me.pnlAsEditEdit.Controls.Add(Me.pnlAsEditSettings1)
        Me.pnlAsEditEdit.Location = New System.Drawing.Point(15, 126)
        Me.pnlAsEditEdit.Name = "pnlAsEditEdit"
        Me.pnlAsEditEdit.Size = New System.Drawing.Size(800, 340)
        '
        'cmdAsEditEditTitle
        '
        Me.cmdAsEditEditTitle.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditEditTitle.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditEditTitle.Location = New System.Drawing.Point(17, 222)
        Me.cmdAsEditEditTitle.Name = "cmdAsEditEditTitle"
        Me.cmdAsEditEditTitle.Size = New System.Drawing.Size(206, 39)
        Me.cmdAsEditEditTitle.TabIndex = 14
        Me.cmdAsEditEditTitle.Text = "Edit Title"
        '
        'TPanelVista3
        '
        Me.TPanelVista3.BorderColor = System.Drawing.Color.Black
        Me.TPanelVista3.Controls.Add(Me.optShowSettings)
        Me.TPanelVista3.Controls.Add(Me.optShowInstructions)
        Me.TPanelVista3.GradientBackground.Color1 = System.Drawing.Color.White
        Me.TPanelVista3.GradientBackground.Color4 = System.Drawing.Color.White
        Me.TPanelVista3.Location = New System.Drawing.Point(17, 196)
        Me.TPanelVista3.Name = "TPanelVista3"
        Me.TPanelVista3.Radius = 10
        Me.TPanelVista3.Size = New System.Drawing.Size(206, 71)
        Me.TPanelVista3.Visible = False
        '
        'optShowSettings
        '
        Me.optShowSettings.BackColor = System.Drawing.Color.Transparent
        Me.optShowSettings.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.optShowSettings.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        Me.optShowSettings.Location = New System.Drawing.Point(20, 35)
        Me.optShowSettings.Name = "optShowSettings"
        Me.optShowSettings.Size = New System.Drawing.Size(166, 30)
        Me.optShowSettings.TabIndex = 1
        Me.optShowSettings.Text = "   Test Settings"
        Me.optShowSettings.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        '
        'optShowInstructions
        '
        Me.optShowInstructions.BackColor = System.Drawing.Color.Transparent
        Me.optShowInstructions.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.optShowInstructions.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        Me.optShowInstructions.Location = New System.Drawing.Point(20, 6)
        Me.optShowInstructions.Name = "optShowInstructions"
        Me.optShowInstructions.Size = New System.Drawing.Size(166, 30)
        Me.optShowInstructions.TabIndex = 0
        Me.optShowInstructions.Text = "   Step Instructions"
        Me.optShowInstructions.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        '
        'cmdAsEditEditDone
        '
        Me.cmdAsEditEditDone.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditEditDone.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditEditDone.Location = New System.Drawing.Point(136, 280)
        Me.cmdAsEditEditDone.Name = "cmdAsEditEditDone"
        Me.cmdAsEditEditDone.Size = New System.Drawing.Size(87, 39)
        Me.cmdAsEditEditDone.TabIndex = 10
        Me.cmdAsEditEditDone.Text = "Done"
        '
        'cmdAsEditEditCancel
        '
        Me.cmdAsEditEditCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsEditEditCancel.ForeColor = System.Drawing.Color.White
        Me.cmdAsEditEditCancel.Location = New System.Drawing.Point(17, 280)
        Me.cmdAsEditEditCancel.Name = "cmdAsEditEditCancel"
        Me.cmdAsEditEditCancel.Size = New System.Drawing.Size(87, 39)
        Me.cmdAsEditEditCancel.TabIndex = 9
        Me.cmdAsEditEditCancel.Text = "Cancel"
        '
        'lblAsEditEditStepType
        '
        Me.lblAsEditEditStepType.BackColor = System.Drawing.Color.Transparent
        Me.lblAsEditEditStepType.BackgroundRadius = 0
        Me.lblAsEditEditStepType.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblAsEditEditStepType.Location = New System.Drawing.Point(0, 8)
        Me.lblAsEditEditStepType.Name = "lblAsEditEditStepType"
        Me.lblAsEditEditStepType.Size = New System.Drawing.Size(238, 41)
        Me.lblAsEditEditStepType.Text = "Step Type"
        Me.lblAsEditEditStepType.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'optAsEditEditInstrStep
        '
        Me.optAsEditEditInstrStep.BackColor = System.Drawing.Color.Transparent
        Me.optAsEditEditInstrStep.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.optAsEditEditInstrStep.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        Me.optAsEditEditInstrStep.Location = New System.Drawing.Point(30, 50)
        Me.optAsEditEditInstrStep.Name = "optAsEditEditInstrStep"
        Me.optAsEditEditInstrStep.Size = New System.Drawing.Size(210, 30)
    End Sub
End Class
