Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'TLabel91
        '
        Me.TLabel91.BackColor = System.Drawing.Color.Transparent
        Me.TLabel91.BackgroundRadius = 0
        Me.TLabel91.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel91.Location = New System.Drawing.Point(312, 49)
        Me.TLabel91.Name = "TLabel91"
        Me.TLabel91.Size = New System.Drawing.Size(85, 31)
        Me.TLabel91.Text = "mL"
        '
        'lblViewAll3FlowInstFlow
        '
        Me.lblViewAll3FlowInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowInstFlow.BackgroundRadius = 0
        Me.lblViewAll3FlowInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowInstFlow.Location = New System.Drawing.Point(185, 123)
        Me.lblViewAll3FlowInstFlow.Name = "lblViewAll3FlowInstFlow"
        Me.lblViewAll3FlowInstFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll3FlowInstFlow.Text = "0"
        Me.lblViewAll3FlowInstFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3FlowAvgFlow
        '
        Me.lblViewAll3FlowAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowAvgFlow.BackgroundRadius = 0
        Me.lblViewAll3FlowAvgFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowAvgFlow.Location = New System.Drawing.Point(185, 86)
        Me.lblViewAll3FlowAvgFlow.Name = "lblViewAll3FlowAvgFlow"
        Me.lblViewAll3FlowAvgFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll3FlowAvgFlow.Text = "0"
        Me.lblViewAll3FlowAvgFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3FlowVolume
        '
        Me.lblViewAll3FlowVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowVolume.BackgroundRadius = 0
        Me.lblViewAll3FlowVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowVolume.Location = New System.Drawing.Point(185, 49)
        Me.lblViewAll3FlowVolume.Name = "lblViewAll3FlowVolume"
        Me.lblViewAll3FlowVolume.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll3FlowVolume.Text = "0"
        Me.lblViewAll3FlowVolume.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3FlowSeconds
        '
        Me.lblViewAll3FlowSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowSeconds.BackgroundRadius = 0
        Me.lblViewAll3FlowSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowSeconds.Location = New System.Drawing.Point(92, 12)
        Me.lblViewAll3FlowSeconds.Name = "lblViewAll3FlowSeconds"
        Me.lblViewAll3FlowSeconds.Size = New System.Drawing.Size(214, 31)
        Me.lblViewAll3FlowSeconds.Text = "00:00:00"
        Me.lblViewAll3FlowSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3FlowInstFlowName
        '
        Me.lblViewAll3FlowInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowInstFlowName.BackgroundRadius = 0
        Me.lblViewAll3FlowInstFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowInstFlowName.Location = New System.Drawing.Point(13, 123)
        Me.lblViewAll3FlowInstFlowName.Name = "lblViewAll3FlowInstFlowName"
        Me.lblViewAll3FlowInstFlowName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll3FlowInstFlowName.Text = "Instant Flow:"
        '
        'lblViewAll3FlowAvgFlowName
        '
        Me.lblViewAll3FlowAvgFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowAvgFlowName.BackgroundRadius = 0
        Me.lblViewAll3FlowAvgFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowAvgFlowName.Location = New System.Drawing.Point(13, 86)
        Me.lblViewAll3FlowAvgFlowName.Name = "lblViewAll3FlowAvgFlowName"
        Me.lblViewAll3FlowAvgFlowName.Size = New System.Drawing.Size(170, 31)
        Me.lblViewAll3FlowAvgFlowName.Text = "Average Flow:"
        '
        'lblViewAll3FlowVolumeName
        '
        Me.lblViewAll3FlowVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowVolumeName.BackgroundRadius = 0
        Me.lblViewAll3FlowVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowVolumeName.Location = New System.Drawing.Point(13, 49)
        Me.lblViewAll3FlowVolumeName.Name = "lblViewAll3FlowVolumeName"
        Me.lblViewAll3FlowVolumeName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll3FlowVolumeName.Text = "Volume:"
        '
        'lblViewAll3FlowSecondsName
        '
        Me.lblViewAll3FlowSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3FlowSecondsName.BackgroundRadius = 0
        Me.lblViewAll3FlowSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3FlowSecondsName.Location = New System.Drawing.Point(13, 12)
        Me.lblViewAll3FlowSecondsName.Name = "lblViewAll3FlowSecondsName"
        Me.lblViewAll3FlowSecondsName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll3FlowSecondsName.Text = "Time:"
        '
        'pnlViewAll3Pca
        '
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusDuration)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusVolume)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusFlow)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusDurationName)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusVolumeName)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusFlowName)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusCount)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaBolusCountName)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaInstFlow)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaInstFlowName)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaSeconds)
        Me.pnlViewAll3Pca.Controls.Add(Me.lblViewAll3PcaSecondsName)
        Me.pnlViewAll3Pca.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll3Pca.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll3Pca.Location = New System.Drawing.Point(54, 82)
        Me.pnlViewAll3Pca.Name = "pnlViewAll3Pca"
        Me.pnlViewAll3Pca.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll3PcaBolusDuration
        '
        Me.lblViewAll3PcaBolusDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusDuration.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusDuration.Location = New System.Drawing.Point(259, 137)
        Me.lblViewAll3PcaBolusDuration.Name = "lblViewAll3PcaBolusDuration"
        Me.lblViewAll3PcaBolusDuration.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll3PcaBolusDuration.Text = "0"
        Me.lblViewAll3PcaBolusDuration.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3PcaBolusVolume
        '
        Me.lblViewAll3PcaBolusVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusVolume.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusVolume.Location = New System.Drawing.Point(259, 106)
        Me.lblViewAll3PcaBolusVolume.Name = "lblViewAll3PcaBolusVolume"
        Me.lblViewAll3PcaBolusVolume.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll3PcaBolusVolume.Text = "0"
        Me.lblViewAll3PcaBolusVolume.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3PcaBolusFlow
        '
        Me.lblViewAll3PcaBolusFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusFlow.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusFlow.Location = New System.Drawing.Point(259, 75)
        Me.lblViewAll3PcaBolusFlow.Name = "lblViewAll3PcaBolusFlow"
        Me.lblViewAll3PcaBolusFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll3PcaBolusFlow.Text = "0"
        Me.lblViewAll3PcaBolusFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3PcaBolusDurationName
        '
        Me.lblViewAll3PcaBolusDurationName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusDurationName.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusDurationName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusDurationName.Location = New System.Drawing.Point(6, 137)
        Me.lblViewAll3PcaBolusDurationName.Name = "lblViewAll3PcaBolusDurationName"
        Me.lblViewAll3PcaBolusDurationName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll3PcaBolusDurationName.Text = "Bolus Duration:"
        '
        'lblViewAll3PcaBolusVolumeName
        '
        Me.lblViewAll3PcaBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusVolumeName.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusVolumeName.Location = New System.Drawing.Point(6, 106)
        Me.lblViewAll3PcaBolusVolumeName.Name = "lblViewAll3PcaBolusVolumeName"
        Me.lblViewAll3PcaBolusVolumeName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll3PcaBolusVolumeName.Text = "Bolus Volume (mL):"
        '
        'lblViewAll3PcaBolusFlowName
        '
        Me.lblViewAll3PcaBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusFlowName.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusFlowName.Location = New System.Drawing.Point(6, 75)
        Me.lblViewAll3PcaBolusFlowName.Name = "lblViewAll3PcaBolusFlowName"
        Me.lblViewAll3PcaBolusFlowName.Size = New System.Drawing.Size(282, 31)
        Me.lblViewAll3PcaBolusFlowName.Text = "Bolus Flow (mL/hr):"
        '
        'lblViewAll3PcaBolusCount
        '
        Me.lblViewAll3PcaBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusCount.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusCount.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusCount.Location = New System.Drawing.Point(259, 44)
        Me.lblViewAll3PcaBolusCount.Name = "lblViewAll3PcaBolusCount"
        Me.lblViewAll3PcaBolusCount.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll3PcaBolusCount.Text = "0"
        Me.lblViewAll3PcaBolusCount.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3PcaBolusCountName
        '
        Me.lblViewAll3PcaBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaBolusCountName.BackgroundRadius = 0
        Me.lblViewAll3PcaBolusCountName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaBolusCountName.Location = New System.Drawing.Point(6, 44)
        Me.lblViewAll3PcaBolusCountName.Name = "lblViewAll3PcaBolusCountName"
        Me.lblViewAll3PcaBolusCountName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll3PcaBolusCountName.Text = "Bolus Count:"
        '
        'lblViewAll3PcaInstFlow
        '
        Me.lblViewAll3PcaInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaInstFlow.BackgroundRadius = 0
        Me.lblViewAll3PcaInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaInstFlow.Location = New System.Drawing.Point(299, 0)
        Me.lblViewAll3PcaInstFlow.Name = "lblViewAll3PcaInstFlow"
        Me.lblViewAll3PcaInstFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll3PcaInstFlow.Text = "0"
        Me.lblViewAll3PcaInstFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3PcaInstFlowName
        '
        Me.lblViewAll3PcaInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaInstFlowName.BackgroundRadius = 0
        Me.lblViewAll3PcaInstFlowName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaInstFlowName.Location = New System.Drawing.Point(170, 0)
        Me.lblViewAll3PcaInstFlowName.Name = "lblViewAll3PcaInstFlowName"
        Me.lblViewAll3PcaInstFlowName.Size = New System.Drawing.Size(141, 31)
        Me.lblViewAll3PcaInstFlowName.Text = "Inst. Flow:"
        '
        'lblViewAll3PcaSeconds
        '
        Me.lblViewAll3PcaSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaSeconds.BackgroundRadius = 0
        Me.lblViewAll3PcaSeconds.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaSeconds.Location = New System.Drawing.Point(68, 0)
        Me.lblViewAll3PcaSeconds.MarginLeftRight = 0
        Me.lblViewAll3PcaSeconds.Name = "lblViewAll3PcaSeconds"
        Me.lblViewAll3PcaSeconds.Size = New System.Drawing.Size(96, 31)
        Me.lblViewAll3PcaSeconds.Text = "00:00:00"
        Me.lblViewAll3PcaSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3PcaSecondsName
        '
        Me.lblViewAll3PcaSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3PcaSecondsName.BackgroundRadius = 0
        Me.lblViewAll3PcaSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3PcaSecondsName.Location = New System.Drawing.Point(1, 0)
        Me.lblViewAll3PcaSecondsName.Name = "lblViewAll3PcaSecondsName"
        Me.lblViewAll3PcaSecondsName.Size = New System.Drawing.Size(76, 31)
        Me.lblViewAll3PcaSecondsName.Text = "Time:"
        '
        'pnlViewAll3Cleaning
        '
        Me.pnlViewAll3Cleaning.Controls.Add(Me.lblViewAll3CleaningSecondsRemaining)
        Me.pnlViewAll3Cleaning.Controls.Add(Me.lblViewAll3CleaningSecondsRemainingName)
        Me.pnlViewAll3Cleaning.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll3Cleaning.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll3Cleaning.Location = New System.Drawing.Point(14, 141)
        Me.pnlViewAll3Cleaning.Name = "pnlViewAll3Cleaning"
        Me.pnlViewAll3Cleaning.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll3CleaningSecondsRemaining
        '
        Me.lblViewAll3CleaningSecondsRemaining.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3CleaningSecondsRemaining.BackgroundRadius = 0
        Me.lblViewAll3CleaningSecondsRemaining.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3CleaningSecondsRemaining.Location = New System.Drawing.Point(209, 61)
        Me.lblViewAll3CleaningSecondsRemaining.Name = "lblViewAll3CleaningSecondsRemaining"
        Me.lblViewAll3CleaningSecondsRemaining.Size = New System.Drawing.Size(136, 46)
        Me.lblViewAll3CleaningSecondsRemaining.Text = "00:00"
        Me.lblViewAll3CleaningSecondsRemaining.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll3CleaningSecondsRemainingName
        '
        Me.lblViewAll3CleaningSecondsRemainingName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3CleaningSecondsRemainingName.BackgroundRadius = 0
        Me.lblViewAll3CleaningSecondsRemainingName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3CleaningSecondsRemainingName.Location = New System.Drawing.Point(28, 61)
        Me.lblViewAll3CleaningSecondsRemainingName.Name = "lblViewAll3CleaningSecondsRemainingName"
        Me.lblViewAll3CleaningSecondsRemainingName.Size = New System.Drawing.Size(191, 46)
        Me.lblViewAll3CleaningSecondsRemainingName.Text = "Time Remaining:"
        '
        'lblViewAll3Test
        '
        Me.lblViewAll3Test.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3Test.BackgroundRadius = 0
        Me.lblViewAll3Test.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll3Test.Location = New System.Drawing.Point(126, 3)
        Me.lblViewAll3Test.MarginTopBottom = 2
        Me.lblViewAll3Test.Name = "lblViewAll3Test"
        Me.lblViewAll3Test.Size = New System.Drawing.Size(271, 40)
        Me.lblViewAll3Test.Text = "Disabled"
        Me.lblViewAll3Test.TextAlignment = EvreRex.Common.Layout.Alignment.Far
        '
        'pnlViewAllCh2
        '
        Me.pnlViewAllCh2.BorderColor = System.Drawing.Color.Black
        Me.pnlViewAllCh2.Controls.Add(Me.pnlViewAll2Occ)
        Me.pnlViewAllCh2.Controls.Add(Me.lblViewAll2Name)
        Me.pnlViewAllCh2.Controls.Add(Me.pnlViewAll2Flow)
        Me.pnlViewAllCh2.Controls.Add(Me.pnlViewAll2Pca)
        Me.pnlViewAllCh2.Controls.Add(Me.pnlViewAll2Cleaning)
        Me.pnlViewAllCh2.Controls.Add(Me.lblViewAll2Test)
        Me.pnlViewAllCh2.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAllCh2.GradientBackground.Color2 = System.Drawing.Color.White
        Me.pnlViewAllCh2.GradientBackground.Color3 = System.Drawing.Color.White
        Me.pnlViewAllCh2.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAllCh2.Location = New System.Drawing.Point(400, 0)
        Me.pnlViewAllCh2.Name = "pnlViewAllCh2"
        Me.pnlViewAllCh2.Size = New System.Drawing.Size(400, 210)
        '
        'pnlViewAll2Occ
        '
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccPeakSeconds)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccPeakSecondsName)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccVolume)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccSeconds)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccPressure)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccPeakPressure)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccVolumeName)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccPeakPressureName)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccSecondsName)
        Me.pnlViewAll2Occ.Controls.Add(Me.lblViewAll2OccPressureName)
        Me.pnlViewAll2Occ.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll2Occ.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll2Occ.Location = New System.Drawing.Point(34, 111)
        Me.pnlViewAll2Occ.Name = "pnlViewAll2Occ"
        Me.pnlViewAll2Occ.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll2OccPeakSeconds
        '
        Me.lblViewAll2OccPeakSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccPeakSeconds.BackgroundRadius = 0
        Me.lblViewAll2OccPeakSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccPeakSeconds.Location = New System.Drawing.Point(165, 101)
        Me.lblViewAll2OccPeakSeconds.Name = "lblViewAll2OccPeakSeconds"
        Me.lblViewAll2OccPeakSeconds.Size = New System.Drawing.Size(159, 33)
        Me.lblViewAll2OccPeakSeconds.Text = "00:00"
        Me.lblViewAll2OccPeakSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2OccPeakSecondsName
        '
        Me.lblViewAll2OccPeakSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccPeakSecondsName.BackgroundRadius = 0
        Me.lblViewAll2OccPeakSecondsName.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccPeakSecondsName.Location = New System.Drawing.Point(15, 102)
        Me.lblViewAll2OccPeakSecondsName.MarginTopBottom = 2
        Me.lblViewAll2OccPeakSecondsName.Name = "lblViewAll2OccPeakSecondsName"
        Me.lblViewAll2OccPeakSecondsName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll2OccPeakSecondsName.Text = "Peak Time:"
        Me.lblViewAll2OccPeakSecondsName.TextAlignment = EvreRex.Common.Layout.Alignment.Near
        '
        'lblViewAll2OccVolume
        '
        Me.lblViewAll2OccVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccVolume.BackgroundRadius = 0
        Me.lblViewAll2OccVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccVolume.Location = New System.Drawing.Point(221, 128)
        Me.lblViewAll2OccVolume.Name = "lblViewAll2OccVolume"
        Me.lblViewAll2OccVolume.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll2OccVolume.Text = "0"
        Me.lblViewAll2OccVolume.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2OccSeconds
        '
        Me.lblViewAll2OccSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccSeconds.BackgroundRadius = 0
        Me.lblViewAll2OccSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccSeconds.Location = New System.Drawing.Point(185, 47)
        Me.lblViewAll2OccSeconds.Name = "lblViewAll2OccSeconds"
        Me.lblViewAll2OccSeconds.Size = New System.Drawing.Size(136, 33)
        Me.lblViewAll2OccSeconds.Text = "00:00"
        Me.lblViewAll2OccSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2OccPressure
        '
        Me.lblViewAll2OccPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccPressure.BackgroundRadius = 0
        Me.lblViewAll2OccPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccPressure.Location = New System.Drawing.Point(221, 18)
        Me.lblViewAll2OccPressure.Name = "lblViewAll2OccPressure"
        Me.lblViewAll2OccPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll2OccPressure.Text = "0"
        Me.lblViewAll2OccPressure.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2OccPeakPressure
        '
        Me.lblViewAll2OccPeakPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccPeakPressure.BackgroundRadius = 0
        Me.lblViewAll2OccPeakPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccPeakPressure.Location = New System.Drawing.Point(221, 74)
        Me.lblViewAll2OccPeakPressure.Name = "lblViewAll2OccPeakPressure"
        Me.lblViewAll2OccPeakPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll2OccPeakPressure.Text = "0"
        Me.lblViewAll2OccPeakPressure.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2OccVolumeName
        '
        Me.lblViewAll2OccVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccVolumeName.BackgroundRadius = 0
        Me.lblViewAll2OccVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccVolumeName.Location = New System.Drawing.Point(15, 128)
        Me.lblViewAll2OccVolumeName.Name = "lblViewAll2OccVolumeName"
        Me.lblViewAll2OccVolumeName.Size = New System.Drawing.Size(163, 33)
        Me.lblViewAll2OccVolumeName.Text = "Bolus Volume:"
        '
        'lblViewAll2OccPeakPressureName
        '
        Me.lblViewAll2OccPeakPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccPeakPressureName.BackgroundRadius = 0
        Me.lblViewAll2OccPeakPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccPeakPressureName.Location = New System.Drawing.Point(15, 74)
        Me.lblViewAll2OccPeakPressureName.MarginTopBottom = 3
        Me.lblViewAll2OccPeakPressureName.Name = "lblViewAll2OccPeakPressureName"
        Me.lblViewAll2OccPeakPressureName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll2OccPeakPressureName.Text = "Peak Pressure:"
        Me.lblViewAll2OccPeakPressureName.TextAlignment = EvreRex.Common.Layout.Alignment.Near
        '
        'lblViewAll2OccSecondsName
        '
        Me.lblViewAll2OccSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccSecondsName.BackgroundRadius = 0
        Me.lblViewAll2OccSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccSecondsName.Location = New System.Drawing.Point(15, 47)
        Me.lblViewAll2OccSecondsName.Name = "lblViewAll2OccSecondsName"
        Me.lblViewAll2OccSecondsName.Size = New System.Drawing.Size(152, 33)
        Me.lblViewAll2OccSecondsName.Text = "Current Time:"
        '
        'lblViewAll2OccPressureName
        '
        Me.lblViewAll2OccPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2OccPressureName.BackgroundRadius = 0
        Me.lblViewAll2OccPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2OccPressureName.Location = New System.Drawing.Point(15, 18)
        Me.lblViewAll2OccPressureName.Name = "lblViewAll2OccPressureName"
        Me.lblViewAll2OccPressureName.Size = New System.Drawing.Size(190, 33)
        Me.lblViewAll2OccPressureName.Text = "Current Pressure:"
        '
        'lblViewAll2Name
        '
        Me.lblViewAll2Name.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2Name.BackgroundRadius = 0
        Me.lblViewAll2Name.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll2Name.Location = New System.Drawing.Point(3, 3)
        Me.lblViewAll2Name.Name = "lblViewAll2Name"
        Me.lblViewAll2Name.Size = New System.Drawing.Size(148, 32)
        Me.lblViewAll2Name.Text = "Channel 2"
        '
        'pnlViewAll2Flow
        '
        Me.pnlViewAll2Flow.Controls.Add(Me.TLabel73)
        Me.pnlViewAll2Flow.Controls.Add(Me.TLabel75)
        Me.pnlViewAll2Flow.Controls.Add(Me.TLabel83)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowInstFlow)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowAvgFlow)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowVolume)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowSeconds)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowInstFlowName)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowAvgFlowName)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowVolumeName)
        Me.pnlViewAll2Flow.Controls.Add(Me.lblViewAll2FlowSecondsName)
        Me.pnlViewAll2Flow.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll2Flow.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll2Flow.Location = New System.Drawing.Point(84, 49)
        Me.pnlViewAll2Flow.Name = "pnlViewAll2Flow"
        Me.pnlViewAll2Flow.Size = New System.Drawing.Size(399, 175)
        '
        'TLabel73
        '
        Me.TLabel73.BackColor = System.Drawing.Color.Transparent
        Me.TLabel73.BackgroundRadius = 0
        Me.TLabel73.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel73.Location = New System.Drawing.Point(312, 123)
        Me.TLabel73.Name = "TLabel73"
        Me.TLabel73.Size = New System.Drawing.Size(85, 31)
        Me.TLabel73.Text = "mL/hr"
        '
        'TLabel75
        '
        Me.TLabel75.BackColor = System.Drawing.Color.Transparent
        Me.TLabel75.BackgroundRadius = 0
        Me.TLabel75.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel75.Location = New System.Drawing.Point(312, 86)
        Me.TLabel75.Name = "TLabel75"
        Me.TLabel75.Size = New System.Drawing.Size(85, 31)
        Me.TLabel75.Text = "mL/hr"
        '
        'TLabel83
        '
        Me.TLabel83.BackColor = System.Drawing.Color.Transparent
        Me.TLabel83.BackgroundRadius = 0
        Me.TLabel83.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel83.Location = New System.Drawing.Point(312, 49)
        Me.TLabel83.Name = "TLabel83"
        Me.TLabel83.Size = New System.Drawing.Size(85, 31)
        Me.TLabel83.Text = "mL"
        '
        'lblViewAll2FlowInstFlow
        '
        Me.lblViewAll2FlowInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowInstFlow.BackgroundRadius = 0
        Me.lblViewAll2FlowInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowInstFlow.Location = New System.Drawing.Point(185, 123)
        Me.lblViewAll2FlowInstFlow.Name = "lblViewAll2FlowInstFlow"
        Me.lblViewAll2FlowInstFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll2FlowInstFlow.Text = "0"
        Me.lblViewAll2FlowInstFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2FlowAvgFlow
        '
        Me.lblViewAll2FlowAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowAvgFlow.BackgroundRadius = 0
        Me.lblViewAll2FlowAvgFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowAvgFlow.Location = New System.Drawing.Point(185, 86)
        Me.lblViewAll2FlowAvgFlow.Name = "lblViewAll2FlowAvgFlow"
        Me.lblViewAll2FlowAvgFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll2FlowAvgFlow.Text = "0"
        Me.lblViewAll2FlowAvgFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2FlowVolume
        '
        Me.lblViewAll2FlowVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowVolume.BackgroundRadius = 0
        Me.lblViewAll2FlowVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowVolume.Location = New System.Drawing.Point(185, 49)
        Me.lblViewAll2FlowVolume.Name = "lblViewAll2FlowVolume"
        Me.lblViewAll2FlowVolume.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll2FlowVolume.Text = "0"
        Me.lblViewAll2FlowVolume.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2FlowSeconds
        '
        Me.lblViewAll2FlowSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowSeconds.BackgroundRadius = 0
        Me.lblViewAll2FlowSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowSeconds.Location = New System.Drawing.Point(98, 12)
        Me.lblViewAll2FlowSeconds.Name = "lblViewAll2FlowSeconds"
        Me.lblViewAll2FlowSeconds.Size = New System.Drawing.Size(208, 31)
        Me.lblViewAll2FlowSeconds.Text = "00:00:00"
        Me.lblViewAll2FlowSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2FlowInstFlowName
        '
        Me.lblViewAll2FlowInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowInstFlowName.BackgroundRadius = 0
        Me.lblViewAll2FlowInstFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowInstFlowName.Location = New System.Drawing.Point(13, 123)
        Me.lblViewAll2FlowInstFlowName.Name = "lblViewAll2FlowInstFlowName"
        Me.lblViewAll2FlowInstFlowName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll2FlowInstFlowName.Text = "Instant Flow:"
        '
        'lblViewAll2FlowAvgFlowName
        '
        Me.lblViewAll2FlowAvgFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowAvgFlowName.BackgroundRadius = 0
        Me.lblViewAll2FlowAvgFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowAvgFlowName.Location = New System.Drawing.Point(13, 86)
        Me.lblViewAll2FlowAvgFlowName.Name = "lblViewAll2FlowAvgFlowName"
        Me.lblViewAll2FlowAvgFlowName.Size = New System.Drawing.Size(170, 31)
        Me.lblViewAll2FlowAvgFlowName.Text = "Average Flow:"
        '
        'lblViewAll2FlowVolumeName
        '
        Me.lblViewAll2FlowVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowVolumeName.BackgroundRadius = 0
        Me.lblViewAll2FlowVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowVolumeName.Location = New System.Drawing.Point(13, 49)
        Me.lblViewAll2FlowVolumeName.Name = "lblViewAll2FlowVolumeName"
        Me.lblViewAll2FlowVolumeName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll2FlowVolumeName.Text = "Volume:"
        '
        'lblViewAll2FlowSecondsName
        '
        Me.lblViewAll2FlowSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2FlowSecondsName.BackgroundRadius = 0
        Me.lblViewAll2FlowSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2FlowSecondsName.Location = New System.Drawing.Point(13, 12)
        Me.lblViewAll2FlowSecondsName.Name = "lblViewAll2FlowSecondsName"
        Me.lblViewAll2FlowSecondsName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll2FlowSecondsName.Text = "Time:"
        '
        'pnlViewAll2Pca
        '
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusDuration)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusVolume)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusFlow)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusDurationName)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusVolumeName)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusFlowName)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusCount)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaBolusCountName)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaInstFlow)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaInstFlowName)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaSeconds)
        Me.pnlViewAll2Pca.Controls.Add(Me.lblViewAll2PcaSecondsName)
        Me.pnlViewAll2Pca.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll2Pca.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll2Pca.Location = New System.Drawing.Point(55, 76)
        Me.pnlViewAll2Pca.Name = "pnlViewAll2Pca"
        Me.pnlViewAll2Pca.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll2PcaBolusDuration
        '
        Me.lblViewAll2PcaBolusDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusDuration.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusDuration.Location = New System.Drawing.Point(259, 137)
        Me.lblViewAll2PcaBolusDuration.Name = "lblViewAll2PcaBolusDuration"
        Me.lblViewAll2PcaBolusDuration.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll2PcaBolusDuration.Text = "0"
        Me.lblViewAll2PcaBolusDuration.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2PcaBolusVolume
        '
        Me.lblViewAll2PcaBolusVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusVolume.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusVolume.Location = New System.Drawing.Point(259, 106)
        Me.lblViewAll2PcaBolusVolume.Name = "lblViewAll2PcaBolusVolume"
        Me.lblViewAll2PcaBolusVolume.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll2PcaBolusVolume.Text = "0"
        Me.lblViewAll2PcaBolusVolume.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2PcaBolusFlow
        '
        Me.lblViewAll2PcaBolusFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusFlow.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusFlow.Location = New System.Drawing.Point(259, 75)
        Me.lblViewAll2PcaBolusFlow.Name = "lblViewAll2PcaBolusFlow"
        Me.lblViewAll2PcaBolusFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll2PcaBolusFlow.Text = "0"
        Me.lblViewAll2PcaBolusFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2PcaBolusDurationName
        '
        Me.lblViewAll2PcaBolusDurationName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusDurationName.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusDurationName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusDurationName.Location = New System.Drawing.Point(6, 137)
        Me.lblViewAll2PcaBolusDurationName.Name = "lblViewAll2PcaBolusDurationName"
        Me.lblViewAll2PcaBolusDurationName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll2PcaBolusDurationName.Text = "Bolus Duration:"
        '
        'lblViewAll2PcaBolusVolumeName
        '
        Me.lblViewAll2PcaBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusVolumeName.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusVolumeName.Location = New System.Drawing.Point(6, 106)
        Me.lblViewAll2PcaBolusVolumeName.Name = "lblViewAll2PcaBolusVolumeName"
        Me.lblViewAll2PcaBolusVolumeName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll2PcaBolusVolumeName.Text = "Bolus Volume (mL):"
        '
        'lblViewAll2PcaBolusFlowName
        '
        Me.lblViewAll2PcaBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusFlowName.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusFlowName.Location = New System.Drawing.Point(6, 75)
        Me.lblViewAll2PcaBolusFlowName.Name = "lblViewAll2PcaBolusFlowName"
        Me.lblViewAll2PcaBolusFlowName.Size = New System.Drawing.Size(282, 31)
        Me.lblViewAll2PcaBolusFlowName.Text = "Bolus Flow (mL/hr):"
        '
        'lblViewAll2PcaBolusCount
        '
        Me.lblViewAll2PcaBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusCount.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusCount.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusCount.Location = New System.Drawing.Point(259, 44)
        Me.lblViewAll2PcaBolusCount.Name = "lblViewAll2PcaBolusCount"
        Me.lblViewAll2PcaBolusCount.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll2PcaBolusCount.Text = "0"
        Me.lblViewAll2PcaBolusCount.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2PcaBolusCountName
        '
        Me.lblViewAll2PcaBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaBolusCountName.BackgroundRadius = 0
        Me.lblViewAll2PcaBolusCountName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaBolusCountName.Location = New System.Drawing.Point(6, 44)
        Me.lblViewAll2PcaBolusCountName.Name = "lblViewAll2PcaBolusCountName"
        Me.lblViewAll2PcaBolusCountName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll2PcaBolusCountName.Text = "Bolus Count:"
        '
        'lblViewAll2PcaInstFlow
        '
        Me.lblViewAll2PcaInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaInstFlow.BackgroundRadius = 0
        Me.lblViewAll2PcaInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaInstFlow.Location = New System.Drawing.Point(299, 0)
        Me.lblViewAll2PcaInstFlow.Name = "lblViewAll2PcaInstFlow"
        Me.lblViewAll2PcaInstFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll2PcaInstFlow.Text = "0"
        Me.lblViewAll2PcaInstFlow.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2PcaInstFlowName
        '
        Me.lblViewAll2PcaInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaInstFlowName.BackgroundRadius = 0
        Me.lblViewAll2PcaInstFlowName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaInstFlowName.Location = New System.Drawing.Point(170, 0)
        Me.lblViewAll2PcaInstFlowName.Name = "lblViewAll2PcaInstFlowName"
        Me.lblViewAll2PcaInstFlowName.Size = New System.Drawing.Size(141, 31)
        Me.lblViewAll2PcaInstFlowName.Text = "Inst. Flow:"
        '
        'lblViewAll2PcaSeconds
        '
        Me.lblViewAll2PcaSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaSeconds.BackgroundRadius = 0
        Me.lblViewAll2PcaSeconds.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaSeconds.Location = New System.Drawing.Point(68, 0)
        Me.lblViewAll2PcaSeconds.MarginLeftRight = 0
        Me.lblViewAll2PcaSeconds.Name = "lblViewAll2PcaSeconds"
        Me.lblViewAll2PcaSeconds.Size = New System.Drawing.Size(96, 31)
        Me.lblViewAll2PcaSeconds.Text = "00:00:00"
        Me.lblViewAll2PcaSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.Center
        '
        'lblViewAll2PcaSecondsName
        '
        Me.lblViewAll2PcaSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2PcaSecondsName.BackgroundRadius = 0
        Me.lblViewAll2PcaSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2PcaSecondsName.Location = New System.Drawing.Point(1, 0)
        Me.lblViewAll2PcaSecondsName.Name = "lblViewAll2PcaSecondsName"
        Me.lblViewAll2PcaSecondsName.Size = New System.Drawing.Size(76, 31)
        Me.lblViewAll2PcaSecondsName.Text = "Time:"
        '
        'pnlViewAll2Cleaning
        '
        Me.pnlViewAll2Cleaning.Controls.Add(Me.lblViewAll2CleaningSecondsRemaining)
        Me.pnlViewAll2Cleaning.Controls.Add(Me.lblViewAll2CleaningSecondsRemainingName)
        Me.pnlViewAll2Cleaning.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll2Cleaning.GradientBackground.Color4 = System.Drawing.Color.White
    End Sub

End Class
