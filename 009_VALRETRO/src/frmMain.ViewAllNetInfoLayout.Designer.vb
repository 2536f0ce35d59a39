Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        'pnlViewAll2Cleaning
        '
        Me.pnlViewAll2Cleaning.Location = New System.Drawing.Point(10, 135)
        Me.pnlViewAll2Cleaning.Name = "pnlViewAll2Cleaning"
        Me.pnlViewAll2Cleaning.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll2CleaningSecondsRemaining
        '
        Me.lblViewAll2CleaningSecondsRemaining.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2CleaningSecondsRemaining.BackgroundRadius = 0
        Me.lblViewAll2CleaningSecondsRemaining.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2CleaningSecondsRemaining.Location = New System.Drawing.Point(209, 61)
        Me.lblViewAll2CleaningSecondsRemaining.Name = "lblViewAll2CleaningSecondsRemaining"
        Me.lblViewAll2CleaningSecondsRemaining.Size = New System.Drawing.Size(136, 46)
        Me.lblViewAll2CleaningSecondsRemaining.Text = "00:00"
        Me.lblViewAll2CleaningSecondsRemaining.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll2CleaningSecondsRemainingName
        '
        Me.lblViewAll2CleaningSecondsRemainingName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2CleaningSecondsRemainingName.BackgroundRadius = 0
        Me.lblViewAll2CleaningSecondsRemainingName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll2CleaningSecondsRemainingName.Location = New System.Drawing.Point(28, 61)
        Me.lblViewAll2CleaningSecondsRemainingName.Name = "lblViewAll2CleaningSecondsRemainingName"
        Me.lblViewAll2CleaningSecondsRemainingName.Size = New System.Drawing.Size(191, 46)
        Me.lblViewAll2CleaningSecondsRemainingName.Text = "Time Remaining:"
        '
        'lblViewAll2Test
        '
        Me.lblViewAll2Test.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll2Test.BackgroundRadius = 0
        Me.lblViewAll2Test.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll2Test.Location = New System.Drawing.Point(126, 3)
        Me.lblViewAll2Test.MarginTopBottom = 2
        Me.lblViewAll2Test.Name = "lblViewAll2Test"
        Me.lblViewAll2Test.Size = New System.Drawing.Size(271, 40)
        Me.lblViewAll2Test.Text = "Disabled"
        Me.lblViewAll2Test.TextAlignment = CType(2, EvreRex.Common.Layout.Alignment)
        '
        'pnlViewAllCh1
        '
        Me.pnlViewAllCh1.BorderColor = System.Drawing.Color.Black
        Me.pnlViewAllCh1.Controls.Add(Me.lblViewAll1Name)
        Me.pnlViewAllCh1.Controls.Add(Me.pnlViewAll1Occ)
        Me.pnlViewAllCh1.Controls.Add(Me.pnlViewAll1Flow)
        Me.pnlViewAllCh1.Controls.Add(Me.pnlViewAll1Cleaning)
        Me.pnlViewAllCh1.Controls.Add(Me.pnlViewAll1Pca)
        Me.pnlViewAllCh1.Controls.Add(Me.lblViewAll1Test)
        Me.pnlViewAllCh1.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAllCh1.GradientBackground.Color2 = System.Drawing.Color.White
        Me.pnlViewAllCh1.GradientBackground.Color3 = System.Drawing.Color.White
        Me.pnlViewAllCh1.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAllCh1.Location = New System.Drawing.Point(0, 0)
        Me.pnlViewAllCh1.Name = "pnlViewAllCh1"
        Me.pnlViewAllCh1.Size = New System.Drawing.Size(400, 210)
        '
        'lblViewAll1Name
        '
        Me.lblViewAll1Name.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1Name.BackgroundRadius = 0
        Me.lblViewAll1Name.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll1Name.Location = New System.Drawing.Point(3, 3)
        Me.lblViewAll1Name.Name = "lblViewAll1Name"
        Me.lblViewAll1Name.Size = New System.Drawing.Size(148, 32)
        Me.lblViewAll1Name.Text = "Channel 1"
        '
        'pnlViewAll1Occ
        '
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccPeakSeconds)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccPeakSecondsName)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccPeakPressureName)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccVolume)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccSeconds)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccPressure)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccPeakPressure)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccVolumeName)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccSecondsName)
        Me.pnlViewAll1Occ.Controls.Add(Me.lblViewAll1OccPressureName)
        Me.pnlViewAll1Occ.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll1Occ.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll1Occ.Location = New System.Drawing.Point(42, 122)
        Me.pnlViewAll1Occ.Name = "pnlViewAll1Occ"
        Me.pnlViewAll1Occ.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll1OccPeakSeconds
        '
        Me.lblViewAll1OccPeakSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccPeakSeconds.BackgroundRadius = 0
        Me.lblViewAll1OccPeakSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccPeakSeconds.Location = New System.Drawing.Point(165, 101)
        Me.lblViewAll1OccPeakSeconds.Name = "lblViewAll1OccPeakSeconds"
        Me.lblViewAll1OccPeakSeconds.Size = New System.Drawing.Size(159, 33)
        Me.lblViewAll1OccPeakSeconds.Text = "00:00"
        Me.lblViewAll1OccPeakSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccPeakSecondsName
        '
        Me.lblViewAll1OccPeakSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccPeakSecondsName.BackgroundRadius = 0
        Me.lblViewAll1OccPeakSecondsName.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccPeakSecondsName.Location = New System.Drawing.Point(15, 102)
        Me.lblViewAll1OccPeakSecondsName.MarginTopBottom = 2
        Me.lblViewAll1OccPeakSecondsName.Name = "lblViewAll1OccPeakSecondsName"
        Me.lblViewAll1OccPeakSecondsName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll1OccPeakSecondsName.Text = "Peak Time:"
        Me.lblViewAll1OccPeakSecondsName.TextAlignment = CType(0, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccPeakPressureName
        '
        Me.lblViewAll1OccPeakPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccPeakPressureName.BackgroundRadius = 0
        Me.lblViewAll1OccPeakPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccPeakPressureName.Location = New System.Drawing.Point(15, 74)
        Me.lblViewAll1OccPeakPressureName.MarginTopBottom = 3
        Me.lblViewAll1OccPeakPressureName.Name = "lblViewAll1OccPeakPressureName"
        Me.lblViewAll1OccPeakPressureName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll1OccPeakPressureName.Text = "Peak Pressure:"
        Me.lblViewAll1OccPeakPressureName.TextAlignment = CType(0, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccVolume
        '
        Me.lblViewAll1OccVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccVolume.BackgroundRadius = 0
        Me.lblViewAll1OccVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccVolume.Location = New System.Drawing.Point(221, 128)
        Me.lblViewAll1OccVolume.Name = "lblViewAll1OccVolume"
        Me.lblViewAll1OccVolume.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll1OccVolume.Text = "0"
        Me.lblViewAll1OccVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccSeconds
        '
        Me.lblViewAll1OccSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccSeconds.BackgroundRadius = 0
        Me.lblViewAll1OccSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccSeconds.Location = New System.Drawing.Point(185, 47)
        Me.lblViewAll1OccSeconds.Name = "lblViewAll1OccSeconds"
        Me.lblViewAll1OccSeconds.Size = New System.Drawing.Size(136, 33)
        Me.lblViewAll1OccSeconds.Text = "00:00"
        Me.lblViewAll1OccSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccPressure
        '
        Me.lblViewAll1OccPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccPressure.BackgroundRadius = 0
        Me.lblViewAll1OccPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccPressure.Location = New System.Drawing.Point(221, 18)
        Me.lblViewAll1OccPressure.Name = "lblViewAll1OccPressure"
        Me.lblViewAll1OccPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll1OccPressure.Text = "0"
        Me.lblViewAll1OccPressure.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccPeakPressure
        '
        Me.lblViewAll1OccPeakPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccPeakPressure.BackgroundRadius = 0
        Me.lblViewAll1OccPeakPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccPeakPressure.Location = New System.Drawing.Point(221, 74)
        Me.lblViewAll1OccPeakPressure.Name = "lblViewAll1OccPeakPressure"
        Me.lblViewAll1OccPeakPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll1OccPeakPressure.Text = "0"
        Me.lblViewAll1OccPeakPressure.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1OccVolumeName
        '
        Me.lblViewAll1OccVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccVolumeName.BackgroundRadius = 0
        Me.lblViewAll1OccVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccVolumeName.Location = New System.Drawing.Point(15, 128)
        Me.lblViewAll1OccVolumeName.Name = "lblViewAll1OccVolumeName"
        Me.lblViewAll1OccVolumeName.Size = New System.Drawing.Size(190, 33)
        Me.lblViewAll1OccVolumeName.Text = "Bolus Volume:"
        '
        'lblViewAll1OccSecondsName
        '
        Me.lblViewAll1OccSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccSecondsName.BackgroundRadius = 0
        Me.lblViewAll1OccSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccSecondsName.Location = New System.Drawing.Point(15, 47)
        Me.lblViewAll1OccSecondsName.Name = "lblViewAll1OccSecondsName"
        Me.lblViewAll1OccSecondsName.Size = New System.Drawing.Size(190, 33)
        Me.lblViewAll1OccSecondsName.Text = "Current Time:"
        '
        'lblViewAll1OccPressureName
        '
        Me.lblViewAll1OccPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1OccPressureName.BackgroundRadius = 0
        Me.lblViewAll1OccPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1OccPressureName.Location = New System.Drawing.Point(15, 18)
        Me.lblViewAll1OccPressureName.Name = "lblViewAll1OccPressureName"
        Me.lblViewAll1OccPressureName.Size = New System.Drawing.Size(190, 33)
        Me.lblViewAll1OccPressureName.Text = "Current Pressure:"
        '
        'pnlViewAll1Flow
        '
        Me.pnlViewAll1Flow.Controls.Add(Me.TLabel125)
        Me.pnlViewAll1Flow.Controls.Add(Me.TLabel127)
        Me.pnlViewAll1Flow.Controls.Add(Me.TLabel128)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowInstFlow)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowAvgFlow)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowVolume)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowSeconds)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowInstFlowName)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowAvgFlowName)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowVolumeName)
        Me.pnlViewAll1Flow.Controls.Add(Me.lblViewAll1FlowSecondsName)
        Me.pnlViewAll1Flow.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll1Flow.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll1Flow.Location = New System.Drawing.Point(118, 68)
        Me.pnlViewAll1Flow.Name = "pnlViewAll1Flow"
        Me.pnlViewAll1Flow.Size = New System.Drawing.Size(399, 175)
        '
        'TLabel125
        '
        Me.TLabel125.BackColor = System.Drawing.Color.Transparent
        Me.TLabel125.BackgroundRadius = 0
        Me.TLabel125.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel125.Location = New System.Drawing.Point(312, 123)
        Me.TLabel125.Name = "TLabel125"
        Me.TLabel125.Size = New System.Drawing.Size(85, 31)
        Me.TLabel125.Text = "mL/hr"
        '
        'TLabel127
        '
        Me.TLabel127.BackColor = System.Drawing.Color.Transparent
        Me.TLabel127.BackgroundRadius = 0
        Me.TLabel127.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel127.Location = New System.Drawing.Point(312, 86)
        Me.TLabel127.Name = "TLabel127"
        Me.TLabel127.Size = New System.Drawing.Size(85, 31)
        Me.TLabel127.Text = "mL/hr"
        '
        'TLabel128
        '
        Me.TLabel128.BackColor = System.Drawing.Color.Transparent
        Me.TLabel128.BackgroundRadius = 0
        Me.TLabel128.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel128.Location = New System.Drawing.Point(312, 49)
        Me.TLabel128.Name = "TLabel128"
        Me.TLabel128.Size = New System.Drawing.Size(85, 31)
        Me.TLabel128.Text = "mL"
        '
        'lblViewAll1FlowInstFlow
        '
        Me.lblViewAll1FlowInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowInstFlow.BackgroundRadius = 0
        Me.lblViewAll1FlowInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowInstFlow.Location = New System.Drawing.Point(185, 123)
        Me.lblViewAll1FlowInstFlow.Name = "lblViewAll1FlowInstFlow"
        Me.lblViewAll1FlowInstFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll1FlowInstFlow.Text = "0"
        Me.lblViewAll1FlowInstFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1FlowAvgFlow
        '
        Me.lblViewAll1FlowAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowAvgFlow.BackgroundRadius = 0
        Me.lblViewAll1FlowAvgFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowAvgFlow.Location = New System.Drawing.Point(185, 86)
        Me.lblViewAll1FlowAvgFlow.Name = "lblViewAll1FlowAvgFlow"
        Me.lblViewAll1FlowAvgFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll1FlowAvgFlow.Text = "0"
        Me.lblViewAll1FlowAvgFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1FlowVolume
        '
        Me.lblViewAll1FlowVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowVolume.BackgroundRadius = 0
        Me.lblViewAll1FlowVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowVolume.Location = New System.Drawing.Point(185, 49)
        Me.lblViewAll1FlowVolume.Name = "lblViewAll1FlowVolume"
        Me.lblViewAll1FlowVolume.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll1FlowVolume.Text = "0"
        Me.lblViewAll1FlowVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1FlowSeconds
        '
        Me.lblViewAll1FlowSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowSeconds.BackgroundRadius = 0
        Me.lblViewAll1FlowSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowSeconds.Location = New System.Drawing.Point(89, 12)
        Me.lblViewAll1FlowSeconds.Name = "lblViewAll1FlowSeconds"
        Me.lblViewAll1FlowSeconds.Size = New System.Drawing.Size(217, 31)
        Me.lblViewAll1FlowSeconds.Text = "00:00:00"
        Me.lblViewAll1FlowSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1FlowInstFlowName
        '
        Me.lblViewAll1FlowInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowInstFlowName.BackgroundRadius = 0
        Me.lblViewAll1FlowInstFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowInstFlowName.Location = New System.Drawing.Point(13, 123)
        Me.lblViewAll1FlowInstFlowName.Name = "lblViewAll1FlowInstFlowName"
        Me.lblViewAll1FlowInstFlowName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll1FlowInstFlowName.Text = "Instant Flow:"
        '
        'lblViewAll1FlowAvgFlowName
        '
        Me.lblViewAll1FlowAvgFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowAvgFlowName.BackgroundRadius = 0
        Me.lblViewAll1FlowAvgFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowAvgFlowName.Location = New System.Drawing.Point(13, 86)
        Me.lblViewAll1FlowAvgFlowName.Name = "lblViewAll1FlowAvgFlowName"
        Me.lblViewAll1FlowAvgFlowName.Size = New System.Drawing.Size(170, 31)
        Me.lblViewAll1FlowAvgFlowName.Text = "Average Flow:"
        '
        'lblViewAll1FlowVolumeName
        '
        Me.lblViewAll1FlowVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowVolumeName.BackgroundRadius = 0
        Me.lblViewAll1FlowVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowVolumeName.Location = New System.Drawing.Point(13, 49)
        Me.lblViewAll1FlowVolumeName.Name = "lblViewAll1FlowVolumeName"
        Me.lblViewAll1FlowVolumeName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll1FlowVolumeName.Text = "Volume:"
        '
        'lblViewAll1FlowSecondsName
        '
        Me.lblViewAll1FlowSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1FlowSecondsName.BackgroundRadius = 0
        Me.lblViewAll1FlowSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1FlowSecondsName.Location = New System.Drawing.Point(13, 12)
        Me.lblViewAll1FlowSecondsName.Name = "lblViewAll1FlowSecondsName"
        Me.lblViewAll1FlowSecondsName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll1FlowSecondsName.Text = "Time:"
        '
        'pnlViewAll1Cleaning
        '
        Me.pnlViewAll1Cleaning.Controls.Add(Me.lblViewAll1CleaningSecondsRemaining)
        Me.pnlViewAll1Cleaning.Controls.Add(Me.lblViewAll1CleaningSecondsRemainingName)
        Me.pnlViewAll1Cleaning.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll1Cleaning.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll1Cleaning.Location = New System.Drawing.Point(14, 163)
        Me.pnlViewAll1Cleaning.Name = "pnlViewAll1Cleaning"
        Me.pnlViewAll1Cleaning.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll1CleaningSecondsRemaining
        '
        Me.lblViewAll1CleaningSecondsRemaining.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1CleaningSecondsRemaining.BackgroundRadius = 0
        Me.lblViewAll1CleaningSecondsRemaining.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1CleaningSecondsRemaining.Location = New System.Drawing.Point(209, 61)
        Me.lblViewAll1CleaningSecondsRemaining.Name = "lblViewAll1CleaningSecondsRemaining"
        Me.lblViewAll1CleaningSecondsRemaining.Size = New System.Drawing.Size(136, 46)
        Me.lblViewAll1CleaningSecondsRemaining.Text = "00:00"
        Me.lblViewAll1CleaningSecondsRemaining.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1CleaningSecondsRemainingName
        '
        Me.lblViewAll1CleaningSecondsRemainingName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1CleaningSecondsRemainingName.BackgroundRadius = 0
        Me.lblViewAll1CleaningSecondsRemainingName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1CleaningSecondsRemainingName.Location = New System.Drawing.Point(28, 61)
        Me.lblViewAll1CleaningSecondsRemainingName.Name = "lblViewAll1CleaningSecondsRemainingName"
        Me.lblViewAll1CleaningSecondsRemainingName.Size = New System.Drawing.Size(191, 46)
        Me.lblViewAll1CleaningSecondsRemainingName.Text = "Time Remaining:"
        '
        'pnlViewAll1Pca
        '
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusDuration)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusVolume)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusFlow)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusDurationName)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusVolumeName)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusFlowName)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusCount)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaBolusCountName)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaInstFlow)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaInstFlowName)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaSeconds)
        Me.pnlViewAll1Pca.Controls.Add(Me.lblViewAll1PcaSecondsName)
        Me.pnlViewAll1Pca.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll1Pca.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll1Pca.Location = New System.Drawing.Point(79, 96)
        Me.pnlViewAll1Pca.Name = "pnlViewAll1Pca"
        Me.pnlViewAll1Pca.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll1PcaBolusDuration
        '
        Me.lblViewAll1PcaBolusDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusDuration.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusDuration.Location = New System.Drawing.Point(259, 137)
        Me.lblViewAll1PcaBolusDuration.Name = "lblViewAll1PcaBolusDuration"
        Me.lblViewAll1PcaBolusDuration.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll1PcaBolusDuration.Text = "0"
        Me.lblViewAll1PcaBolusDuration.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1PcaBolusVolume
        '
        Me.lblViewAll1PcaBolusVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusVolume.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusVolume.Location = New System.Drawing.Point(259, 106)
        Me.lblViewAll1PcaBolusVolume.Name = "lblViewAll1PcaBolusVolume"
        Me.lblViewAll1PcaBolusVolume.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll1PcaBolusVolume.Text = "0"
        Me.lblViewAll1PcaBolusVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1PcaBolusFlow
        '
        Me.lblViewAll1PcaBolusFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusFlow.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusFlow.Location = New System.Drawing.Point(259, 75)
        Me.lblViewAll1PcaBolusFlow.Name = "lblViewAll1PcaBolusFlow"
        Me.lblViewAll1PcaBolusFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll1PcaBolusFlow.Text = "0"
        Me.lblViewAll1PcaBolusFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1PcaBolusDurationName
        '
        Me.lblViewAll1PcaBolusDurationName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusDurationName.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusDurationName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusDurationName.Location = New System.Drawing.Point(6, 137)
        Me.lblViewAll1PcaBolusDurationName.Name = "lblViewAll1PcaBolusDurationName"
        Me.lblViewAll1PcaBolusDurationName.Size = New System.Drawing.Size(247, 31)
        Me.lblViewAll1PcaBolusDurationName.Text = "Bolus Duration:"
        '
        'lblViewAll1PcaBolusVolumeName
        '
        Me.lblViewAll1PcaBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusVolumeName.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusVolumeName.Location = New System.Drawing.Point(6, 106)
        Me.lblViewAll1PcaBolusVolumeName.Name = "lblViewAll1PcaBolusVolumeName"
        Me.lblViewAll1PcaBolusVolumeName.Size = New System.Drawing.Size(247, 31)
        Me.lblViewAll1PcaBolusVolumeName.Text = "Bolus Volume (mL):"
        '
        'lblViewAll1PcaBolusFlowName
        '
        Me.lblViewAll1PcaBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusFlowName.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusFlowName.Location = New System.Drawing.Point(6, 75)
        Me.lblViewAll1PcaBolusFlowName.Name = "lblViewAll1PcaBolusFlowName"
        Me.lblViewAll1PcaBolusFlowName.Size = New System.Drawing.Size(282, 31)
        Me.lblViewAll1PcaBolusFlowName.Text = "Bolus Flow (mL/hr):"
        '
        'lblViewAll1PcaBolusCount
        '
        Me.lblViewAll1PcaBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusCount.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusCount.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusCount.Location = New System.Drawing.Point(259, 44)
        Me.lblViewAll1PcaBolusCount.Name = "lblViewAll1PcaBolusCount"
        Me.lblViewAll1PcaBolusCount.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll1PcaBolusCount.Text = "0"
        Me.lblViewAll1PcaBolusCount.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1PcaBolusCountName
        '
        Me.lblViewAll1PcaBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaBolusCountName.BackgroundRadius = 0
        Me.lblViewAll1PcaBolusCountName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaBolusCountName.Location = New System.Drawing.Point(6, 44)
        Me.lblViewAll1PcaBolusCountName.Name = "lblViewAll1PcaBolusCountName"
        Me.lblViewAll1PcaBolusCountName.Size = New System.Drawing.Size(247, 31)
        Me.lblViewAll1PcaBolusCountName.Text = "Bolus Count:"
        '
        'lblViewAll1PcaInstFlow
        '
        Me.lblViewAll1PcaInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaInstFlow.BackgroundRadius = 0
        Me.lblViewAll1PcaInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaInstFlow.Location = New System.Drawing.Point(299, 0)
        Me.lblViewAll1PcaInstFlow.Name = "lblViewAll1PcaInstFlow"
        Me.lblViewAll1PcaInstFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll1PcaInstFlow.Text = "0"
        Me.lblViewAll1PcaInstFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1PcaInstFlowName
        '
        Me.lblViewAll1PcaInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaInstFlowName.BackgroundRadius = 0
        Me.lblViewAll1PcaInstFlowName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaInstFlowName.Location = New System.Drawing.Point(170, 0)
        Me.lblViewAll1PcaInstFlowName.Name = "lblViewAll1PcaInstFlowName"
        Me.lblViewAll1PcaInstFlowName.Size = New System.Drawing.Size(141, 31)
        Me.lblViewAll1PcaInstFlowName.Text = "Inst. Flow:"
        '
        'lblViewAll1PcaSeconds
        '
        Me.lblViewAll1PcaSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaSeconds.BackgroundRadius = 0
        Me.lblViewAll1PcaSeconds.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaSeconds.Location = New System.Drawing.Point(68, 0)
        Me.lblViewAll1PcaSeconds.MarginLeftRight = 0
        Me.lblViewAll1PcaSeconds.Name = "lblViewAll1PcaSeconds"
        Me.lblViewAll1PcaSeconds.Size = New System.Drawing.Size(96, 31)
        Me.lblViewAll1PcaSeconds.Text = "00:00:00"
        Me.lblViewAll1PcaSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll1PcaSecondsName
        '
        Me.lblViewAll1PcaSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1PcaSecondsName.BackgroundRadius = 0
        Me.lblViewAll1PcaSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll1PcaSecondsName.Location = New System.Drawing.Point(1, 0)
        Me.lblViewAll1PcaSecondsName.Name = "lblViewAll1PcaSecondsName"
        Me.lblViewAll1PcaSecondsName.Size = New System.Drawing.Size(76, 31)
        Me.lblViewAll1PcaSecondsName.Text = "Time:"
        '
        'lblViewAll1Test
        '
        Me.lblViewAll1Test.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll1Test.BackgroundRadius = 0
        Me.lblViewAll1Test.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll1Test.Location = New System.Drawing.Point(126, 3)
        Me.lblViewAll1Test.MarginTopBottom = 2
        Me.lblViewAll1Test.Name = "lblViewAll1Test"
        Me.lblViewAll1Test.Size = New System.Drawing.Size(271, 40)
        Me.lblViewAll1Test.Text = "Disabled"
        Me.lblViewAll1Test.TextAlignment = CType(2, EvreRex.Common.Layout.Alignment)
        '
        'tbSystemTools
        '
        Me.tbSystemTools.BackColor = System.Drawing.Color.DarkRed
        Me.tbSystemTools.Controls.Add(Me.pnlSettingsTab)
        Me.tbSystemTools.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.tbSystemTools.ForeColor = System.Drawing.Color.White
        Me.tbSystemTools.Name = "tbSystemTools"
        Me.tbSystemTools.TabIndex = 6
        Me.tbSystemTools.Text = "System Tools"
        Me.tbSystemTools.Title = "System Tools"
        Me.tbSystemTools.TitleAlignment = CType(4, EvreRex.Common.Layout.Alignment)
        '
        'pnlSettingsTab
        '
        Me.pnlSettingsTab.Controls.Add(Me.TVistaButton1)
        Me.pnlSettingsTab.Controls.Add(Me.pnlNetInfo)
        Me.pnlSettingsTab.Controls.Add(Me.pnlSettingsSystemSetup)
        Me.pnlSettingsTab.Controls.Add(Me.pnlSettingsSystemMaintenance)
        Me.pnlSettingsTab.Controls.Add(Me.pnlSettings3)
        Me.pnlSettingsTab.Controls.Add(Me.pnlSettings2)
        Me.pnlSettingsTab.Controls.Add(Me.pnlSettings1)
        Me.pnlSettingsTab.Location = New System.Drawing.Point(0, 0)
        Me.pnlSettingsTab.Name = "pnlSettingsTab"
        Me.pnlSettingsTab.Size = New System.Drawing.Size(800, 420)
        '
        'TVistaButton1
        '
        Me.TVistaButton1.BackColor = System.Drawing.Color.Transparent
        Me.TVistaButton1.ForeColor = System.Drawing.Color.White
        Me.TVistaButton1.Location = New System.Drawing.Point(720, 11)
        Me.TVistaButton1.Name = "TVistaButton1"
        Me.TVistaButton1.Size = New System.Drawing.Size(50, 34)
        Me.TVistaButton1.TabIndex = 6
        Me.TVistaButton1.Text = "Exit"
        Me.TVistaButton1.Visible = False
        '
        'pnlNetInfo
        '
        Me.pnlNetInfo.Controls.Add(Me.cboDhcp)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoAddressTypeName)
        Me.pnlNetInfo.Controls.Add(Me.cmdNetInfoRenew)
        Me.pnlNetInfo.Controls.Add(Me.cmdNetInfoCancel)
        Me.pnlNetInfo.Controls.Add(Me.cmdNetInfoOk)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoNetworkName)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoMacAddress)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoDefaultGateway)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoSubnetMask)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoIpAddress)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoNetworkNameName)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoMacAddressName)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoDefaultGatewayName)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoSubnetMaskName)
        Me.pnlNetInfo.Controls.Add(Me.lblNetInfoIpAddressName)
        Me.pnlNetInfo.Controls.Add(Me.lblNetworkSettingsName)
        Me.pnlNetInfo.Controls.Add(Me.cmdNetInfoBack)
        Me.pnlNetInfo.Location = New System.Drawing.Point(57, 40)
        Me.pnlNetInfo.Name = "pnlNetInfo"
        Me.pnlNetInfo.Size = New System.Drawing.Size(800, 420)
        '
        'cboDhcp
        '
        Me.cboDhcp.BackColor = System.Drawing.Color.Empty
        Me.cboDhcp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDhcp.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.cboDhcp.FontInList = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.cboDhcp.Items = New String() {"Static", "DHCP"}
        Me.cboDhcp.Location = New System.Drawing.Point(481, 81)
        Me.cboDhcp.Name = "cboDhcp"
        Me.cboDhcp.Size = New System.Drawing.Size(214, 35)
        Me.cboDhcp.TabIndex = 37
        '
        'lblNetInfoAddressTypeName
        '
        Me.lblNetInfoAddressTypeName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoAddressTypeName.BackgroundRadius = 0
        Me.lblNetInfoAddressTypeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoAddressTypeName.Location = New System.Drawing.Point(91, 81)
        Me.lblNetInfoAddressTypeName.Name = "lblNetInfoAddressTypeName"
        Me.lblNetInfoAddressTypeName.Size = New System.Drawing.Size(214, 35)
        Me.lblNetInfoAddressTypeName.Text = "Address Type:"
        '
        'cmdNetInfoRenew
        '
        Me.cmdNetInfoRenew.BackColor = System.Drawing.Color.Transparent
        Me.cmdNetInfoRenew.ForeColor = System.Drawing.Color.White
        Me.cmdNetInfoRenew.Location = New System.Drawing.Point(326, 357)
        Me.cmdNetInfoRenew.Name = "cmdNetInfoRenew"
        Me.cmdNetInfoRenew.Size = New System.Drawing.Size(120, 55)
        Me.cmdNetInfoRenew.TabIndex = 32
        Me.cmdNetInfoRenew.Text = "Renew DHCP"
        '
        'cmdNetInfoCancel
        '
        Me.cmdNetInfoCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdNetInfoCancel.ForeColor = System.Drawing.Color.White
        Me.cmdNetInfoCancel.Location = New System.Drawing.Point(575, 357)
        Me.cmdNetInfoCancel.Name = "cmdNetInfoCancel"
        Me.cmdNetInfoCancel.Size = New System.Drawing.Size(120, 55)
        Me.cmdNetInfoCancel.TabIndex = 31
        Me.cmdNetInfoCancel.Text = "Cancel"
        '
        'cmdNetInfoOk
        '
        Me.cmdNetInfoOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdNetInfoOk.ForeColor = System.Drawing.Color.White
        Me.cmdNetInfoOk.Location = New System.Drawing.Point(91, 357)
        Me.cmdNetInfoOk.Name = "cmdNetInfoOk"
        Me.cmdNetInfoOk.Size = New System.Drawing.Size(120, 55)
        Me.cmdNetInfoOk.TabIndex = 30
        Me.cmdNetInfoOk.Text = "Ok"
        '
        'lblNetInfoNetworkName
        '
        Me.lblNetInfoNetworkName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoNetworkName.BackgroundRadius = 0
        Me.lblNetInfoNetworkName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoNetworkName.Location = New System.Drawing.Point(447, 294)
        Me.lblNetInfoNetworkName.Name = "lblNetInfoNetworkName"
        Me.lblNetInfoNetworkName.Size = New System.Drawing.Size(248, 37)
        Me.lblNetInfoNetworkName.Text = "VALRETRO_"
        Me.lblNetInfoNetworkName.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblNetInfoMacAddress
        '
        Me.lblNetInfoMacAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoMacAddress.BackgroundRadius = 0
        Me.lblNetInfoMacAddress.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoMacAddress.Location = New System.Drawing.Point(447, 251)
        Me.lblNetInfoMacAddress.Name = "lblNetInfoMacAddress"
        Me.lblNetInfoMacAddress.Size = New System.Drawing.Size(248, 35)
        Me.lblNetInfoMacAddress.Text = "00:00:00:00:00:00"
        Me.lblNetInfoMacAddress.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblNetInfoDefaultGateway
        '
        Me.lblNetInfoDefaultGateway.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoDefaultGateway.BackgroundRadius = 0
        Me.lblNetInfoDefaultGateway.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoDefaultGateway.Location = New System.Drawing.Point(447, 208)
        Me.lblNetInfoDefaultGateway.Name = "lblNetInfoDefaultGateway"
        Me.lblNetInfoDefaultGateway.Size = New System.Drawing.Size(248, 35)
        Me.lblNetInfoDefaultGateway.Text = "0.0.0.0"
        Me.lblNetInfoDefaultGateway.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblNetInfoSubnetMask
        '
        Me.lblNetInfoSubnetMask.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoSubnetMask.BackgroundRadius = 0
        Me.lblNetInfoSubnetMask.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoSubnetMask.Location = New System.Drawing.Point(447, 165)
        Me.lblNetInfoSubnetMask.Name = "lblNetInfoSubnetMask"
        Me.lblNetInfoSubnetMask.Size = New System.Drawing.Size(248, 35)
        Me.lblNetInfoSubnetMask.Text = "0.0.0.0"
        Me.lblNetInfoSubnetMask.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblNetInfoIpAddress
        '
        Me.lblNetInfoIpAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoIpAddress.BackgroundRadius = 0
        Me.lblNetInfoIpAddress.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoIpAddress.Location = New System.Drawing.Point(447, 122)
        Me.lblNetInfoIpAddress.Name = "lblNetInfoIpAddress"
        Me.lblNetInfoIpAddress.Size = New System.Drawing.Size(248, 35)
        Me.lblNetInfoIpAddress.Text = "0.0.0.0"
        Me.lblNetInfoIpAddress.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblNetInfoNetworkNameName
        '
        Me.lblNetInfoNetworkNameName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoNetworkNameName.BackgroundRadius = 0
        Me.lblNetInfoNetworkNameName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoNetworkNameName.Location = New System.Drawing.Point(91, 294)
        Me.lblNetInfoNetworkNameName.Name = "lblNetInfoNetworkNameName"
        Me.lblNetInfoNetworkNameName.Size = New System.Drawing.Size(214, 35)
        Me.lblNetInfoNetworkNameName.Text = "Network Name:"
        '
        'lblNetInfoMacAddressName
        '
        Me.lblNetInfoMacAddressName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoMacAddressName.BackgroundRadius = 0
        Me.lblNetInfoMacAddressName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoMacAddressName.Location = New System.Drawing.Point(91, 251)
        Me.lblNetInfoMacAddressName.Name = "lblNetInfoMacAddressName"
        Me.lblNetInfoMacAddressName.Size = New System.Drawing.Size(214, 35)
        Me.lblNetInfoMacAddressName.Text = "MAC Address:"
        '
        'lblNetInfoDefaultGatewayName
        '
        Me.lblNetInfoDefaultGatewayName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoDefaultGatewayName.BackgroundRadius = 0
        Me.lblNetInfoDefaultGatewayName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoDefaultGatewayName.Location = New System.Drawing.Point(91, 208)
        Me.lblNetInfoDefaultGatewayName.Name = "lblNetInfoDefaultGatewayName"
        Me.lblNetInfoDefaultGatewayName.Size = New System.Drawing.Size(214, 35)
        Me.lblNetInfoDefaultGatewayName.Text = "Default Gateway:"
        '
        'lblNetInfoSubnetMaskName
        '
        Me.lblNetInfoSubnetMaskName.BackColor = System.Drawing.Color.Transparent
        Me.lblNetInfoSubnetMaskName.BackgroundRadius = 0
        Me.lblNetInfoSubnetMaskName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNetInfoSubnetMaskName.Location = New System.Drawing.Point(91, 165)
        Me.lblNetInfoSubnetMaskName.Name = "lblNetInfoSubnetMaskName"
    End Sub

End Class
