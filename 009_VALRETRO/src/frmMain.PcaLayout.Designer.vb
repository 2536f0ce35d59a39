Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Me.pnlPcaData.Controls.Add(Me.lblPcaTotalVolume)
        Me.pnlPcaData.Controls.Add(Me.lblPcaAvgFlow)
        Me.pnlPcaData.Controls.Add(Me.lblPcaSeconds)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataBasalFlowName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataTimeName)
        Me.pnlPcaData.Location = New System.Drawing.Point(43, 116)
        Me.pnlPcaData.Name = "pnlPcaData"
        Me.pnlPcaData.Size = New System.Drawing.Size(800, 340)
        '
        'lblPcaDataTotalVolumeName
        '
        Me.lblPcaDataTotalVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataTotalVolumeName.BackgroundRadius = 0
        Me.lblPcaDataTotalVolumeName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataTotalVolumeName.Location = New System.Drawing.Point(10, 61)
        Me.lblPcaDataTotalVolumeName.Name = "lblPcaDataTotalVolumeName"
        Me.lblPcaDataTotalVolumeName.Size = New System.Drawing.Size(240, 31)
        Me.lblPcaDataTotalVolumeName.Text = "Total Volume:"
        '
        'TLabel158
        '
        Me.TLabel158.BackColor = System.Drawing.Color.Transparent
        Me.TLabel158.BackgroundRadius = 0
        Me.TLabel158.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel158.Location = New System.Drawing.Point(696, 61)
        Me.TLabel158.Name = "TLabel158"
        Me.TLabel158.Size = New System.Drawing.Size(100, 31)
        Me.TLabel158.Text = "mL/hr"
        '
        'TLabel157
        '
        Me.TLabel157.BackColor = System.Drawing.Color.Transparent
        Me.TLabel157.BackgroundRadius = 0
        Me.TLabel157.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel157.Location = New System.Drawing.Point(696, 24)
        Me.TLabel157.Name = "TLabel157"
        Me.TLabel157.Size = New System.Drawing.Size(100, 31)
        Me.TLabel157.Text = "mL/hr"
        '
        'TLabel78
        '
        Me.TLabel78.BackColor = System.Drawing.Color.Transparent
        Me.TLabel78.BackgroundRadius = 0
        Me.TLabel78.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel78.Location = New System.Drawing.Point(338, 61)
        Me.TLabel78.Name = "TLabel78"
        Me.TLabel78.Size = New System.Drawing.Size(66, 31)
        Me.TLabel78.Text = "mL"
        '
        'lblPcaDataAvgName
        '
        Me.lblPcaDataAvgName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataAvgName.BackgroundRadius = 0
        Me.lblPcaDataAvgName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataAvgName.Location = New System.Drawing.Point(690, 127)
        Me.lblPcaDataAvgName.MarginTopBottom = 1
        Me.lblPcaDataAvgName.Name = "lblPcaDataAvgName"
        Me.lblPcaDataAvgName.Size = New System.Drawing.Size(109, 40)
        Me.lblPcaDataAvgName.Text = "Avg"
        Me.lblPcaDataAvgName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaBolusCount
        '
        Me.lblPcaBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaBolusCount.BackgroundRadius = 0
        Me.lblPcaBolusCount.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaBolusCount.Location = New System.Drawing.Point(205, 98)
        Me.lblPcaBolusCount.Name = "lblPcaBolusCount"
        Me.lblPcaBolusCount.Size = New System.Drawing.Size(139, 31)
        Me.lblPcaBolusCount.Text = "0"
        Me.lblPcaBolusCount.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblBolusDFlow
        '
        Me.lblBolusDFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusDFlow.BackgroundRadius = 0
        Me.lblBolusDFlow.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusDFlow.Location = New System.Drawing.Point(579, 167)
        Me.lblBolusDFlow.Name = "lblBolusDFlow"
        Me.lblBolusDFlow.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusDFlow.Tag = "measurement"
        Me.lblBolusDFlow.Text = "--"
        Me.lblBolusDFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusDVolume
        '
        Me.lblBolusDVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusDVolume.BackgroundRadius = 0
        Me.lblBolusDVolume.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusDVolume.Location = New System.Drawing.Point(579, 209)
        Me.lblBolusDVolume.Name = "lblBolusDVolume"
        Me.lblBolusDVolume.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusDVolume.Tag = "measurement"
        Me.lblBolusDVolume.Text = "--"
        Me.lblBolusDVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusDDuration
        '
        Me.lblBolusDDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusDDuration.BackgroundRadius = 0
        Me.lblBolusDDuration.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusDDuration.Location = New System.Drawing.Point(579, 251)
        Me.lblBolusDDuration.Name = "lblBolusDDuration"
        Me.lblBolusDDuration.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusDDuration.Tag = "measurement"
        Me.lblBolusDDuration.Text = "--"
        Me.lblBolusDDuration.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusDInterval
        '
        Me.lblBolusDInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusDInterval.BackgroundRadius = 0
        Me.lblBolusDInterval.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusDInterval.Location = New System.Drawing.Point(579, 293)
        Me.lblBolusDInterval.Name = "lblBolusDInterval"
        Me.lblBolusDInterval.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusDInterval.Tag = "measurement"
        Me.lblBolusDInterval.Text = "--"
        Me.lblBolusDInterval.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusD
        '
        Me.lblBolusD.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusD.BackgroundRadius = 0
        Me.lblBolusD.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusD.Location = New System.Drawing.Point(579, 127)
        Me.lblBolusD.Name = "lblBolusD"
        Me.lblBolusD.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusD.Tag = "measurement"
        Me.lblBolusD.Text = "--"
        Me.lblBolusD.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusCFlow
        '
        Me.lblBolusCFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusCFlow.BackgroundRadius = 0
        Me.lblBolusCFlow.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusCFlow.Location = New System.Drawing.Point(458, 167)
        Me.lblBolusCFlow.Name = "lblBolusCFlow"
        Me.lblBolusCFlow.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusCFlow.Tag = "measurement"
        Me.lblBolusCFlow.Text = "--"
        Me.lblBolusCFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusCVolume
        '
        Me.lblBolusCVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusCVolume.BackgroundRadius = 0
        Me.lblBolusCVolume.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusCVolume.Location = New System.Drawing.Point(458, 209)
        Me.lblBolusCVolume.Name = "lblBolusCVolume"
        Me.lblBolusCVolume.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusCVolume.Tag = "measurement"
        Me.lblBolusCVolume.Text = "--"
        Me.lblBolusCVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusCDuration
        '
        Me.lblBolusCDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusCDuration.BackgroundRadius = 0
        Me.lblBolusCDuration.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusCDuration.Location = New System.Drawing.Point(458, 251)
        Me.lblBolusCDuration.Name = "lblBolusCDuration"
        Me.lblBolusCDuration.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusCDuration.Tag = "measurement"
        Me.lblBolusCDuration.Text = "--"
        Me.lblBolusCDuration.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusCInterval
        '
        Me.lblBolusCInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusCInterval.BackgroundRadius = 0
        Me.lblBolusCInterval.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusCInterval.Location = New System.Drawing.Point(458, 293)
        Me.lblBolusCInterval.Name = "lblBolusCInterval"
        Me.lblBolusCInterval.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusCInterval.Tag = "measurement"
        Me.lblBolusCInterval.Text = "--"
        Me.lblBolusCInterval.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusC
        '
        Me.lblBolusC.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusC.BackgroundRadius = 0
        Me.lblBolusC.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusC.Location = New System.Drawing.Point(458, 127)
        Me.lblBolusC.Name = "lblBolusC"
        Me.lblBolusC.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusC.Tag = "measurement"
        Me.lblBolusC.Text = "--"
        Me.lblBolusC.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAvgFlow
        '
        Me.lblBolusAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAvgFlow.BackgroundRadius = 0
        Me.lblBolusAvgFlow.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAvgFlow.Location = New System.Drawing.Point(693, 167)
        Me.lblBolusAvgFlow.Name = "lblBolusAvgFlow"
        Me.lblBolusAvgFlow.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAvgFlow.Tag = "measurement"
        Me.lblBolusAvgFlow.Text = "--"
        Me.lblBolusAvgFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAvgVolume
        '
        Me.lblBolusAvgVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAvgVolume.BackgroundRadius = 0
        Me.lblBolusAvgVolume.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAvgVolume.Location = New System.Drawing.Point(693, 209)
        Me.lblBolusAvgVolume.Name = "lblBolusAvgVolume"
        Me.lblBolusAvgVolume.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAvgVolume.Tag = "measurement"
        Me.lblBolusAvgVolume.Text = "--"
        Me.lblBolusAvgVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAvgDuration
        '
        Me.lblBolusAvgDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAvgDuration.BackgroundRadius = 0
        Me.lblBolusAvgDuration.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAvgDuration.Location = New System.Drawing.Point(693, 251)
        Me.lblBolusAvgDuration.Name = "lblBolusAvgDuration"
        Me.lblBolusAvgDuration.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAvgDuration.Tag = "measurement"
        Me.lblBolusAvgDuration.Text = "--"
        Me.lblBolusAvgDuration.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAvgInterval
        '
        Me.lblBolusAvgInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAvgInterval.BackgroundRadius = 0
        Me.lblBolusAvgInterval.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAvgInterval.Location = New System.Drawing.Point(693, 293)
        Me.lblBolusAvgInterval.Name = "lblBolusAvgInterval"
        Me.lblBolusAvgInterval.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAvgInterval.Tag = "measurement"
        Me.lblBolusAvgInterval.Text = "--"
        Me.lblBolusAvgInterval.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusBFlow
        '
        Me.lblBolusBFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusBFlow.BackgroundRadius = 0
        Me.lblBolusBFlow.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusBFlow.Location = New System.Drawing.Point(348, 167)
        Me.lblBolusBFlow.Name = "lblBolusBFlow"
        Me.lblBolusBFlow.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusBFlow.Tag = "measurement"
        Me.lblBolusBFlow.Text = "--"
        Me.lblBolusBFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusBVolume
        '
        Me.lblBolusBVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusBVolume.BackgroundRadius = 0
        Me.lblBolusBVolume.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusBVolume.Location = New System.Drawing.Point(348, 209)
        Me.lblBolusBVolume.Name = "lblBolusBVolume"
        Me.lblBolusBVolume.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusBVolume.Tag = "measurement"
        Me.lblBolusBVolume.Text = "--"
        Me.lblBolusBVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusBDuration
        '
        Me.lblBolusBDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusBDuration.BackgroundRadius = 0
        Me.lblBolusBDuration.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusBDuration.Location = New System.Drawing.Point(348, 251)
        Me.lblBolusBDuration.Name = "lblBolusBDuration"
        Me.lblBolusBDuration.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusBDuration.Tag = "measurement"
        Me.lblBolusBDuration.Text = "--"
        Me.lblBolusBDuration.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusBInterval
        '
        Me.lblBolusBInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusBInterval.BackgroundRadius = 0
        Me.lblBolusBInterval.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusBInterval.Location = New System.Drawing.Point(348, 293)
        Me.lblBolusBInterval.Name = "lblBolusBInterval"
        Me.lblBolusBInterval.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusBInterval.Tag = "measurement"
        Me.lblBolusBInterval.Text = "--"
        Me.lblBolusBInterval.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusB
        '
        Me.lblBolusB.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusB.BackgroundRadius = 0
        Me.lblBolusB.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusB.Location = New System.Drawing.Point(346, 127)
        Me.lblBolusB.Name = "lblBolusB"
        Me.lblBolusB.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusB.Tag = "measurement"
        Me.lblBolusB.Text = "--"
        Me.lblBolusB.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAFlow
        '
        Me.lblBolusAFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAFlow.BackgroundRadius = 0
        Me.lblBolusAFlow.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAFlow.Location = New System.Drawing.Point(229, 167)
        Me.lblBolusAFlow.Name = "lblBolusAFlow"
        Me.lblBolusAFlow.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAFlow.Tag = "measurement"
        Me.lblBolusAFlow.Text = "--"
        Me.lblBolusAFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAVolume
        '
        Me.lblBolusAVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAVolume.BackgroundRadius = 0
        Me.lblBolusAVolume.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAVolume.Location = New System.Drawing.Point(229, 209)
        Me.lblBolusAVolume.Name = "lblBolusAVolume"
        Me.lblBolusAVolume.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAVolume.Tag = "measurement"
        Me.lblBolusAVolume.Text = "--"
        Me.lblBolusAVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusADuration
        '
        Me.lblBolusADuration.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusADuration.BackgroundRadius = 0
        Me.lblBolusADuration.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusADuration.Location = New System.Drawing.Point(229, 251)
        Me.lblBolusADuration.Name = "lblBolusADuration"
        Me.lblBolusADuration.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusADuration.Tag = "measurement"
        Me.lblBolusADuration.Text = "--"
        Me.lblBolusADuration.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusAInterval
        '
        Me.lblBolusAInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusAInterval.BackgroundRadius = 0
        Me.lblBolusAInterval.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusAInterval.Location = New System.Drawing.Point(229, 293)
        Me.lblBolusAInterval.Name = "lblBolusAInterval"
        Me.lblBolusAInterval.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusAInterval.Tag = "measurement"
        Me.lblBolusAInterval.Text = "--"
        Me.lblBolusAInterval.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblBolusA
        '
        Me.lblBolusA.BackColor = System.Drawing.Color.Transparent
        Me.lblBolusA.BackgroundRadius = 0
        Me.lblBolusA.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblBolusA.Location = New System.Drawing.Point(229, 127)
        Me.lblBolusA.Name = "lblBolusA"
        Me.lblBolusA.Size = New System.Drawing.Size(103, 40)
        Me.lblBolusA.Tag = "measurement"
        Me.lblBolusA.Text = "--"
        Me.lblBolusA.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDataBolusCountName
        '
        Me.lblPcaDataBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataBolusCountName.BackgroundRadius = 0
        Me.lblPcaDataBolusCountName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataBolusCountName.Location = New System.Drawing.Point(10, 95)
        Me.lblPcaDataBolusCountName.MarginTopBottom = 0
        Me.lblPcaDataBolusCountName.Name = "lblPcaDataBolusCountName"
        Me.lblPcaDataBolusCountName.Size = New System.Drawing.Size(184, 53)
        Me.lblPcaDataBolusCountName.Text = "Bolus Count"
        Me.lblPcaDataBolusCountName.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        '
        'lblPcaDataBolusFlowName
        '
        Me.lblPcaDataBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataBolusFlowName.BackgroundRadius = 0
        Me.lblPcaDataBolusFlowName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataBolusFlowName.Location = New System.Drawing.Point(5, 167)
        Me.lblPcaDataBolusFlowName.Name = "lblPcaDataBolusFlowName"
        Me.lblPcaDataBolusFlowName.Size = New System.Drawing.Size(204, 40)
        Me.lblPcaDataBolusFlowName.Text = "Bolus Flow (mL/hr)"
        '
        'lblPcaDataBolusDurationName
        '
        Me.lblPcaDataBolusDurationName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataBolusDurationName.BackgroundRadius = 0
        Me.lblPcaDataBolusDurationName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataBolusDurationName.Location = New System.Drawing.Point(5, 251)
        Me.lblPcaDataBolusDurationName.Name = "lblPcaDataBolusDurationName"
        Me.lblPcaDataBolusDurationName.Size = New System.Drawing.Size(213, 40)
        Me.lblPcaDataBolusDurationName.Text = "Bolus Duration (s)"
        '
        'lblPcaDataBolusIntervalName
        '
        Me.lblPcaDataBolusIntervalName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataBolusIntervalName.BackgroundRadius = 0
        Me.lblPcaDataBolusIntervalName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataBolusIntervalName.Location = New System.Drawing.Point(5, 293)
        Me.lblPcaDataBolusIntervalName.Name = "lblPcaDataBolusIntervalName"
        Me.lblPcaDataBolusIntervalName.Size = New System.Drawing.Size(204, 40)
        Me.lblPcaDataBolusIntervalName.Text = "Bolus Interval (s)"
        '
        'lblPcaDataBolusVolumeName
        '
        Me.lblPcaDataBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataBolusVolumeName.BackgroundRadius = 0
        Me.lblPcaDataBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataBolusVolumeName.Location = New System.Drawing.Point(5, 209)
        Me.lblPcaDataBolusVolumeName.Name = "lblPcaDataBolusVolumeName"
        Me.lblPcaDataBolusVolumeName.Size = New System.Drawing.Size(204, 40)
        Me.lblPcaDataBolusVolumeName.Text = "Bolus Volume (mL)"
        '
        'lblPcaInstFlow
        '
        Me.lblPcaInstFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaInstFlow.BackgroundRadius = 0
        Me.lblPcaInstFlow.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaInstFlow.Location = New System.Drawing.Point(559, 24)
        Me.lblPcaInstFlow.Name = "lblPcaInstFlow"
        Me.lblPcaInstFlow.Size = New System.Drawing.Size(139, 31)
        Me.lblPcaInstFlow.Text = "0"
        Me.lblPcaInstFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaDataInstFlowName
        '
        Me.lblPcaDataInstFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataInstFlowName.BackgroundRadius = 0
        Me.lblPcaDataInstFlowName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataInstFlowName.Location = New System.Drawing.Point(402, 24)
        Me.lblPcaDataInstFlowName.Name = "lblPcaDataInstFlowName"
        Me.lblPcaDataInstFlowName.Size = New System.Drawing.Size(171, 31)
        Me.lblPcaDataInstFlowName.Text = "Inst Flow:"
        '
        'lblPcaTotalVolume
        '
        Me.lblPcaTotalVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaTotalVolume.BackgroundRadius = 0
        Me.lblPcaTotalVolume.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaTotalVolume.Location = New System.Drawing.Point(205, 61)
        Me.lblPcaTotalVolume.Name = "lblPcaTotalVolume"
        Me.lblPcaTotalVolume.Size = New System.Drawing.Size(139, 31)
        Me.lblPcaTotalVolume.Text = "0"
        Me.lblPcaTotalVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaAvgFlow
        '
        Me.lblPcaAvgFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaAvgFlow.BackgroundRadius = 0
        Me.lblPcaAvgFlow.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaAvgFlow.Location = New System.Drawing.Point(559, 61)
        Me.lblPcaAvgFlow.Name = "lblPcaAvgFlow"
        Me.lblPcaAvgFlow.Size = New System.Drawing.Size(139, 31)
        Me.lblPcaAvgFlow.Text = "0"
        Me.lblPcaAvgFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaSeconds
        '
        Me.lblPcaSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaSeconds.BackgroundRadius = 0
        Me.lblPcaSeconds.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaSeconds.Location = New System.Drawing.Point(137, 24)
        Me.lblPcaSeconds.Name = "lblPcaSeconds"
        Me.lblPcaSeconds.Size = New System.Drawing.Size(207, 31)
        Me.lblPcaSeconds.Text = "00:00:00"
        Me.lblPcaSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaDataBasalFlowName
        '
        Me.lblPcaDataBasalFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataBasalFlowName.BackgroundRadius = 0
        Me.lblPcaDataBasalFlowName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataBasalFlowName.Location = New System.Drawing.Point(402, 61)
        Me.lblPcaDataBasalFlowName.Name = "lblPcaDataBasalFlowName"
        Me.lblPcaDataBasalFlowName.Size = New System.Drawing.Size(171, 31)
        Me.lblPcaDataBasalFlowName.Text = "Basal Flow:"
        '
        'lblPcaDataTimeName
        '
        Me.lblPcaDataTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDataTimeName.BackgroundRadius = 0
        Me.lblPcaDataTimeName.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDataTimeName.Location = New System.Drawing.Point(10, 24)
        Me.lblPcaDataTimeName.Name = "lblPcaDataTimeName"
        Me.lblPcaDataTimeName.Size = New System.Drawing.Size(99, 31)
        Me.lblPcaDataTimeName.Text = "Time:"
        '
        'pnlPcaDone
        '
        Me.pnlPcaDone.Controls.Add(Me.TLabel165)
        Me.pnlPcaDone.Controls.Add(Me.TLabel159)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaTestFailMsg)
        Me.pnlPcaDone.Controls.Add(Me.cmdPcaAbort)
        Me.pnlPcaDone.Controls.Add(Me.cmdPcaSaveData)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBolusCount)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBolusCountName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneVolume)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneFlow)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneSeconds)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneTotalVolumeName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBasalFlowName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneTimeName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAvgName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneDFlow)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneDVolume)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneDDuration)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneDInterval)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneD)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneCFlow)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneCVolume)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneCDuration)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneCInterval)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneC)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAvgFlow)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAvgVolume)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAvgDuration)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAvgInterval)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBFlow)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBVolume)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBDuration)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBInterval)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneB)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAFlow)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAVolume)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneADuration)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneAInterval)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneA)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBolusFlowName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBolusDurationName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBolusIntervalName)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaDoneBolusVolumeName)
        Me.pnlPcaDone.Controls.Add(Me.cmdPcaNextStep)
        Me.pnlPcaDone.Controls.Add(Me.cmdPcaRedoStep)
        Me.pnlPcaDone.Controls.Add(Me.cmdPcaPrevStep)
        Me.pnlPcaDone.Controls.Add(Me.lblPcaTestPassFail)
        Me.pnlPcaDone.Location = New System.Drawing.Point(80, 98)
        Me.pnlPcaDone.Name = "pnlPcaDone"
        Me.pnlPcaDone.Size = New System.Drawing.Size(800, 340)
        '
        'TLabel165
        '
        Me.TLabel165.BackColor = System.Drawing.Color.Transparent
        Me.TLabel165.BackgroundRadius = 0
        Me.TLabel165.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel165.Location = New System.Drawing.Point(710, 65)
        Me.TLabel165.Name = "TLabel165"
        Me.TLabel165.Size = New System.Drawing.Size(87, 31)
        Me.TLabel165.Text = "mL/hr"
        '
        'TLabel159
        '
        Me.TLabel159.BackColor = System.Drawing.Color.Transparent
        Me.TLabel159.BackgroundRadius = 0
        Me.TLabel159.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel159.Location = New System.Drawing.Point(338, 94)
        Me.TLabel159.Name = "TLabel159"
        Me.TLabel159.Size = New System.Drawing.Size(61, 31)
        Me.TLabel159.Text = "mL"
        '
        'lblPcaTestFailMsg
        '
        Me.lblPcaTestFailMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaTestFailMsg.BackgroundRadius = 0
        Me.lblPcaTestFailMsg.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaTestFailMsg.ForeColor = System.Drawing.Color.Red
        Me.lblPcaTestFailMsg.Location = New System.Drawing.Point(238, 0)
        Me.lblPcaTestFailMsg.Name = "lblPcaTestFailMsg"
        Me.lblPcaTestFailMsg.Size = New System.Drawing.Size(562, 37)
        Me.lblPcaTestFailMsg.Text = "TLabel78"
        Me.lblPcaTestFailMsg.TextAlignment = EvreRex.Common.Layout.Alignment.BottomLeft
        '
        'cmdPcaAbort
        '
        Me.cmdPcaAbort.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaAbort.BorderColor = System.Drawing.Color.Black
        Me.cmdPcaAbort.BorderColorDisabled = System.Drawing.Color.Black
        Me.cmdPcaAbort.BorderColorFocused = System.Drawing.Color.Black
        Me.cmdPcaAbort.BorderColorPressed = System.Drawing.Color.Black
        Me.cmdPcaAbort.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPcaAbort.ForeColor = System.Drawing.Color.White
        Me.cmdPcaAbort.GradientBackground.Color1 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackground.Color2 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackground.Color3 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackground.Color4 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundFocused.Color1 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundFocused.Color2 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundFocused.Color3 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundFocused.Color4 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundPressed.Color1 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundPressed.Color2 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundPressed.Color3 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.GradientBackgroundPressed.Color4 = System.Drawing.Color.RosyBrown
        Me.cmdPcaAbort.Location = New System.Drawing.Point(390, 271)
        Me.cmdPcaAbort.Name = "cmdPcaAbort"
        Me.cmdPcaAbort.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaAbort.TabIndex = 85
        Me.cmdPcaAbort.Tag = "alarm"
        Me.cmdPcaAbort.Text = "Abort"
        '
        'cmdPcaSaveData
        '
        Me.cmdPcaSaveData.BackColor = System.Drawing.Color.Transparent
        Me.cmdPcaSaveData.ForeColor = System.Drawing.Color.White
        Me.cmdPcaSaveData.Location = New System.Drawing.Point(673, 268)
        Me.cmdPcaSaveData.Name = "cmdPcaSaveData"
        Me.cmdPcaSaveData.Size = New System.Drawing.Size(120, 55)
        Me.cmdPcaSaveData.TabIndex = 46
        Me.cmdPcaSaveData.Text = "Save Results"
        '
        'lblPcaDoneBolusCount
        '
        Me.lblPcaDoneBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBolusCount.BackgroundRadius = 0
        Me.lblPcaDoneBolusCount.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBolusCount.Location = New System.Drawing.Point(568, 94)
        Me.lblPcaDoneBolusCount.Name = "lblPcaDoneBolusCount"
        Me.lblPcaDoneBolusCount.Size = New System.Drawing.Size(139, 31)
        Me.lblPcaDoneBolusCount.Text = "0"
        Me.lblPcaDoneBolusCount.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaDoneBolusCountName
        '
        Me.lblPcaDoneBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBolusCountName.BackgroundRadius = 0
        Me.lblPcaDoneBolusCountName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBolusCountName.Location = New System.Drawing.Point(405, 94)
        Me.lblPcaDoneBolusCountName.MarginTopBottom = 1
        Me.lblPcaDoneBolusCountName.Name = "lblPcaDoneBolusCountName"
        Me.lblPcaDoneBolusCountName.Size = New System.Drawing.Size(184, 44)
        Me.lblPcaDoneBolusCountName.Text = "Bolus Count"
        Me.lblPcaDoneBolusCountName.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        '
        'lblPcaDoneVolume
        '
        Me.lblPcaDoneVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneVolume.BackgroundRadius = 0
        Me.lblPcaDoneVolume.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneVolume.Location = New System.Drawing.Point(200, 94)
        Me.lblPcaDoneVolume.Name = "lblPcaDoneVolume"
        Me.lblPcaDoneVolume.Size = New System.Drawing.Size(139, 31)
        Me.lblPcaDoneVolume.Text = "0"
        Me.lblPcaDoneVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaDoneFlow
        '
        Me.lblPcaDoneFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneFlow.BackgroundRadius = 0
        Me.lblPcaDoneFlow.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneFlow.Location = New System.Drawing.Point(563, 65)
        Me.lblPcaDoneFlow.Name = "lblPcaDoneFlow"
        Me.lblPcaDoneFlow.Size = New System.Drawing.Size(144, 31)
        Me.lblPcaDoneFlow.Text = "0"
        Me.lblPcaDoneFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaDoneSeconds
        '
        Me.lblPcaDoneSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneSeconds.BackgroundRadius = 0
        Me.lblPcaDoneSeconds.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneSeconds.Location = New System.Drawing.Point(154, 65)
        Me.lblPcaDoneSeconds.Name = "lblPcaDoneSeconds"
        Me.lblPcaDoneSeconds.Size = New System.Drawing.Size(190, 31)
        Me.lblPcaDoneSeconds.Text = "00:00:00"
        Me.lblPcaDoneSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblPcaDoneTotalVolumeName
        '
        Me.lblPcaDoneTotalVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneTotalVolumeName.BackgroundRadius = 0
        Me.lblPcaDoneTotalVolumeName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneTotalVolumeName.Location = New System.Drawing.Point(20, 94)
        Me.lblPcaDoneTotalVolumeName.Name = "lblPcaDoneTotalVolumeName"
        Me.lblPcaDoneTotalVolumeName.Size = New System.Drawing.Size(225, 31)
        Me.lblPcaDoneTotalVolumeName.Text = "Total Volume:"
        '
        'lblPcaDoneBasalFlowName
        '
        Me.lblPcaDoneBasalFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneBasalFlowName.BackgroundRadius = 0
        Me.lblPcaDoneBasalFlowName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneBasalFlowName.Location = New System.Drawing.Point(405, 65)
        Me.lblPcaDoneBasalFlowName.Name = "lblPcaDoneBasalFlowName"
        Me.lblPcaDoneBasalFlowName.Size = New System.Drawing.Size(171, 31)
        Me.lblPcaDoneBasalFlowName.Text = "Basal Flow:"
        '
        'lblPcaDoneTimeName
        '
        Me.lblPcaDoneTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneTimeName.BackgroundRadius = 0
        Me.lblPcaDoneTimeName.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneTimeName.Location = New System.Drawing.Point(20, 65)
        Me.lblPcaDoneTimeName.Name = "lblPcaDoneTimeName"
        Me.lblPcaDoneTimeName.Size = New System.Drawing.Size(99, 31)
        Me.lblPcaDoneTimeName.Text = "Time:"
        '
        'lblPcaDoneAvgName
        '
        Me.lblPcaDoneAvgName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneAvgName.BackgroundRadius = 0
        Me.lblPcaDoneAvgName.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneAvgName.Location = New System.Drawing.Point(671, 130)
        Me.lblPcaDoneAvgName.Name = "lblPcaDoneAvgName"
        Me.lblPcaDoneAvgName.Size = New System.Drawing.Size(103, 36)
        Me.lblPcaDoneAvgName.Text = "Avg"
        Me.lblPcaDoneAvgName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDoneDFlow
        '
        Me.lblPcaDoneDFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneDFlow.BackgroundRadius = 0
        Me.lblPcaDoneDFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneDFlow.Location = New System.Drawing.Point(557, 166)
        Me.lblPcaDoneDFlow.Name = "lblPcaDoneDFlow"
        Me.lblPcaDoneDFlow.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneDFlow.Tag = "measurement"
        Me.lblPcaDoneDFlow.Text = "--"
        Me.lblPcaDoneDFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDoneDVolume
        '
        Me.lblPcaDoneDVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneDVolume.BackgroundRadius = 0
        Me.lblPcaDoneDVolume.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneDVolume.Location = New System.Drawing.Point(557, 191)
        Me.lblPcaDoneDVolume.Name = "lblPcaDoneDVolume"
        Me.lblPcaDoneDVolume.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneDVolume.Tag = "measurement"
        Me.lblPcaDoneDVolume.Text = "--"
        Me.lblPcaDoneDVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDoneDDuration
        '
        Me.lblPcaDoneDDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneDDuration.BackgroundRadius = 0
        Me.lblPcaDoneDDuration.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneDDuration.Location = New System.Drawing.Point(557, 216)
        Me.lblPcaDoneDDuration.Name = "lblPcaDoneDDuration"
        Me.lblPcaDoneDDuration.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneDDuration.Tag = "measurement"
        Me.lblPcaDoneDDuration.Text = "--"
        Me.lblPcaDoneDDuration.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDoneDInterval
        '
        Me.lblPcaDoneDInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneDInterval.BackgroundRadius = 0
        Me.lblPcaDoneDInterval.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneDInterval.Location = New System.Drawing.Point(557, 241)
        Me.lblPcaDoneDInterval.Name = "lblPcaDoneDInterval"
        Me.lblPcaDoneDInterval.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneDInterval.Tag = "measurement"
        Me.lblPcaDoneDInterval.Text = "--"
        Me.lblPcaDoneDInterval.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDoneD
        '
        Me.lblPcaDoneD.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneD.BackgroundRadius = 0
        Me.lblPcaDoneD.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaDoneD.Location = New System.Drawing.Point(557, 141)
        Me.lblPcaDoneD.Name = "lblPcaDoneD"
        Me.lblPcaDoneD.Size = New System.Drawing.Size(103, 25)
        Me.lblPcaDoneD.Tag = "measurement"
        Me.lblPcaDoneD.Text = "--"
        Me.lblPcaDoneD.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaDoneCFlow
        '
        Me.lblPcaDoneCFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaDoneCFlow.BackgroundRadius = 0
        Me.lblPcaDoneCFlow.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
    End Sub

End Class
