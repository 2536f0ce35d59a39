Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim TouchHandlerConfiguration6 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration()
        '
        'lblPcaDoneCFlow
        '
        Me.lblPcaDoneCFlow.Location = New System.Drawing.Point(436, 166)
        Me.lblPcaDoneCFlow.Name = "lblPcaDoneCFlow"
        Me.lblPcaDoneCFlow.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneCFlow.Tag = "measurement"
        Me.lblPcaDoneCFlow.Text = "--"
        Me.lblPcaDoneCFlow.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneCVolume
        '
        Me.lblPcaDoneCVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneCVolume.BackgroundRadius = 0
        Me.lblPcaDoneCVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneCVolume.Location = New System.Drawing.Point(436, 191)
        Me.lblPcaDoneCVolume.Name = "lblPcaDoneCVolume"
        Me.lblPcaDoneCVolume.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneCVolume.Tag = "measurement"
        Me.lblPcaDoneCVolume.Text = "--"
        Me.lblPcaDoneCVolume.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneCDuration
        '
        Me.lblPcaDoneCDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneCDuration.BackgroundRadius = 0
        Me.lblPcaDoneCDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneCDuration.Location = New System.Drawing.Point(436, 216)
        Me.lblPcaDoneCDuration.Name = "lblPcaDoneCDuration"
        Me.lblPcaDoneCDuration.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneCDuration.Tag = "measurement"
        Me.lblPcaDoneCDuration.Text = "--"
        Me.lblPcaDoneCDuration.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneCInterval
        '
        Me.lblPcaDoneCInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneCInterval.BackgroundRadius = 0
        Me.lblPcaDoneCInterval.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneCInterval.Location = New System.Drawing.Point(436, 241)
        Me.lblPcaDoneCInterval.Name = "lblPcaDoneCInterval"
        Me.lblPcaDoneCInterval.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneCInterval.Tag = "measurement"
        Me.lblPcaDoneCInterval.Text = "--"
        Me.lblPcaDoneCInterval.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneC
        '
        Me.lblPcaDoneC.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneC.BackgroundRadius = 0
        Me.lblPcaDoneC.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneC.Location = New System.Drawing.Point(436, 141)
        Me.lblPcaDoneC.Name = "lblPcaDoneC"
        Me.lblPcaDoneC.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneC.Tag = "measurement"
        Me.lblPcaDoneC.Text = "--"
        Me.lblPcaDoneC.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAvgFlow
        '
        Me.lblPcaDoneAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAvgFlow.BackgroundRadius = 0
        Me.lblPcaDoneAvgFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAvgFlow.Location = New System.Drawing.Point(671, 166)
        Me.lblPcaDoneAvgFlow.Name = "lblPcaDoneAvgFlow"
        Me.lblPcaDoneAvgFlow.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAvgFlow.Tag = "measurement"
        Me.lblPcaDoneAvgFlow.Text = "--"
        Me.lblPcaDoneAvgFlow.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAvgVolume
        '
        Me.lblPcaDoneAvgVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAvgVolume.BackgroundRadius = 0
        Me.lblPcaDoneAvgVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAvgVolume.Location = New System.Drawing.Point(671, 191)
        Me.lblPcaDoneAvgVolume.Name = "lblPcaDoneAvgVolume"
        Me.lblPcaDoneAvgVolume.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAvgVolume.Tag = "measurement"
        Me.lblPcaDoneAvgVolume.Text = "--"
        Me.lblPcaDoneAvgVolume.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAvgDuration
        '
        Me.lblPcaDoneAvgDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAvgDuration.BackgroundRadius = 0
        Me.lblPcaDoneAvgDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAvgDuration.Location = New System.Drawing.Point(671, 216)
        Me.lblPcaDoneAvgDuration.Name = "lblPcaDoneAvgDuration"
        Me.lblPcaDoneAvgDuration.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAvgDuration.Tag = "measurement"
        Me.lblPcaDoneAvgDuration.Text = "--"
        Me.lblPcaDoneAvgDuration.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAvgInterval
        '
        Me.lblPcaDoneAvgInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAvgInterval.BackgroundRadius = 0
        Me.lblPcaDoneAvgInterval.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAvgInterval.Location = New System.Drawing.Point(671, 241)
        Me.lblPcaDoneAvgInterval.Name = "lblPcaDoneAvgInterval"
        Me.lblPcaDoneAvgInterval.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAvgInterval.Tag = "measurement"
        Me.lblPcaDoneAvgInterval.Text = "--"
        Me.lblPcaDoneAvgInterval.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneBFlow
        '
        Me.lblPcaDoneBFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBFlow.BackgroundRadius = 0
        Me.lblPcaDoneBFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBFlow.Location = New System.Drawing.Point(326, 166)
        Me.lblPcaDoneBFlow.Name = "lblPcaDoneBFlow"
        Me.lblPcaDoneBFlow.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneBFlow.Tag = "measurement"
        Me.lblPcaDoneBFlow.Text = "--"
        Me.lblPcaDoneBFlow.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneBVolume
        '
        Me.lblPcaDoneBVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBVolume.BackgroundRadius = 0
        Me.lblPcaDoneBVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBVolume.Location = New System.Drawing.Point(326, 191)
        Me.lblPcaDoneBVolume.Name = "lblPcaDoneBVolume"
        Me.lblPcaDoneBVolume.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneBVolume.Tag = "measurement"
        Me.lblPcaDoneBVolume.Text = "--"
        Me.lblPcaDoneBVolume.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneBDuration
        '
        Me.lblPcaDoneBDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBDuration.BackgroundRadius = 0
        Me.lblPcaDoneBDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBDuration.Location = New System.Drawing.Point(326, 216)
        Me.lblPcaDoneBDuration.Name = "lblPcaDoneBDuration"
        Me.lblPcaDoneBDuration.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneBDuration.Tag = "measurement"
        Me.lblPcaDoneBDuration.Text = "--"
        Me.lblPcaDoneBDuration.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneBInterval
        '
        Me.lblPcaDoneBInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBInterval.BackgroundRadius = 0
        Me.lblPcaDoneBInterval.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBInterval.Location = New System.Drawing.Point(326, 241)
        Me.lblPcaDoneBInterval.Name = "lblPcaDoneBInterval"
        Me.lblPcaDoneBInterval.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneBInterval.Tag = "measurement"
        Me.lblPcaDoneBInterval.Text = "--"
        Me.lblPcaDoneBInterval.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneB
        '
        Me.lblPcaDoneB.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneB.BackgroundRadius = 0
        Me.lblPcaDoneB.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneB.Location = New System.Drawing.Point(324, 141)
        Me.lblPcaDoneB.Name = "lblPcaDoneB"
        Me.lblPcaDoneB.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneB.Tag = "measurement"
        Me.lblPcaDoneB.Text = "--"
        Me.lblPcaDoneB.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAFlow
        '
        Me.lblPcaDoneAFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAFlow.BackgroundRadius = 0
        Me.lblPcaDoneAFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAFlow.Location = New System.Drawing.Point(207, 166)
        Me.lblPcaDoneAFlow.Name = "lblPcaDoneAFlow"
        Me.lblPcaDoneAFlow.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAFlow.Tag = "measurement"
        Me.lblPcaDoneAFlow.Text = "--"
        Me.lblPcaDoneAFlow.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAVolume
        '
        Me.lblPcaDoneAVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAVolume.BackgroundRadius = 0
        Me.lblPcaDoneAVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAVolume.Location = New System.Drawing.Point(207, 191)
        Me.lblPcaDoneAVolume.Name = "lblPcaDoneAVolume"
        Me.lblPcaDoneAVolume.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAVolume.Tag = "measurement"
        Me.lblPcaDoneAVolume.Text = "--"
        Me.lblPcaDoneAVolume.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneADuration
        '
        Me.lblPcaDoneADuration.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneADuration.BackgroundRadius = 0
        Me.lblPcaDoneADuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneADuration.Location = New System.Drawing.Point(207, 216)
        Me.lblPcaDoneADuration.Name = "lblPcaDoneADuration"
        Me.lblPcaDoneADuration.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneADuration.Tag = "measurement"
        Me.lblPcaDoneADuration.Text = "--"
        Me.lblPcaDoneADuration.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneAInterval
        '
        Me.lblPcaDoneAInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAInterval.BackgroundRadius = 0
        Me.lblPcaDoneAInterval.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAInterval.Location = New System.Drawing.Point(207, 241)
        Me.lblPcaDoneAInterval.Name = "lblPcaDoneAInterval"
        Me.lblPcaDoneAInterval.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneAInterval.Tag = "measurement"
        Me.lblPcaDoneAInterval.Text = "--"
        Me.lblPcaDoneAInterval.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneA
        '
        Me.lblPcaDoneA.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneA.BackgroundRadius = 0
        Me.lblPcaDoneA.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneA.Location = New System.Drawing.Point(207, 141)
        Me.lblPcaDoneA.Name = "lblPcaDoneA"
        Me.lblPcaDoneA.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneA.Tag = "measurement"
        Me.lblPcaDoneA.Text = "--"
        Me.lblPcaDoneA.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblPcaDoneBolusFlowName
        '
        Me.lblPcaDoneBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBolusFlowName.BackgroundRadius = 0
        Me.lblPcaDoneBolusFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBolusFlowName.Location = New System.Drawing.Point(0, 166)
        Me.lblPcaDoneBolusFlowName.Name = "lblPcaDoneBolusFlowName"
        Me.lblPcaDoneBolusFlowName.Size = New System.Drawing.Size(204, 25)
        Me.lblPcaDoneBolusFlowName.Text = "Bolus Flow (mL/hr)"
        '
        'lblPcaDoneBolusDurationName
        '
        Me.lblPcaDoneBolusDurationName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBolusDurationName.BackgroundRadius = 0
        Me.lblPcaDoneBolusDurationName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBolusDurationName.Location = New System.Drawing.Point(0, 216)
        Me.lblPcaDoneBolusDurationName.Name = "lblPcaDoneBolusDurationName"
        Me.lblPcaDoneBolusDurationName.Size = New System.Drawing.Size(213, 25)
        Me.lblPcaDoneBolusDurationName.Text = "Bolus Duration (s)"
        '
        'lblPcaDoneBolusIntervalName
        '
        Me.lblPcaDoneBolusIntervalName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBolusIntervalName.BackgroundRadius = 0
        Me.lblPcaDoneBolusIntervalName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBolusIntervalName.Location = New System.Drawing.Point(0, 241)
        Me.lblPcaDoneBolusIntervalName.Name = "lblPcaDoneBolusIntervalName"
        Me.lblPcaDoneBolusIntervalName.Size = New System.Drawing.Size(204, 25)
        Me.lblPcaDoneBolusIntervalName.Text = "Bolus Interval (s)"
        '
        'lblPcaDoneBolusVolumeName
        '
        Me.lblPcaDoneBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBolusVolumeName.BackgroundRadius = 0
        Me.lblPcaDoneBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBolusVolumeName.Location = New System.Drawing.Point(0, 191)
        Me.lblPcaDoneBolusVolumeName.Name = "lblPcaDoneBolusVolumeName"
        Me.lblPcaDoneBolusVolumeName.Size = New System.Drawing.Size(204, 25)
        Me.lblPcaDoneBolusVolumeName.Text = "Bolus Volume (mL)"
        '
        'cmdPcaNextStep
        '
        Me.cmdPcaNextStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaNextStep.ForeColor = System.Drawing.Color.White
        Me.cmdPcaNextStep.Location = New System.Drawing.Point(673, 268)
        Me.cmdPcaNextStep.Name = "cmdPcaNextStep"
        Me.cmdPcaNextStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaNextStep.TabIndex = 32
        Me.cmdPcaNextStep.Text = "Next"
        '
        'cmdPcaRedoStep
        '
        Me.cmdPcaRedoStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaRedoStep.ForeColor = System.Drawing.Color.White
        Me.cmdPcaRedoStep.Location = New System.Drawing.Point(146, 268)
        Me.cmdPcaRedoStep.Name = "cmdPcaRedoStep"
        Me.cmdPcaRedoStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaRedoStep.TabIndex = 31
        Me.cmdPcaRedoStep.Text = "Re-run Test"
        '
        'cmdPcaPrevStep
        '
        Me.cmdPcaPrevStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaPrevStep.ForeColor = System.Drawing.Color.White
        Me.cmdPcaPrevStep.Location = New System.Drawing.Point(10, 268)
        Me.cmdPcaPrevStep.Name = "cmdPcaPrevStep"
        Me.cmdPcaPrevStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaPrevStep.TabIndex = 30
        Me.cmdPcaPrevStep.Text = "Previous"
        '
        'lblPcaTestPassFail
        '
        Me.lblPcaTestPassFail.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaTestPassFail.BackgroundRadius = 0
        Me.lblPcaTestPassFail.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaTestPassFail.Location = New System.Drawing.Point(0, 0)
        Me.lblPcaTestPassFail.Name = "lblPcaTestPassFail"
        Me.lblPcaTestPassFail.Size = New System.Drawing.Size(238, 37)
        Me.lblPcaTestPassFail.Text = "Test Incomplete"
        '
        'lblPcaStatus
        '
        Me.lblPcaStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaStatus.BackgroundRadius = 0
        Me.lblPcaStatus.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaStatus.Location = New System.Drawing.Point(232, 4)
        Me.lblPcaStatus.MarginLeftRight = 0
        Me.lblPcaStatus.Name = "lblPcaStatus"
        Me.lblPcaStatus.Size = New System.Drawing.Size(136, 58)
        Me.lblPcaStatus.Text = "Status"
        '
        'lblPcaTestTemplate
        '
        Me.lblPcaTestTemplate.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaTestTemplate.BackgroundRadius = 0
        Me.lblPcaTestTemplate.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaTestTemplate.Location = New System.Drawing.Point(133, 390)
        Me.lblPcaTestTemplate.Name = "lblPcaTestTemplate"
        Me.lblPcaTestTemplate.Size = New System.Drawing.Size(532, 30)
        Me.lblPcaTestTemplate.Text = "TLabel3"
        Me.lblPcaTestTemplate.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'cmdPcaSaveTest
        '
        Me.cmdPcaSaveTest.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaSaveTest.ForeColor = System.Drawing.Color.White
        Me.cmdPcaSaveTest.Location = New System.Drawing.Point(671, 80)
        Me.cmdPcaSaveTest.Name = "cmdPcaSaveTest"
        Me.cmdPcaSaveTest.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaSaveTest.TabIndex = 8
        Me.cmdPcaSaveTest.Text = "Save Setup"
        '
        'pnlPca1
        '
        Me.pnlPca1.Controls.Add(Me.lstPca1)
        Me.pnlPca1.Location = New System.Drawing.Point(133, 91)
        Me.pnlPca1.Name = "pnlPca1"
        Me.pnlPca1.Size = New System.Drawing.Size(532, 296)
        Me.pnlPca1.Tag = "touchlist"
        '
        'lstPca1
        '
        Me.lstPca1.Size = New System.Drawing.Size(518, 286)
        Me.lstPca1.Location = New System.Drawing.Point(7, 7)
        Me.lstPca1.Name = "lstPca1"
        Me.lstPca1.TabIndex = 0
        TouchHandlerConfiguration6.DragThreshold = 5
        Me.lstPca1.TouchConfig = TouchHandlerConfiguration6
        '
        'cmdPcaBack
        '
        Me.cmdPcaBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaBack.ForeColor = System.Drawing.Color.White
        Me.cmdPcaBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdPcaBack.Name = "cmdPcaBack"
        Me.cmdPcaBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaBack.TabIndex = 6
        Me.cmdPcaBack.Text = "Back"
        '
        'cmdPcaGraph
        '
        Me.cmdPcaGraph.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaGraph.ForeColor = System.Drawing.Color.White
        Me.cmdPcaGraph.Location = New System.Drawing.Point(390, 11)
        Me.cmdPcaGraph.Name = "cmdPcaGraph"
        Me.cmdPcaGraph.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaGraph.TabIndex = 5
        Me.cmdPcaGraph.Text = "Show Graph"
        '
        'cmdPcaStartStop
        '
        Me.cmdPcaStartStop.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaStartStop.ForeColor = System.Drawing.Color.White
        Me.cmdPcaStartStop.Location = New System.Drawing.Point(532, 11)
        Me.cmdPcaStartStop.Name = "cmdPcaStartStop"
        Me.cmdPcaStartStop.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaStartStop.TabIndex = 4
        Me.cmdPcaStartStop.Text = "Start"
        '
        'lblPcaTest
        '
        Me.lblPcaTest.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaTest.BackgroundRadius = 0
        Me.lblPcaTest.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaTest.Location = New System.Drawing.Point(3, 4)
        Me.lblPcaTest.Name = "lblPcaTest"
        Me.lblPcaTest.Size = New System.Drawing.Size(381, 58)
        Me.lblPcaTest.Text = "PCA Test"
        '
        'pnlOccTest
        '
        Me.pnlOccTest.Controls.Add(Me.lblOccTitle)
        Me.pnlOccTest.Controls.Add(Me.pnlOccGraph)
        Me.pnlOccTest.Controls.Add(Me.pnlOccDone)
        Me.pnlOccTest.Controls.Add(Me.pnlOccData)
        Me.pnlOccTest.Controls.Add(Me.lblOccTestTemplate)
        Me.pnlOccTest.Controls.Add(Me.cmdOccSaveTest)
        Me.pnlOccTest.Controls.Add(Me.lblOccStatus)
        Me.pnlOccTest.Controls.Add(Me.pnlOcc1)
        Me.pnlOccTest.Controls.Add(Me.cmdOccGraph)
        Me.pnlOccTest.Controls.Add(Me.cmdOccStartStop)
        Me.pnlOccTest.Controls.Add(Me.cmdOccBack)
        Me.pnlOccTest.Controls.Add(Me.lblOccTest)
        Me.pnlOccTest.Location = New System.Drawing.Point(860, 85)
        Me.pnlOccTest.Name = "pnlOccTest"
        Me.pnlOccTest.Size = New System.Drawing.Size(800, 420)
        '
        'lblOccTitle
        '
        Me.lblOccTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblOccTitle.BackgroundRadius = 0
        Me.lblOccTitle.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccTitle.Location = New System.Drawing.Point(3, 57)
        Me.lblOccTitle.Name = "lblOccTitle"
        Me.lblOccTitle.Size = New System.Drawing.Size(381, 30)
        Me.lblOccTitle.Text = "Step x/y - this is a title"
        Me.lblOccTitle.WrapperMode = EvreRex.Common.TextRenderer.TextWrappingModes.CharWrap
        '
        'pnlOccGraph
        '
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphPeakSeconds)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphPeakPress)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphSeconds)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphPress)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphPeakTimeName)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphPeakPressName)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphCurrentTimeName)
        Me.pnlOccGraph.Controls.Add(Me.lblOccGraphCurrentPressName)
        Me.pnlOccGraph.Controls.Add(Me.chtOcc)
        Me.pnlOccGraph.Location = New System.Drawing.Point(43, 134)
        Me.pnlOccGraph.Name = "pnlOccGraph"
        Me.pnlOccGraph.Size = New System.Drawing.Size(800, 340)
        '
        'lblOccGraphPeakSeconds
        '
        Me.lblOccGraphPeakSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphPeakSeconds.BackgroundRadius = 0
        Me.lblOccGraphPeakSeconds.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphPeakSeconds.Location = New System.Drawing.Point(638, 298)
        Me.lblOccGraphPeakSeconds.Name = "lblOccGraphPeakSeconds"
        Me.lblOccGraphPeakSeconds.Size = New System.Drawing.Size(162, 24)
        Me.lblOccGraphPeakSeconds.Text = "TLabel158"
        Me.lblOccGraphPeakSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblOccGraphPeakPress
        '
        Me.lblOccGraphPeakPress.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphPeakPress.BackgroundRadius = 0
        Me.lblOccGraphPeakPress.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphPeakPress.Location = New System.Drawing.Point(638, 253)
        Me.lblOccGraphPeakPress.Name = "lblOccGraphPeakPress"
        Me.lblOccGraphPeakPress.Size = New System.Drawing.Size(162, 24)
        Me.lblOccGraphPeakPress.Text = "TLabel158"
        Me.lblOccGraphPeakPress.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblOccGraphSeconds
        '
        Me.lblOccGraphSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphSeconds.BackgroundRadius = 0
        Me.lblOccGraphSeconds.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphSeconds.Location = New System.Drawing.Point(638, 210)
        Me.lblOccGraphSeconds.Name = "lblOccGraphSeconds"
        Me.lblOccGraphSeconds.Size = New System.Drawing.Size(162, 24)
        Me.lblOccGraphSeconds.Text = "TLabel158"
        Me.lblOccGraphSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblOccGraphPress
        '
        Me.lblOccGraphPress.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphPress.BackgroundRadius = 0
        Me.lblOccGraphPress.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphPress.Location = New System.Drawing.Point(638, 167)
        Me.lblOccGraphPress.Name = "lblOccGraphPress"
        Me.lblOccGraphPress.Size = New System.Drawing.Size(162, 24)
        Me.lblOccGraphPress.Text = "TLabel158"
        Me.lblOccGraphPress.TextAlignment = EvreRex.Common.Layout.Alignment.BottomRight
        '
        'lblOccGraphPeakTimeName
        '
        Me.lblOccGraphPeakTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphPeakTimeName.BackgroundRadius = 0
        Me.lblOccGraphPeakTimeName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphPeakTimeName.Location = New System.Drawing.Point(638, 275)
        Me.lblOccGraphPeakTimeName.Name = "lblOccGraphPeakTimeName"
        Me.lblOccGraphPeakTimeName.Size = New System.Drawing.Size(162, 26)
        Me.lblOccGraphPeakTimeName.Text = "Peak Time:"
        Me.lblOccGraphPeakTimeName.TextAlignment = EvreRex.Common.Layout.Alignment.CenterLeft
        '
        'lblOccGraphPeakPressName
        '
        Me.lblOccGraphPeakPressName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphPeakPressName.BackgroundRadius = 0
        Me.lblOccGraphPeakPressName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphPeakPressName.Location = New System.Drawing.Point(638, 232)
        Me.lblOccGraphPeakPressName.Name = "lblOccGraphPeakPressName"
        Me.lblOccGraphPeakPressName.Size = New System.Drawing.Size(162, 26)
        Me.lblOccGraphPeakPressName.Text = "Peak Pressure:"
        Me.lblOccGraphPeakPressName.TextAlignment = EvreRex.Common.Layout.Alignment.CenterLeft
        '
        'lblOccGraphCurrentTimeName
        '
        Me.lblOccGraphCurrentTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphCurrentTimeName.BackgroundRadius = 0
        Me.lblOccGraphCurrentTimeName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphCurrentTimeName.Location = New System.Drawing.Point(638, 189)
        Me.lblOccGraphCurrentTimeName.Name = "lblOccGraphCurrentTimeName"
        Me.lblOccGraphCurrentTimeName.Size = New System.Drawing.Size(162, 26)
        Me.lblOccGraphCurrentTimeName.Text = "Current Time:"
        Me.lblOccGraphCurrentTimeName.TextAlignment = EvreRex.Common.Layout.Alignment.CenterLeft
        '
        'lblOccGraphCurrentPressName
        '
        Me.lblOccGraphCurrentPressName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccGraphCurrentPressName.BackgroundRadius = 0
        Me.lblOccGraphCurrentPressName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblOccGraphCurrentPressName.Location = New System.Drawing.Point(638, 141)
        Me.lblOccGraphCurrentPressName.Name = "lblOccGraphCurrentPressName"
        Me.lblOccGraphCurrentPressName.Size = New System.Drawing.Size(162, 26)
        Me.lblOccGraphCurrentPressName.Text = "Current Pressure:"
        Me.lblOccGraphCurrentPressName.TextAlignment = EvreRex.Common.Layout.Alignment.CenterLeft
        '
        'chtOcc
        '
        Me.chtOcc.BackColor = System.Drawing.Color.Transparent
        Me.chtOcc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chtOcc.Location = New System.Drawing.Point(0, 0)
        Me.chtOcc.Name = "chtOcc"
        Me.chtOcc.Size = New System.Drawing.Size(638, 340)
        Me.chtOcc.TabIndex = 7
        '
        'pnlOccDone
        '
        Me.pnlOccDone.Controls.Add(Me.lblOccTestPassFail)
        Me.pnlOccDone.Controls.Add(Me.TLabel171)
        Me.pnlOccDone.Controls.Add(Me.lblOccDonePressureUnit)
        Me.pnlOccDone.Controls.Add(Me.lblOccTestFailMsg)
        Me.pnlOccDone.Controls.Add(Me.cmdOccAbort)
        Me.pnlOccDone.Controls.Add(Me.cmdOccSaveData)
        Me.pnlOccDone.Controls.Add(Me.lblOccDoneAlarmSeconds)
        Me.pnlOccDone.Controls.Add(Me.lblOccDoneAlarmTimeName)
        Me.pnlOccDone.Controls.Add(Me.lblOccDoneVolume)
        Me.pnlOccDone.Controls.Add(Me.lblOccDonePeakSeconds)
        Me.pnlOccDone.Controls.Add(Me.lblOccDonePressure)
        Me.pnlOccDone.Controls.Add(Me.lblOccDoneBolusVolumeName)
        Me.pnlOccDone.Controls.Add(Me.lblOccDonePeakTimeName)
        Me.pnlOccDone.Controls.Add(Me.lblOccDonePeakPressureName)
        Me.pnlOccDone.Controls.Add(Me.cmdOccNextStep)
        Me.pnlOccDone.Controls.Add(Me.cmdOccRedoStep)
        Me.pnlOccDone.Controls.Add(Me.cmdOccPrevStep)
        Me.pnlOccDone.Location = New System.Drawing.Point(15, 163)
        Me.pnlOccDone.Name = "pnlOccDone"
        Me.pnlOccDone.Size = New System.Drawing.Size(800, 340)
        '
        'lblOccTestPassFail
        '
        Me.lblOccTestPassFail.BackColor = System.Drawing.Color.Transparent
        Me.lblOccTestPassFail.BackgroundRadius = 0
        Me.lblOccTestPassFail.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccTestPassFail.Location = New System.Drawing.Point(0, 0)
        Me.lblOccTestPassFail.Name = "lblOccTestPassFail"
        Me.lblOccTestPassFail.Size = New System.Drawing.Size(238, 37)
        Me.lblOccTestPassFail.Text = "Test Incomplete"
        '
        'TLabel171
        '
        Me.TLabel171.BackColor = System.Drawing.Color.Transparent
        Me.TLabel171.BackgroundRadius = 0
        Me.TLabel171.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel171.Location = New System.Drawing.Point(579, 150)
        Me.TLabel171.Name = "TLabel171"
        Me.TLabel171.Size = New System.Drawing.Size(100, 52)
        Me.TLabel171.Text = "mL"
        '
        'lblOccDonePressureUnit
        '
        Me.lblOccDonePressureUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDonePressureUnit.BackgroundRadius = 0
        Me.lblOccDonePressureUnit.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDonePressureUnit.Location = New System.Drawing.Point(579, 60)
        Me.lblOccDonePressureUnit.Name = "lblOccDonePressureUnit"
        Me.lblOccDonePressureUnit.Size = New System.Drawing.Size(100, 52)
        Me.lblOccDonePressureUnit.Text = "PSI"
        '
        'lblOccTestFailMsg
        '
        Me.lblOccTestFailMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblOccTestFailMsg.BackgroundRadius = 0
        Me.lblOccTestFailMsg.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccTestFailMsg.ForeColor = System.Drawing.Color.Red
        Me.lblOccTestFailMsg.Location = New System.Drawing.Point(238, 0)
        Me.lblOccTestFailMsg.Name = "lblOccTestFailMsg"
        Me.lblOccTestFailMsg.Size = New System.Drawing.Size(562, 37)
        Me.lblOccTestFailMsg.Text = "TLabel78"
        Me.lblOccTestFailMsg.TextAlignment = EvreRex.Common.Layout.Alignment.CenterRight
        '
        'cmdOccAbort
        '
        Me.cmdOccAbort.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccAbort.BorderColor = System.Drawing.Color.Black
        Me.cmdOccAbort.BorderColorDisabled = System.Drawing.Color.Black
        Me.cmdOccAbort.BorderColorFocused = System.Drawing.Color.Black
        Me.cmdOccAbort.BorderColorPressed = System.Drawing.Color.Black
        Me.cmdOccAbort.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOccAbort.ForeColor = System.Drawing.Color.White
        Me.cmdOccAbort.GradientBackground.Color1 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackground.Color2 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackground.Color3 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackground.Color4 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundFocused.Color1 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundFocused.Color2 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundFocused.Color3 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundFocused.Color4 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundPressed.Color1 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundPressed.Color2 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundPressed.Color3 = System.Drawing.Color.Red
        Me.cmdOccAbort.GradientBackgroundPressed.Color4 = System.Drawing.Color.Red
        Me.cmdOccAbort.Location = New System.Drawing.Point(390, 271)
        Me.cmdOccAbort.Name = "cmdOccAbort"
        Me.cmdOccAbort.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccAbort.TabIndex = 86
        Me.cmdOccAbort.Tag = "alarm"
        Me.cmdOccAbort.Text = "Abort"
        '
        'cmdOccSaveData
        '
        Me.cmdOccSaveData.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccSaveData.ForeColor = System.Drawing.Color.White
        Me.cmdOccSaveData.Location = New System.Drawing.Point(673, 268)
        Me.cmdOccSaveData.Name = "cmdOccSaveData"
        Me.cmdOccSaveData.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccSaveData.TabIndex = 46
        Me.cmdOccSaveData.Text = "Save Results"
        '
        'lblOccDoneAlarmSeconds
        '
        Me.lblOccDoneAlarmSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDoneAlarmSeconds.BackgroundRadius = 0
        Me.lblOccDoneAlarmSeconds.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDoneAlarmSeconds.Location = New System.Drawing.Point(368, 210)
        Me.lblOccDoneAlarmSeconds.Name = "lblOccDoneAlarmSeconds"
        Me.lblOccDoneAlarmSeconds.Size = New System.Drawing.Size(205, 52)
        Me.lblOccDoneAlarmSeconds.Text = "00:00"
        Me.lblOccDoneAlarmSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.BottomCenter
        '
        'lblOccDoneAlarmTimeName
        '
        Me.lblOccDoneAlarmTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDoneAlarmTimeName.BackgroundRadius = 0
        Me.lblOccDoneAlarmTimeName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDoneAlarmTimeName.Location = New System.Drawing.Point(200, 208)
        Me.lblOccDoneAlarmTimeName.Name = "lblOccDoneAlarmTimeName"
        Me.lblOccDoneAlarmTimeName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDoneAlarmTimeName.Text = "Alarm Time:"
        '
        'lblOccDoneVolume
        '
        Me.lblOccDoneVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDoneVolume.BackgroundRadius = 0
        Me.lblOccDoneVolume.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDoneVolume.Location = New System.Drawing.Point(414, 150)
        Me.lblOccDoneVolume.Name = "lblOccDoneVolume"
        Me.lblOccDoneVolume.Size = New System.Drawing.Size(159, 52)
        Me.lblOccDoneVolume.Text = "0"
        Me.lblOccDoneVolume.TextAlignment = EvreRex.Common.Layout.Alignment.BottomCenter
        '
        'lblOccDonePeakSeconds
        '
        Me.lblOccDonePeakSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDonePeakSeconds.BackgroundRadius = 0
        Me.lblOccDonePeakSeconds.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDonePeakSeconds.Location = New System.Drawing.Point(368, 99)
        Me.lblOccDonePeakSeconds.Name = "lblOccDonePeakSeconds"
        Me.lblOccDonePeakSeconds.Size = New System.Drawing.Size(205, 52)
        Me.lblOccDonePeakSeconds.Text = "00:00"
        Me.lblOccDonePeakSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.BottomCenter
        '
        'lblOccDonePressure
        '
        Me.lblOccDonePressure.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDonePressure.BackgroundRadius = 0
        Me.lblOccDonePressure.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDonePressure.Location = New System.Drawing.Point(414, 60)
        Me.lblOccDonePressure.Name = "lblOccDonePressure"
        Me.lblOccDonePressure.Size = New System.Drawing.Size(159, 52)
        Me.lblOccDonePressure.Text = "0"
        Me.lblOccDonePressure.TextAlignment = EvreRex.Common.Layout.Alignment.BottomCenter
        '
        'lblOccDoneBolusVolumeName
        '
        Me.lblOccDoneBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDoneBolusVolumeName.BackgroundRadius = 0
        Me.lblOccDoneBolusVolumeName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDoneBolusVolumeName.Location = New System.Drawing.Point(200, 150)
        Me.lblOccDoneBolusVolumeName.Name = "lblOccDoneBolusVolumeName"
        Me.lblOccDoneBolusVolumeName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDoneBolusVolumeName.Text = "Bolus Volume:"
        '
        'lblOccDonePeakTimeName
        '
        Me.lblOccDonePeakTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDonePeakTimeName.BackgroundRadius = 0
        Me.lblOccDonePeakTimeName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDonePeakTimeName.Location = New System.Drawing.Point(200, 97)
        Me.lblOccDonePeakTimeName.Name = "lblOccDonePeakTimeName"
        Me.lblOccDonePeakTimeName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDonePeakTimeName.Text = "Peak Time:"
        '
        'lblOccDonePeakPressureName
        '
        Me.lblOccDonePeakPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblOccDonePeakPressureName.BackgroundRadius = 0
        Me.lblOccDonePeakPressureName.Font = New System.Drawing.Font("Arial", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblOccDonePeakPressureName.Location = New System.Drawing.Point(200, 58)
        Me.lblOccDonePeakPressureName.Name = "lblOccDonePeakPressureName"
        Me.lblOccDonePeakPressureName.Size = New System.Drawing.Size(261, 52)
        Me.lblOccDonePeakPressureName.Text = "Peak Pressure:"
        '
        'cmdOccNextStep
        '
        Me.cmdOccNextStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccNextStep.ForeColor = System.Drawing.Color.White
        Me.cmdOccNextStep.Location = New System.Drawing.Point(673, 268)
        Me.cmdOccNextStep.Name = "cmdOccNextStep"
        Me.cmdOccNextStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccNextStep.TabIndex = 32
        Me.cmdOccNextStep.Text = "Next"
        '
        'cmdOccRedoStep
        '
        Me.cmdOccRedoStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccRedoStep.ForeColor = System.Drawing.Color.White
        Me.cmdOccRedoStep.Location = New System.Drawing.Point(146, 268)
        Me.cmdOccRedoStep.Name = "cmdOccRedoStep"
        Me.cmdOccRedoStep.Size = New System.Drawing.Size(120, 55)
        Me.cmdOccRedoStep.TabIndex = 31
        Me.cmdOccRedoStep.Text = "Re-run Test"
        '
        'cmdOccPrevStep
        '
        Me.cmdOccPrevStep.BackColor = System.Drawing.Color.Transparent
        Me.cmdOccPrevStep.ForeColor = System.Drawing.Color.White
        Me.cmdOccPrevStep.Location = New System.Drawing.Point(10, 268)
        Me.cmdOccPrevStep.Name = "cmdOccPrevStep"
        Me.cmdOccPrevStep.Size = New System.Drawing.Size(120, 55)
    End Sub

End Class
