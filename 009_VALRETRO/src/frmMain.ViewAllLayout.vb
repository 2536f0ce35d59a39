Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.pnlSysUpdates1.SuspendLayout()
        CType(Me.lstSysUpdates1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTransferFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.ActiveTabBarPage = 0
        Me.tabMain.ActiveTabColors.Color1 = System.Drawing.Color.LightGray
        Me.tabMain.ActiveTabColors.Color4 = System.Drawing.Color.DimGray
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.MinMouseMove = 1000
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(800, 480)
        Me.tabMain.TabBarHeight = 60
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabPages.Add(Me.tbCh1)
        Me.tabMain.TabPages.Add(Me.tbCh2)
        Me.tabMain.TabPages.Add(Me.tbCh3)
        Me.tabMain.TabPages.Add(Me.tbCh4)
        Me.tabMain.TabPages.Add(Me.tbViewAll)
        Me.tabMain.TabPages.Add(Me.tbSystemTools)
        Me.tabMain.TabsPerPage = 6
        '
        'tbCh1
        '
        Me.tbCh1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.tbCh1.ForeColor = System.Drawing.Color.White
        Me.tbCh1.Name = "tbCh1"
        Me.tbCh1.TabIndex = 1
        Me.tbCh1.Text = "Channel 1"
        Me.tbCh1.Title = "Channel 1"
        Me.tbCh1.TitleAlignment = CType(4, EvreRex.Common.Layout.Alignment)
        '
        'tbCh2
        '
        Me.tbCh2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.tbCh2.ForeColor = System.Drawing.Color.White
        Me.tbCh2.Name = "tbCh2"
        Me.tbCh2.TabIndex = 2
        Me.tbCh2.Text = "Channel 2"
        Me.tbCh2.Title = "Channel 2"
        Me.tbCh2.TitleAlignment = CType(4, EvreRex.Common.Layout.Alignment)
        '
        'tbCh3
        '
        Me.tbCh3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.tbCh3.ForeColor = System.Drawing.Color.White
        Me.tbCh3.Name = "tbCh3"
        Me.tbCh3.TabIndex = 3
        Me.tbCh3.Text = "Channel 3"
        Me.tbCh3.Title = "Channel 3"
        Me.tbCh3.TitleAlignment = CType(4, EvreRex.Common.Layout.Alignment)
        '
        'tbCh4
        '
        Me.tbCh4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.tbCh4.ForeColor = System.Drawing.Color.White
        Me.tbCh4.Name = "tbCh4"
        Me.tbCh4.TabIndex = 4
        Me.tbCh4.Text = "Channel 4"
        Me.tbCh4.Title = "Channel 4"
        Me.tbCh4.TitleAlignment = CType(4, EvreRex.Common.Layout.Alignment)
        '
        'tbViewAll
        '
        Me.tbViewAll.Controls.Add(Me.pnlViewAllCh4)
        Me.tbViewAll.Controls.Add(Me.pnlViewAllCh3)
        Me.tbViewAll.Controls.Add(Me.pnlViewAllCh2)
        Me.tbViewAll.Controls.Add(Me.pnlViewAllCh1)
        Me.tbViewAll.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.tbViewAll.ForeColor = System.Drawing.Color.White
        Me.tbViewAll.Name = "tbViewAll"
        Me.tbViewAll.TabIndex = 5
        Me.tbViewAll.Text = "View All"
        Me.tbViewAll.Title = "View All"
        Me.tbViewAll.TitleAlignment = CType(4, EvreRex.Common.Layout.Alignment)
        '
        'pnlViewAllCh4
        '
        Me.pnlViewAllCh4.BorderColor = System.Drawing.Color.Black
        Me.pnlViewAllCh4.Controls.Add(Me.pnlViewAll4Occ)
        Me.pnlViewAllCh4.Controls.Add(Me.lblViewAll4Name)
        Me.pnlViewAllCh4.Controls.Add(Me.pnlViewAll4Flow)
        Me.pnlViewAllCh4.Controls.Add(Me.pnlViewAll4Pca)
        Me.pnlViewAllCh4.Controls.Add(Me.pnlViewAll4Cleaning)
        Me.pnlViewAllCh4.Controls.Add(Me.lblViewAll4Test)
        Me.pnlViewAllCh4.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAllCh4.GradientBackground.Color2 = System.Drawing.Color.White
        Me.pnlViewAllCh4.GradientBackground.Color3 = System.Drawing.Color.White
        Me.pnlViewAllCh4.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAllCh4.Location = New System.Drawing.Point(400, 210)
        Me.pnlViewAllCh4.Name = "pnlViewAllCh4"
        Me.pnlViewAllCh4.Size = New System.Drawing.Size(400, 210)
        '
        'pnlViewAll4Occ
        '
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccPeakSeconds)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccPeakSecondsName)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccVolume)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccSeconds)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccPressure)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccPeakPressure)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccVolumeName)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccPeakPressureName)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccSecondsName)
        Me.pnlViewAll4Occ.Controls.Add(Me.lblViewAll4OccPressureName)
        Me.pnlViewAll4Occ.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll4Occ.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll4Occ.Location = New System.Drawing.Point(34, 112)
        Me.pnlViewAll4Occ.Name = "pnlViewAll4Occ"
        Me.pnlViewAll4Occ.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll4OccPeakSeconds
        '
        Me.lblViewAll4OccPeakSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccPeakSeconds.BackgroundRadius = 0
        Me.lblViewAll4OccPeakSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccPeakSeconds.Location = New System.Drawing.Point(165, 101)
        Me.lblViewAll4OccPeakSeconds.Name = "lblViewAll4OccPeakSeconds"
        Me.lblViewAll4OccPeakSeconds.Size = New System.Drawing.Size(159, 33)
        Me.lblViewAll4OccPeakSeconds.Text = "00:00"
        Me.lblViewAll4OccPeakSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccPeakSecondsName
        '
        Me.lblViewAll4OccPeakSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccPeakSecondsName.BackgroundRadius = 0
        Me.lblViewAll4OccPeakSecondsName.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccPeakSecondsName.Location = New System.Drawing.Point(15, 102)
        Me.lblViewAll4OccPeakSecondsName.MarginTopBottom = 2
        Me.lblViewAll4OccPeakSecondsName.Name = "lblViewAll4OccPeakSecondsName"
        Me.lblViewAll4OccPeakSecondsName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll4OccPeakSecondsName.Text = "Peak Time:"
        Me.lblViewAll4OccPeakSecondsName.TextAlignment = CType(0, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccVolume
        '
        Me.lblViewAll4OccVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccVolume.BackgroundRadius = 0
        Me.lblViewAll4OccVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccVolume.Location = New System.Drawing.Point(221, 128)
        Me.lblViewAll4OccVolume.Name = "lblViewAll4OccVolume"
        Me.lblViewAll4OccVolume.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll4OccVolume.Text = "0"
        Me.lblViewAll4OccVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccSeconds
        '
        Me.lblViewAll4OccSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccSeconds.BackgroundRadius = 0
        Me.lblViewAll4OccSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccSeconds.Location = New System.Drawing.Point(185, 47)
        Me.lblViewAll4OccSeconds.Name = "lblViewAll4OccSeconds"
        Me.lblViewAll4OccSeconds.Size = New System.Drawing.Size(136, 33)
        Me.lblViewAll4OccSeconds.Text = "00:00"
        Me.lblViewAll4OccSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccPressure
        '
        Me.lblViewAll4OccPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccPressure.BackgroundRadius = 0
        Me.lblViewAll4OccPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccPressure.Location = New System.Drawing.Point(221, 18)
        Me.lblViewAll4OccPressure.Name = "lblViewAll4OccPressure"
        Me.lblViewAll4OccPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll4OccPressure.Text = "0"
        Me.lblViewAll4OccPressure.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccPeakPressure
        '
        Me.lblViewAll4OccPeakPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccPeakPressure.BackgroundRadius = 0
        Me.lblViewAll4OccPeakPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccPeakPressure.Location = New System.Drawing.Point(221, 74)
        Me.lblViewAll4OccPeakPressure.Name = "lblViewAll4OccPeakPressure"
        Me.lblViewAll4OccPeakPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll4OccPeakPressure.Text = "0"
        Me.lblViewAll4OccPeakPressure.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccVolumeName
        '
        Me.lblViewAll4OccVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccVolumeName.BackgroundRadius = 0
        Me.lblViewAll4OccVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccVolumeName.Location = New System.Drawing.Point(15, 128)
        Me.lblViewAll4OccVolumeName.Name = "lblViewAll4OccVolumeName"
        Me.lblViewAll4OccVolumeName.Size = New System.Drawing.Size(163, 33)
        Me.lblViewAll4OccVolumeName.Text = "Bolus Volume:"
        '
        'lblViewAll4OccPeakPressureName
        '
        Me.lblViewAll4OccPeakPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccPeakPressureName.BackgroundRadius = 0
        Me.lblViewAll4OccPeakPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccPeakPressureName.Location = New System.Drawing.Point(15, 74)
        Me.lblViewAll4OccPeakPressureName.MarginTopBottom = 3
        Me.lblViewAll4OccPeakPressureName.Name = "lblViewAll4OccPeakPressureName"
        Me.lblViewAll4OccPeakPressureName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll4OccPeakPressureName.Text = "Peak Pressure:"
        Me.lblViewAll4OccPeakPressureName.TextAlignment = CType(0, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4OccSecondsName
        '
        Me.lblViewAll4OccSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccSecondsName.BackgroundRadius = 0
        Me.lblViewAll4OccSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccSecondsName.Location = New System.Drawing.Point(15, 47)
        Me.lblViewAll4OccSecondsName.Name = "lblViewAll4OccSecondsName"
        Me.lblViewAll4OccSecondsName.Size = New System.Drawing.Size(152, 33)
        Me.lblViewAll4OccSecondsName.Text = "Current Time:"
        '
        'lblViewAll4OccPressureName
        '
        Me.lblViewAll4OccPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4OccPressureName.BackgroundRadius = 0
        Me.lblViewAll4OccPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4OccPressureName.Location = New System.Drawing.Point(15, 18)
        Me.lblViewAll4OccPressureName.Name = "lblViewAll4OccPressureName"
        Me.lblViewAll4OccPressureName.Size = New System.Drawing.Size(190, 33)
        Me.lblViewAll4OccPressureName.Text = "Current Pressure:"
        '
        'lblViewAll4Name
        '
        Me.lblViewAll4Name.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4Name.BackgroundRadius = 0
        Me.lblViewAll4Name.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll4Name.Location = New System.Drawing.Point(3, 3)
        Me.lblViewAll4Name.Name = "lblViewAll4Name"
        Me.lblViewAll4Name.Size = New System.Drawing.Size(148, 32)
        Me.lblViewAll4Name.Text = "Channel 4"
        '
        'pnlViewAll4Flow
        '
        Me.pnlViewAll4Flow.Controls.Add(Me.TLabel114)
        Me.pnlViewAll4Flow.Controls.Add(Me.TLabel115)
        Me.pnlViewAll4Flow.Controls.Add(Me.TLabel116)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowInstFlow)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowAvgFlow)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowVolume)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowSeconds)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowInstFlowName)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowAvgFlowName)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowVolumeName)
        Me.pnlViewAll4Flow.Controls.Add(Me.lblViewAll4FlowSecondsName)
        Me.pnlViewAll4Flow.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll4Flow.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll4Flow.Location = New System.Drawing.Point(111, 53)
        Me.pnlViewAll4Flow.Name = "pnlViewAll4Flow"
        Me.pnlViewAll4Flow.Size = New System.Drawing.Size(399, 175)
        '
        'TLabel114
        '
        Me.TLabel114.BackColor = System.Drawing.Color.Transparent
        Me.TLabel114.BackgroundRadius = 0
        Me.TLabel114.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel114.Location = New System.Drawing.Point(312, 123)
        Me.TLabel114.Name = "TLabel114"
        Me.TLabel114.Size = New System.Drawing.Size(85, 31)
        Me.TLabel114.Text = "mL/hr"
        '
        'TLabel115
        '
        Me.TLabel115.BackColor = System.Drawing.Color.Transparent
        Me.TLabel115.BackgroundRadius = 0
        Me.TLabel115.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel115.Location = New System.Drawing.Point(312, 86)
        Me.TLabel115.Name = "TLabel115"
        Me.TLabel115.Size = New System.Drawing.Size(85, 31)
        Me.TLabel115.Text = "mL/hr"
        '
        'TLabel116
        '
        Me.TLabel116.BackColor = System.Drawing.Color.Transparent
        Me.TLabel116.BackgroundRadius = 0
        Me.TLabel116.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel116.Location = New System.Drawing.Point(312, 49)
        Me.TLabel116.Name = "TLabel116"
        Me.TLabel116.Size = New System.Drawing.Size(85, 31)
        Me.TLabel116.Text = "mL"
        '
        'lblViewAll4FlowInstFlow
        '
        Me.lblViewAll4FlowInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowInstFlow.BackgroundRadius = 0
        Me.lblViewAll4FlowInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowInstFlow.Location = New System.Drawing.Point(185, 123)
        Me.lblViewAll4FlowInstFlow.Name = "lblViewAll4FlowInstFlow"
        Me.lblViewAll4FlowInstFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll4FlowInstFlow.Text = "0"
        Me.lblViewAll4FlowInstFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4FlowAvgFlow
        '
        Me.lblViewAll4FlowAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowAvgFlow.BackgroundRadius = 0
        Me.lblViewAll4FlowAvgFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowAvgFlow.Location = New System.Drawing.Point(185, 86)
        Me.lblViewAll4FlowAvgFlow.Name = "lblViewAll4FlowAvgFlow"
        Me.lblViewAll4FlowAvgFlow.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll4FlowAvgFlow.Text = "0"
        Me.lblViewAll4FlowAvgFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4FlowVolume
        '
        Me.lblViewAll4FlowVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowVolume.BackgroundRadius = 0
        Me.lblViewAll4FlowVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowVolume.Location = New System.Drawing.Point(185, 49)
        Me.lblViewAll4FlowVolume.Name = "lblViewAll4FlowVolume"
        Me.lblViewAll4FlowVolume.Size = New System.Drawing.Size(121, 31)
        Me.lblViewAll4FlowVolume.Text = "0"
        Me.lblViewAll4FlowVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4FlowSeconds
        '
        Me.lblViewAll4FlowSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowSeconds.BackgroundRadius = 0
        Me.lblViewAll4FlowSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowSeconds.Location = New System.Drawing.Point(98, 12)
        Me.lblViewAll4FlowSeconds.Name = "lblViewAll4FlowSeconds"
        Me.lblViewAll4FlowSeconds.Size = New System.Drawing.Size(208, 31)
        Me.lblViewAll4FlowSeconds.Text = "00:00:00"
        Me.lblViewAll4FlowSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4FlowInstFlowName
        '
        Me.lblViewAll4FlowInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowInstFlowName.BackgroundRadius = 0
        Me.lblViewAll4FlowInstFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowInstFlowName.Location = New System.Drawing.Point(13, 123)
        Me.lblViewAll4FlowInstFlowName.Name = "lblViewAll4FlowInstFlowName"
        Me.lblViewAll4FlowInstFlowName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll4FlowInstFlowName.Text = "Instant Flow:"
        '
        'lblViewAll4FlowAvgFlowName
        '
        Me.lblViewAll4FlowAvgFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowAvgFlowName.BackgroundRadius = 0
        Me.lblViewAll4FlowAvgFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowAvgFlowName.Location = New System.Drawing.Point(13, 86)
        Me.lblViewAll4FlowAvgFlowName.Name = "lblViewAll4FlowAvgFlowName"
        Me.lblViewAll4FlowAvgFlowName.Size = New System.Drawing.Size(170, 31)
        Me.lblViewAll4FlowAvgFlowName.Text = "Average Flow:"
        '
        'lblViewAll4FlowVolumeName
        '
        Me.lblViewAll4FlowVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowVolumeName.BackgroundRadius = 0
        Me.lblViewAll4FlowVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowVolumeName.Location = New System.Drawing.Point(13, 49)
        Me.lblViewAll4FlowVolumeName.Name = "lblViewAll4FlowVolumeName"
        Me.lblViewAll4FlowVolumeName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll4FlowVolumeName.Text = "Volume:"
        '
        'lblViewAll4FlowSecondsName
        '
        Me.lblViewAll4FlowSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4FlowSecondsName.BackgroundRadius = 0
        Me.lblViewAll4FlowSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4FlowSecondsName.Location = New System.Drawing.Point(13, 12)
        Me.lblViewAll4FlowSecondsName.Name = "lblViewAll4FlowSecondsName"
        Me.lblViewAll4FlowSecondsName.Size = New System.Drawing.Size(159, 31)
        Me.lblViewAll4FlowSecondsName.Text = "Time:"
        '
        'pnlViewAll4Pca
        '
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusDuration)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusVolume)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusFlow)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusDurationName)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusVolumeName)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusFlowName)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusCount)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaBolusCountName)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaInstFlow)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaInstFlowName)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaSeconds)
        Me.pnlViewAll4Pca.Controls.Add(Me.lblViewAll4PcaSecondsName)
        Me.pnlViewAll4Pca.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll4Pca.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll4Pca.Location = New System.Drawing.Point(59, 75)
        Me.pnlViewAll4Pca.Name = "pnlViewAll4Pca"
        Me.pnlViewAll4Pca.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll4PcaBolusDuration
        '
        Me.lblViewAll4PcaBolusDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusDuration.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusDuration.Location = New System.Drawing.Point(259, 137)
        Me.lblViewAll4PcaBolusDuration.Name = "lblViewAll4PcaBolusDuration"
        Me.lblViewAll4PcaBolusDuration.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll4PcaBolusDuration.Text = "0"
        Me.lblViewAll4PcaBolusDuration.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4PcaBolusVolume
        '
        Me.lblViewAll4PcaBolusVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusVolume.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusVolume.Location = New System.Drawing.Point(259, 106)
        Me.lblViewAll4PcaBolusVolume.Name = "lblViewAll4PcaBolusVolume"
        Me.lblViewAll4PcaBolusVolume.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll4PcaBolusVolume.Text = "0"
        Me.lblViewAll4PcaBolusVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4PcaBolusFlow
        '
        Me.lblViewAll4PcaBolusFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusFlow.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusFlow.Location = New System.Drawing.Point(259, 75)
        Me.lblViewAll4PcaBolusFlow.Name = "lblViewAll4PcaBolusFlow"
        Me.lblViewAll4PcaBolusFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll4PcaBolusFlow.Text = "0"
        Me.lblViewAll4PcaBolusFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4PcaBolusDurationName
        '
        Me.lblViewAll4PcaBolusDurationName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusDurationName.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusDurationName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusDurationName.Location = New System.Drawing.Point(6, 137)
        Me.lblViewAll4PcaBolusDurationName.Name = "lblViewAll4PcaBolusDurationName"
        Me.lblViewAll4PcaBolusDurationName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll4PcaBolusDurationName.Text = "Bolus Duration:"
        '
        'lblViewAll4PcaBolusVolumeName
        '
        Me.lblViewAll4PcaBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusVolumeName.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusVolumeName.Location = New System.Drawing.Point(6, 106)
        Me.lblViewAll4PcaBolusVolumeName.Name = "lblViewAll4PcaBolusVolumeName"
        Me.lblViewAll4PcaBolusVolumeName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll4PcaBolusVolumeName.Text = "Bolus Volume (mL):"
        '
        'lblViewAll4PcaBolusFlowName
        '
        Me.lblViewAll4PcaBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusFlowName.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusFlowName.Location = New System.Drawing.Point(6, 75)
        Me.lblViewAll4PcaBolusFlowName.Name = "lblViewAll4PcaBolusFlowName"
        Me.lblViewAll4PcaBolusFlowName.Size = New System.Drawing.Size(282, 31)
        Me.lblViewAll4PcaBolusFlowName.Text = "Bolus Flow (mL/hr):"
        '
        'lblViewAll4PcaBolusCount
        '
        Me.lblViewAll4PcaBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusCount.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusCount.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusCount.Location = New System.Drawing.Point(259, 44)
        Me.lblViewAll4PcaBolusCount.Name = "lblViewAll4PcaBolusCount"
        Me.lblViewAll4PcaBolusCount.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll4PcaBolusCount.Text = "0"
        Me.lblViewAll4PcaBolusCount.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4PcaBolusCountName
        '
        Me.lblViewAll4PcaBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaBolusCountName.BackgroundRadius = 0
        Me.lblViewAll4PcaBolusCountName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaBolusCountName.Location = New System.Drawing.Point(6, 44)
        Me.lblViewAll4PcaBolusCountName.Name = "lblViewAll4PcaBolusCountName"
        Me.lblViewAll4PcaBolusCountName.Size = New System.Drawing.Size(224, 31)
        Me.lblViewAll4PcaBolusCountName.Text = "Bolus Count:"
        '
        'lblViewAll4PcaInstFlow
        '
        Me.lblViewAll4PcaInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaInstFlow.BackgroundRadius = 0
        Me.lblViewAll4PcaInstFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaInstFlow.Location = New System.Drawing.Point(299, 0)
        Me.lblViewAll4PcaInstFlow.Name = "lblViewAll4PcaInstFlow"
        Me.lblViewAll4PcaInstFlow.Size = New System.Drawing.Size(101, 31)
        Me.lblViewAll4PcaInstFlow.Text = "0"
        Me.lblViewAll4PcaInstFlow.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4PcaInstFlowName
        '
        Me.lblViewAll4PcaInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaInstFlowName.BackgroundRadius = 0
        Me.lblViewAll4PcaInstFlowName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaInstFlowName.Location = New System.Drawing.Point(170, 0)
        Me.lblViewAll4PcaInstFlowName.Name = "lblViewAll4PcaInstFlowName"
        Me.lblViewAll4PcaInstFlowName.Size = New System.Drawing.Size(141, 31)
        Me.lblViewAll4PcaInstFlowName.Text = "Inst. Flow:"
        '
        'lblViewAll4PcaSeconds
        '
        Me.lblViewAll4PcaSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaSeconds.BackgroundRadius = 0
        Me.lblViewAll4PcaSeconds.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaSeconds.Location = New System.Drawing.Point(68, 0)
        Me.lblViewAll4PcaSeconds.MarginLeftRight = 0
        Me.lblViewAll4PcaSeconds.Name = "lblViewAll4PcaSeconds"
        Me.lblViewAll4PcaSeconds.Size = New System.Drawing.Size(96, 31)
        Me.lblViewAll4PcaSeconds.Text = "00:00:00"
        Me.lblViewAll4PcaSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4PcaSecondsName
        '
        Me.lblViewAll4PcaSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4PcaSecondsName.BackgroundRadius = 0
        Me.lblViewAll4PcaSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4PcaSecondsName.Location = New System.Drawing.Point(1, 0)
        Me.lblViewAll4PcaSecondsName.Name = "lblViewAll4PcaSecondsName"
        Me.lblViewAll4PcaSecondsName.Size = New System.Drawing.Size(76, 31)
        Me.lblViewAll4PcaSecondsName.Text = "Time:"
        '
        'pnlViewAll4Cleaning
        '
        Me.pnlViewAll4Cleaning.Controls.Add(Me.lblViewAll4CleaningSecondsRemaining)
        Me.pnlViewAll4Cleaning.Controls.Add(Me.lblViewAll4CleaningSecondsRemainingName)
        Me.pnlViewAll4Cleaning.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll4Cleaning.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll4Cleaning.Location = New System.Drawing.Point(15, 147)
        Me.pnlViewAll4Cleaning.Name = "pnlViewAll4Cleaning"
        Me.pnlViewAll4Cleaning.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll4CleaningSecondsRemaining
        '
        Me.lblViewAll4CleaningSecondsRemaining.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4CleaningSecondsRemaining.BackgroundRadius = 0
        Me.lblViewAll4CleaningSecondsRemaining.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4CleaningSecondsRemaining.Location = New System.Drawing.Point(209, 61)
        Me.lblViewAll4CleaningSecondsRemaining.Name = "lblViewAll4CleaningSecondsRemaining"
        Me.lblViewAll4CleaningSecondsRemaining.Size = New System.Drawing.Size(136, 46)
        Me.lblViewAll4CleaningSecondsRemaining.Text = "00:00"
        Me.lblViewAll4CleaningSecondsRemaining.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll4CleaningSecondsRemainingName
        '
        Me.lblViewAll4CleaningSecondsRemainingName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4CleaningSecondsRemainingName.BackgroundRadius = 0
        Me.lblViewAll4CleaningSecondsRemainingName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll4CleaningSecondsRemainingName.Location = New System.Drawing.Point(28, 61)
        Me.lblViewAll4CleaningSecondsRemainingName.Name = "lblViewAll4CleaningSecondsRemainingName"
        Me.lblViewAll4CleaningSecondsRemainingName.Size = New System.Drawing.Size(191, 46)
        Me.lblViewAll4CleaningSecondsRemainingName.Text = "Time Remaining:"
        '
        'lblViewAll4Test
        '
        Me.lblViewAll4Test.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll4Test.BackgroundRadius = 0
        Me.lblViewAll4Test.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll4Test.Location = New System.Drawing.Point(126, 3)
        Me.lblViewAll4Test.MarginTopBottom = 2
        Me.lblViewAll4Test.Name = "lblViewAll4Test"
        Me.lblViewAll4Test.Size = New System.Drawing.Size(271, 40)
        Me.lblViewAll4Test.Text = "Disabled"
        Me.lblViewAll4Test.TextAlignment = CType(2, EvreRex.Common.Layout.Alignment)
        '
        'pnlViewAllCh3
        '
        Me.pnlViewAllCh3.BorderColor = System.Drawing.Color.Black
        Me.pnlViewAllCh3.Controls.Add(Me.pnlViewAll3Occ)
        Me.pnlViewAllCh3.Controls.Add(Me.lblViewAll3Name)
        Me.pnlViewAllCh3.Controls.Add(Me.pnlViewAll3Flow)
        Me.pnlViewAllCh3.Controls.Add(Me.pnlViewAll3Pca)
        Me.pnlViewAllCh3.Controls.Add(Me.pnlViewAll3Cleaning)
        Me.pnlViewAllCh3.Controls.Add(Me.lblViewAll3Test)
        Me.pnlViewAllCh3.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAllCh3.GradientBackground.Color2 = System.Drawing.Color.White
        Me.pnlViewAllCh3.GradientBackground.Color3 = System.Drawing.Color.White
        Me.pnlViewAllCh3.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAllCh3.Location = New System.Drawing.Point(0, 210)
        Me.pnlViewAllCh3.Name = "pnlViewAllCh3"
        Me.pnlViewAllCh3.Size = New System.Drawing.Size(400, 210)
        '
        'pnlViewAll3Occ
        '
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccPeakSeconds)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccPeakSecondsName)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccVolume)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccSeconds)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccPressure)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccPeakPressure)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccVolumeName)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccPeakPressureName)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccSecondsName)
        Me.pnlViewAll3Occ.Controls.Add(Me.lblViewAll3OccPressureName)
        Me.pnlViewAll3Occ.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll3Occ.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll3Occ.Location = New System.Drawing.Point(33, 111)
        Me.pnlViewAll3Occ.Name = "pnlViewAll3Occ"
        Me.pnlViewAll3Occ.Size = New System.Drawing.Size(399, 175)
        '
        'lblViewAll3OccPeakSeconds
        '
        Me.lblViewAll3OccPeakSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccPeakSeconds.BackgroundRadius = 0
        Me.lblViewAll3OccPeakSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccPeakSeconds.Location = New System.Drawing.Point(165, 101)
        Me.lblViewAll3OccPeakSeconds.Name = "lblViewAll3OccPeakSeconds"
        Me.lblViewAll3OccPeakSeconds.Size = New System.Drawing.Size(159, 33)
        Me.lblViewAll3OccPeakSeconds.Text = "00:00"
        Me.lblViewAll3OccPeakSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccPeakSecondsName
        '
        Me.lblViewAll3OccPeakSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccPeakSecondsName.BackgroundRadius = 0
        Me.lblViewAll3OccPeakSecondsName.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccPeakSecondsName.Location = New System.Drawing.Point(15, 102)
        Me.lblViewAll3OccPeakSecondsName.MarginTopBottom = 2
        Me.lblViewAll3OccPeakSecondsName.Name = "lblViewAll3OccPeakSecondsName"
        Me.lblViewAll3OccPeakSecondsName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll3OccPeakSecondsName.Text = "Peak Time:"
        Me.lblViewAll3OccPeakSecondsName.TextAlignment = CType(0, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccVolume
        '
        Me.lblViewAll3OccVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccVolume.BackgroundRadius = 0
        Me.lblViewAll3OccVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccVolume.Location = New System.Drawing.Point(221, 128)
        Me.lblViewAll3OccVolume.Name = "lblViewAll3OccVolume"
        Me.lblViewAll3OccVolume.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll3OccVolume.Text = "0"
        Me.lblViewAll3OccVolume.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccSeconds
        '
        Me.lblViewAll3OccSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccSeconds.BackgroundRadius = 0
        Me.lblViewAll3OccSeconds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccSeconds.Location = New System.Drawing.Point(185, 47)
        Me.lblViewAll3OccSeconds.Name = "lblViewAll3OccSeconds"
        Me.lblViewAll3OccSeconds.Size = New System.Drawing.Size(136, 33)
        Me.lblViewAll3OccSeconds.Text = "00:00"
        Me.lblViewAll3OccSeconds.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccPressure
        '
        Me.lblViewAll3OccPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccPressure.BackgroundRadius = 0
        Me.lblViewAll3OccPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccPressure.Location = New System.Drawing.Point(221, 18)
        Me.lblViewAll3OccPressure.Name = "lblViewAll3OccPressure"
        Me.lblViewAll3OccPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll3OccPressure.Text = "0"
        Me.lblViewAll3OccPressure.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccPeakPressure
        '
        Me.lblViewAll3OccPeakPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccPeakPressure.BackgroundRadius = 0
        Me.lblViewAll3OccPeakPressure.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccPeakPressure.Location = New System.Drawing.Point(221, 74)
        Me.lblViewAll3OccPeakPressure.Name = "lblViewAll3OccPeakPressure"
        Me.lblViewAll3OccPeakPressure.Size = New System.Drawing.Size(100, 33)
        Me.lblViewAll3OccPeakPressure.Text = "0"
        Me.lblViewAll3OccPeakPressure.TextAlignment = CType(5, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccVolumeName
        '
        Me.lblViewAll3OccVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccVolumeName.BackgroundRadius = 0
        Me.lblViewAll3OccVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccVolumeName.Location = New System.Drawing.Point(15, 128)
        Me.lblViewAll3OccVolumeName.Name = "lblViewAll3OccVolumeName"
        Me.lblViewAll3OccVolumeName.Size = New System.Drawing.Size(163, 33)
        Me.lblViewAll3OccVolumeName.Text = "Bolus Volume:"
        '
        'lblViewAll3OccPeakPressureName
        '
        Me.lblViewAll3OccPeakPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccPeakPressureName.BackgroundRadius = 0
        Me.lblViewAll3OccPeakPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccPeakPressureName.Location = New System.Drawing.Point(15, 74)
        Me.lblViewAll3OccPeakPressureName.MarginTopBottom = 3
        Me.lblViewAll3OccPeakPressureName.Name = "lblViewAll3OccPeakPressureName"
        Me.lblViewAll3OccPeakPressureName.Size = New System.Drawing.Size(190, 34)
        Me.lblViewAll3OccPeakPressureName.Text = "Peak Pressure:"
        Me.lblViewAll3OccPeakPressureName.TextAlignment = CType(0, EvreRex.Common.Layout.Alignment)
        '
        'lblViewAll3OccSecondsName
        '
        Me.lblViewAll3OccSecondsName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccSecondsName.BackgroundRadius = 0
        Me.lblViewAll3OccSecondsName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccSecondsName.Location = New System.Drawing.Point(15, 47)
        Me.lblViewAll3OccSecondsName.Name = "lblViewAll3OccSecondsName"
        Me.lblViewAll3OccSecondsName.Size = New System.Drawing.Size(152, 33)
        Me.lblViewAll3OccSecondsName.Text = "Current Time:"
        '
        'lblViewAll3OccPressureName
        '
        Me.lblViewAll3OccPressureName.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3OccPressureName.BackgroundRadius = 0
        Me.lblViewAll3OccPressureName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblViewAll3OccPressureName.Location = New System.Drawing.Point(15, 18)
        Me.lblViewAll3OccPressureName.Name = "lblViewAll3OccPressureName"
        Me.lblViewAll3OccPressureName.Size = New System.Drawing.Size(190, 33)
        Me.lblViewAll3OccPressureName.Text = "Current Pressure:"
        '
        'lblViewAll3Name
        '
        Me.lblViewAll3Name.BackColor = System.Drawing.Color.Transparent
        Me.lblViewAll3Name.BackgroundRadius = 0
        Me.lblViewAll3Name.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewAll3Name.Location = New System.Drawing.Point(3, 3)
        Me.lblViewAll3Name.Name = "lblViewAll3Name"
        Me.lblViewAll3Name.Size = New System.Drawing.Size(148, 32)
        Me.lblViewAll3Name.Text = "Channel 3"
        '
        'pnlViewAll3Flow
        '
        Me.pnlViewAll3Flow.Controls.Add(Me.TLabel89)
        Me.pnlViewAll3Flow.Controls.Add(Me.TLabel90)
        Me.pnlViewAll3Flow.Controls.Add(Me.TLabel91)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowInstFlow)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowAvgFlow)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowVolume)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowSeconds)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowInstFlowName)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowAvgFlowName)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowVolumeName)
        Me.pnlViewAll3Flow.Controls.Add(Me.lblViewAll3FlowSecondsName)
        Me.pnlViewAll3Flow.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlViewAll3Flow.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlViewAll3Flow.Location = New System.Drawing.Point(95, 60)
        Me.pnlViewAll3Flow.Name = "pnlViewAll3Flow"
        Me.pnlViewAll3Flow.Size = New System.Drawing.Size(399, 175)
        '
        'TLabel89
        '
        Me.TLabel89.BackColor = System.Drawing.Color.Transparent
        Me.TLabel89.BackgroundRadius = 0
        Me.TLabel89.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel89.Location = New System.Drawing.Point(312, 123)
        Me.TLabel89.Name = "TLabel89"
        Me.TLabel89.Size = New System.Drawing.Size(85, 31)
        Me.TLabel89.Text = "mL/hr"
        '
        'TLabel90
        '
        Me.TLabel90.BackColor = System.Drawing.Color.Transparent
        Me.TLabel90.BackgroundRadius = 0
        Me.TLabel90.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel90.Location = New System.Drawing.Point(312, 86)
        Me.TLabel90.Name = "TLabel90"
        Me.TLabel90.Size = New System.Drawing.Size(85, 31)
        Me.TLabel90.Text = "mL/hr"
    End Sub
End Class
