Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim TouchHandlerConfiguration10 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim TouchHandlerConfiguration11 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        '
        'cmdFlowGraphVolume
        '
        Me.cmdFlowGraphVolume.Size = New System.Drawing.Size(134, 40)
        Me.cmdFlowGraphVolume.TabIndex = 4
        Me.cmdFlowGraphVolume.Tag = "graph"
        Me.cmdFlowGraphVolume.Text = "Volume"
        '
        'cmdFlowGraphPercentError
        '
        Me.cmdFlowGraphPercentError.BackColor = System.Drawing.Color.Transparent
        Me.cmdFlowGraphPercentError.ForeColor = System.Drawing.Color.White
        Me.cmdFlowGraphPercentError.GradientBackgroundFocused.Color1 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdFlowGraphPercentError.GradientBackgroundFocused.Color2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdFlowGraphPercentError.GradientBackgroundFocused.Color3 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdFlowGraphPercentError.GradientBackgroundFocused.Color4 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdFlowGraphPercentError.Location = New System.Drawing.Point(655, 101)
        Me.cmdFlowGraphPercentError.Name = "cmdFlowGraphPercentError"
        Me.cmdFlowGraphPercentError.Size = New System.Drawing.Size(134, 40)
        Me.cmdFlowGraphPercentError.TabIndex = 3
        Me.cmdFlowGraphPercentError.Tag = "graph"
        Me.cmdFlowGraphPercentError.Text = "Percent Error"
        '
        'chtFlow
        '
        Me.chtFlow.BackColor = System.Drawing.Color.Transparent
        Me.chtFlow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chtFlow.Location = New System.Drawing.Point(0, 0)
        Me.chtFlow.Name = "chtFlow"
        Me.chtFlow.Size = New System.Drawing.Size(638, 340)
        Me.chtFlow.TabIndex = 0
        '
        'pnlFlowInstr
        '
        Me.pnlFlowInstr.Controls.Add(Me.RoundTextBoxMultiline2)
        Me.pnlFlowInstr.Location = New System.Drawing.Point(36, 174)
        Me.pnlFlowInstr.Name = "pnlFlowInstr"
        Me.pnlFlowInstr.Size = New System.Drawing.Size(800, 265)
        '
        'RoundTextBoxMultiline2
        '
        Me.RoundTextBoxMultiline2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.RoundTextBoxMultiline2.Location = New System.Drawing.Point(10, 38)
        Me.RoundTextBoxMultiline2.Name = "RoundTextBoxMultiline2"
        Me.RoundTextBoxMultiline2.OpacityPercent = CType(80, Byte)
        Me.RoundTextBoxMultiline2.Radius = 16
        Me.RoundTextBoxMultiline2.Size = New System.Drawing.Size(780, 213)
        Me.RoundTextBoxMultiline2.TabIndex = 0
        Me.RoundTextBoxMultiline2.Text = "RoundTextBoxMultiline2"
        '
        'lblFlowStatus
        '
        Me.lblFlowStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowStatus.BackgroundRadius = 0
        Me.lblFlowStatus.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblFlowStatus.Location = New System.Drawing.Point(248, 4)
        Me.lblFlowStatus.MarginLeftRight = 0
        Me.lblFlowStatus.Name = "lblFlowStatus"
        Me.lblFlowStatus.Size = New System.Drawing.Size(136, 58)
        Me.lblFlowStatus.Text = "Status"
        '
        'lblFlowTestTemplate
        '
        Me.lblFlowTestTemplate.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowTestTemplate.BackgroundRadius = 0
        Me.lblFlowTestTemplate.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblFlowTestTemplate.Location = New System.Drawing.Point(133, 390)
        Me.lblFlowTestTemplate.Name = "lblFlowTestTemplate"
        Me.lblFlowTestTemplate.Size = New System.Drawing.Size(532, 30)
        Me.lblFlowTestTemplate.Text = "TLabel3"
        Me.lblFlowTestTemplate.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'cmdFlowSaveTest
        '
        Me.cmdFlowSaveTest.BackColor = System.Drawing.Color.Transparent
        Me.cmdFlowSaveTest.ForeColor = System.Drawing.Color.White
        Me.cmdFlowSaveTest.Location = New System.Drawing.Point(671, 80)
        Me.cmdFlowSaveTest.Name = "cmdFlowSaveTest"
        Me.cmdFlowSaveTest.Size = New System.Drawing.Size(120, 55)
        Me.cmdFlowSaveTest.TabIndex = 5
        Me.cmdFlowSaveTest.Text = "Save Setup"
        '
        'pnlFlow1
        '
        Me.pnlFlow1.Controls.Add(Me.lstFlow1)
        Me.pnlFlow1.Location = New System.Drawing.Point(133, 91)
        Me.pnlFlow1.Name = "pnlFlow1"
        Me.pnlFlow1.Size = New System.Drawing.Size(532, 296)
        Me.pnlFlow1.Tag = "touchlist"
        '
        'lstFlow1
        '
        Me.lstFlow1.Size = New System.Drawing.Size(518, 286)
        Me.lstFlow1.Location = New System.Drawing.Point(7, 7)
        Me.lstFlow1.Name = "lstFlow1"
        Me.lstFlow1.TabIndex = 0
        TouchHandlerConfiguration10.DragThreshold = 5
        Me.lstFlow1.TouchConfig = TouchHandlerConfiguration10
        '
        'cmdFlowBack
        '
        Me.cmdFlowBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdFlowBack.ForeColor = System.Drawing.Color.White
        Me.cmdFlowBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdFlowBack.Name = "cmdFlowBack"
        Me.cmdFlowBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdFlowBack.TabIndex = 3
        Me.cmdFlowBack.Text = "Back"
        '
        'cmdFlowGraph
        '
        Me.cmdFlowGraph.BackColor = System.Drawing.Color.Transparent
        Me.cmdFlowGraph.ForeColor = System.Drawing.Color.White
        Me.cmdFlowGraph.Location = New System.Drawing.Point(390, 11)
        Me.cmdFlowGraph.Name = "cmdFlowGraph"
        Me.cmdFlowGraph.Size = New System.Drawing.Size(120, 55)
        Me.cmdFlowGraph.TabIndex = 2
        Me.cmdFlowGraph.Text = "Show Graph"
        '
        'cmdFlowStartStop
        '
        Me.cmdFlowStartStop.BackColor = System.Drawing.Color.Transparent
        Me.cmdFlowStartStop.ForeColor = System.Drawing.Color.White
        Me.cmdFlowStartStop.Location = New System.Drawing.Point(532, 11)
        Me.cmdFlowStartStop.Name = "cmdFlowStartStop"
        Me.cmdFlowStartStop.Size = New System.Drawing.Size(120, 55)
        Me.cmdFlowStartStop.TabIndex = 1
        Me.cmdFlowStartStop.Text = "Start"
        '
        'lblFlowTest
        '
        Me.lblFlowTest.BackColor = System.Drawing.Color.Transparent
        Me.lblFlowTest.BackgroundRadius = 0
        Me.lblFlowTest.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblFlowTest.Location = New System.Drawing.Point(3, 4)
        Me.lblFlowTest.MarginTopBottom = 1
        Me.lblFlowTest.Name = "lblFlowTest"
        Me.lblFlowTest.Size = New System.Drawing.Size(381, 81)
        Me.lblFlowTest.Text = "Flow Test"
        Me.lblFlowTest.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        '
        'msgError
        '
        Me.msgError.Buttons = New String() {"Ok", "Cancel"}
        Me.msgError.Text = ""
        Me.msgError.Title = ""
        '
        'msgPrimeDrain
        '
        Me.msgPrimeDrain.Buttons = New String() {"Ok", "Cancel"}
        '
        'tmrReadData
        '
        Me.tmrReadData.Interval = 500
        '
        'pnlDebugCommunications
        '
        Me.pnlDebugCommunications.Controls.Add(Me.cboComPort)
        Me.pnlDebugCommunications.Controls.Add(Me.cmdClearDebugText)
        Me.pnlDebugCommunications.Controls.Add(Me.cmdDebugBack)
        Me.pnlDebugCommunications.Controls.Add(Me.chkDebugTerminal)
        Me.pnlDebugCommunications.Controls.Add(Me.lblDebugCommsTitle)
        Me.pnlDebugCommunications.Controls.Add(Me.txtComInput)
        Me.pnlDebugCommunications.Controls.Add(Me.lblDebugCommPort)
        Me.pnlDebugCommunications.Controls.Add(Me.cmdSendDropDown)
        Me.pnlDebugCommunications.Controls.Add(Me.cboSendCommand)
        Me.pnlDebugCommunications.Controls.Add(Me.cmdExit)
        Me.pnlDebugCommunications.Location = New System.Drawing.Point(1922, 21)
        Me.pnlDebugCommunications.Name = "pnlDebugCommunications"
        Me.pnlDebugCommunications.Size = New System.Drawing.Size(800, 420)
        '
        'cmdDebugBack
        '
        Me.cmdDebugBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdDebugBack.ForeColor = System.Drawing.Color.White
        Me.cmdDebugBack.Location = New System.Drawing.Point(683, 11)
        Me.cmdDebugBack.Name = "cmdDebugBack"
        Me.cmdDebugBack.Size = New System.Drawing.Size(107, 33)
        Me.cmdDebugBack.TabIndex = 4
        Me.cmdDebugBack.Text = "Back"
        '
        'lblDebugCommsTitle
        '
        Me.lblDebugCommsTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblDebugCommsTitle.BackgroundRadius = 0
        Me.lblDebugCommsTitle.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblDebugCommsTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblDebugCommsTitle.Name = "lblDebugCommsTitle"
        Me.lblDebugCommsTitle.Size = New System.Drawing.Size(414, 48)
        Me.lblDebugCommsTitle.Text = "Debug Communications"
        '
        'pnlConfiguring
        '
        Me.pnlConfiguring.BorderColor = System.Drawing.Color.Black
        Me.pnlConfiguring.Controls.Add(Me.lblConfiguringText2)
        Me.pnlConfiguring.Controls.Add(Me.lblConfiguringText1)
        Me.pnlConfiguring.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlConfiguring.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlConfiguring.Location = New System.Drawing.Point(2932, 237)
        Me.pnlConfiguring.Name = "pnlConfiguring"
        Me.pnlConfiguring.Size = New System.Drawing.Size(600, 300)
        '
        'lblConfiguringText2
        '
        Me.lblConfiguringText2.BackColor = System.Drawing.Color.Transparent
        Me.lblConfiguringText2.BackgroundRadius = 0
        Me.lblConfiguringText2.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblConfiguringText2.Location = New System.Drawing.Point(0, 151)
        Me.lblConfiguringText2.Name = "lblConfiguringText2"
        Me.lblConfiguringText2.Size = New System.Drawing.Size(600, 100)
        Me.lblConfiguringText2.Text = "Please Wait"
        Me.lblConfiguringText2.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblConfiguringText1
        '
        Me.lblConfiguringText1.BackColor = System.Drawing.Color.Transparent
        Me.lblConfiguringText1.BackgroundRadius = 0
        Me.lblConfiguringText1.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblConfiguringText1.Location = New System.Drawing.Point(0, 50)
        Me.lblConfiguringText1.Name = "lblConfiguringText1"
        Me.lblConfiguringText1.Size = New System.Drawing.Size(600, 100)
        Me.lblConfiguringText1.Text = "Configuring Test"
        Me.lblConfiguringText1.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'pnlASResults
        '
        Me.pnlASResults.Controls.Add(Me.lblAsResultsTitle)
        Me.pnlASResults.Controls.Add(Me.pnlAsResults1)
        Me.pnlASResults.Controls.Add(Me.cmdAsResultsBack)
        Me.pnlASResults.Controls.Add(Me.cmdAsResultsNextDut)
        Me.pnlASResults.Controls.Add(Me.cmdAsResultsPrintReport)
        Me.pnlASResults.Controls.Add(Me.cmdAsResultsSaveResults)
        Me.pnlASResults.Location = New System.Drawing.Point(504, 577)
        Me.pnlASResults.Name = "pnlASResults"
        Me.pnlASResults.Size = New System.Drawing.Size(800, 420)
        '
        'lblAsResultsTitle
        '
        Me.lblAsResultsTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblAsResultsTitle.BackgroundRadius = 0
        Me.lblAsResultsTitle.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblAsResultsTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblAsResultsTitle.MarginTopBottom = 0
        Me.lblAsResultsTitle.Name = "lblAsResultsTitle"
        Me.lblAsResultsTitle.Size = New System.Drawing.Size(283, 95)
        Me.lblAsResultsTitle.Text = "AutoSequence Results"
        Me.lblAsResultsTitle.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        '
        'pnlAsResults1
        '
        Me.pnlAsResults1.Controls.Add(Me.pnlAsResultsPrintSelect)
        Me.pnlAsResults1.Controls.Add(Me.lstAsResults1)
        Me.pnlAsResults1.Location = New System.Drawing.Point(47, 103)
        Me.pnlAsResults1.Name = "pnlAsResults1"
        Me.pnlAsResults1.Size = New System.Drawing.Size(700, 300)
        Me.pnlAsResults1.Tag = "touchlist"
        '
        'pnlAsResultsPrintSelect
        '
        Me.pnlAsResultsPrintSelect.BorderColor = System.Drawing.Color.Black
        Me.pnlAsResultsPrintSelect.Controls.Add(Me.TLabel193)
        Me.pnlAsResultsPrintSelect.Controls.Add(Me.cmdAsResultsPrintPdf)
        Me.pnlAsResultsPrintSelect.Controls.Add(Me.cmdAsResultsPrintLocal)
        Me.pnlAsResultsPrintSelect.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlAsResultsPrintSelect.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlAsResultsPrintSelect.Location = New System.Drawing.Point(175, 59)
        Me.pnlAsResultsPrintSelect.Name = "pnlAsResultsPrintSelect"
        Me.pnlAsResultsPrintSelect.Radius = 10
        Me.pnlAsResultsPrintSelect.Size = New System.Drawing.Size(350, 183)
        Me.pnlAsResultsPrintSelect.Visible = False
        '
        'TLabel193
        '
        Me.TLabel193.BackColor = System.Drawing.Color.Transparent
        Me.TLabel193.BackgroundRadius = 0
        Me.TLabel193.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel193.Location = New System.Drawing.Point(0, 23)
        Me.TLabel193.Name = "TLabel193"
        Me.TLabel193.Size = New System.Drawing.Size(350, 45)
        Me.TLabel193.Text = "Please Select"
        Me.TLabel193.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'cmdAsResultsPrintPdf
        '
        Me.cmdAsResultsPrintPdf.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsResultsPrintPdf.ForeColor = System.Drawing.Color.White
        Me.cmdAsResultsPrintPdf.Location = New System.Drawing.Point(44, 88)
        Me.cmdAsResultsPrintPdf.Name = "cmdAsResultsPrintPdf"
        Me.cmdAsResultsPrintPdf.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsResultsPrintPdf.TabIndex = 15
        Me.cmdAsResultsPrintPdf.Text = "PDF"
        '
        'cmdAsResultsPrintLocal
        '
        Me.cmdAsResultsPrintLocal.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsResultsPrintLocal.ForeColor = System.Drawing.Color.White
        Me.cmdAsResultsPrintLocal.Location = New System.Drawing.Point(184, 88)
        Me.cmdAsResultsPrintLocal.Name = "cmdAsResultsPrintLocal"
        Me.cmdAsResultsPrintLocal.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsResultsPrintLocal.TabIndex = 14
        Me.cmdAsResultsPrintLocal.Text = "Local Printer"
        '
        'lstAsResults1
        '
        Me.lstAsResults1.Size = New System.Drawing.Size(686, 290)
        Me.lstAsResults1.Location = New System.Drawing.Point(7, 7)
        Me.lstAsResults1.Name = "lstAsResults1"
        Me.lstAsResults1.TabIndex = 0
        TouchHandlerConfiguration11.DragThreshold = 5
        Me.lstAsResults1.TouchConfig = TouchHandlerConfiguration11
        '
        'cmdAsResultsBack
        '
        Me.cmdAsResultsBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsResultsBack.ForeColor = System.Drawing.Color.White
        Me.cmdAsResultsBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdAsResultsBack.Name = "cmdAsResultsBack"
        Me.cmdAsResultsBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsResultsBack.TabIndex = 35
        Me.cmdAsResultsBack.Text = "Back"
        '
        'cmdAsResultsNextDut
        '
        Me.cmdAsResultsNextDut.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsResultsNextDut.ForeColor = System.Drawing.Color.White
        Me.cmdAsResultsNextDut.Location = New System.Drawing.Point(544, 11)
        Me.cmdAsResultsNextDut.Name = "cmdAsResultsNextDut"
        Me.cmdAsResultsNextDut.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsResultsNextDut.TabIndex = 34
        Me.cmdAsResultsNextDut.Text = "Next DUT"
        '
        'cmdAsResultsPrintReport
        '
        Me.cmdAsResultsPrintReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsResultsPrintReport.ForeColor = System.Drawing.Color.White
        Me.cmdAsResultsPrintReport.Location = New System.Drawing.Point(418, 11)
        Me.cmdAsResultsPrintReport.Name = "cmdAsResultsPrintReport"
        Me.cmdAsResultsPrintReport.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsResultsPrintReport.TabIndex = 33
        Me.cmdAsResultsPrintReport.Text = "Print Report"
        '
        'cmdAsResultsSaveResults
        '
        Me.cmdAsResultsSaveResults.BackColor = System.Drawing.Color.Transparent
        Me.cmdAsResultsSaveResults.ForeColor = System.Drawing.Color.White
        Me.cmdAsResultsSaveResults.Location = New System.Drawing.Point(292, 11)
        Me.cmdAsResultsSaveResults.Name = "cmdAsResultsSaveResults"
        Me.cmdAsResultsSaveResults.Size = New System.Drawing.Size(120, 55)
        Me.cmdAsResultsSaveResults.TabIndex = 32
        Me.cmdAsResultsSaveResults.Text = "Save Results"
        '
        'pnlDutInfo
        '
        Me.pnlDutInfo.Controls.Add(Me.cmdDutInfoClear)
        Me.pnlDutInfo.Controls.Add(Me.cmdDutInfoBack)
        Me.pnlDutInfo.Controls.Add(Me.cmdDutInfoNext)
        Me.pnlDutInfo.Controls.Add(Me.txtDutTechnician)
        Me.pnlDutInfo.Controls.Add(Me.txtDutSerial)
        Me.pnlDutInfo.Controls.Add(Me.txtDutModel)
        Me.pnlDutInfo.Controls.Add(Me.txtDutManuf)
        Me.pnlDutInfo.Controls.Add(Me.txtDutPumpId)
        Me.pnlDutInfo.Controls.Add(Me.lblDutTechnician)
        Me.pnlDutInfo.Controls.Add(Me.lblDutSerial)
        Me.pnlDutInfo.Controls.Add(Me.lblDutModel)
        Me.pnlDutInfo.Controls.Add(Me.lblDutManuf)
        Me.pnlDutInfo.Controls.Add(Me.lblDutPumpId)
        Me.pnlDutInfo.Controls.Add(Me.lblDutInformationTitle)
        Me.pnlDutInfo.Location = New System.Drawing.Point(1878, 83)
        Me.pnlDutInfo.Name = "pnlDutInfo"
        Me.pnlDutInfo.Size = New System.Drawing.Size(800, 420)
        '
        'cmdDutInfoClear
        '
        Me.cmdDutInfoClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdDutInfoClear.ForeColor = System.Drawing.Color.White
        Me.cmdDutInfoClear.Location = New System.Drawing.Point(532, 11)
        Me.cmdDutInfoClear.Name = "cmdDutInfoClear"
        Me.cmdDutInfoClear.Size = New System.Drawing.Size(120, 55)
        Me.cmdDutInfoClear.TabIndex = 47
        Me.cmdDutInfoClear.Text = "Clear"
        '
        'cmdDutInfoBack
        '
        Me.cmdDutInfoBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdDutInfoBack.ForeColor = System.Drawing.Color.White
        Me.cmdDutInfoBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdDutInfoBack.Name = "cmdDutInfoBack"
        Me.cmdDutInfoBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdDutInfoBack.TabIndex = 40
        Me.cmdDutInfoBack.Text = "Back"
        '
        'cmdDutInfoNext
        '
        Me.cmdDutInfoNext.BackColor = System.Drawing.Color.Transparent
        Me.cmdDutInfoNext.ForeColor = System.Drawing.Color.White
        Me.cmdDutInfoNext.Location = New System.Drawing.Point(661, 351)
        Me.cmdDutInfoNext.Name = "cmdDutInfoNext"
        Me.cmdDutInfoNext.Size = New System.Drawing.Size(120, 55)
        Me.cmdDutInfoNext.TabIndex = 33
        Me.cmdDutInfoNext.Text = "Next"
        '
        'txtDutTechnician
        '
        Me.txtDutTechnician.BackColor = System.Drawing.Color.White
        Me.txtDutTechnician.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtDutTechnician.Location = New System.Drawing.Point(229, 279)
        Me.txtDutTechnician.Name = "txtDutTechnician"
        Me.txtDutTechnician.Size = New System.Drawing.Size(235, 33)
        Me.txtDutTechnician.TabIndex = 14
        '
        'txtDutSerial
        '
        Me.txtDutSerial.BackColor = System.Drawing.Color.White
        Me.txtDutSerial.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtDutSerial.Location = New System.Drawing.Point(229, 240)
        Me.txtDutSerial.Name = "txtDutSerial"
        Me.txtDutSerial.Size = New System.Drawing.Size(235, 33)
        Me.txtDutSerial.TabIndex = 13
        '
        'txtDutModel
        '
        Me.txtDutModel.BackColor = System.Drawing.Color.White
        Me.txtDutModel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtDutModel.Location = New System.Drawing.Point(229, 198)
        Me.txtDutModel.Name = "txtDutModel"
        Me.txtDutModel.Size = New System.Drawing.Size(235, 33)
        Me.txtDutModel.TabIndex = 12
        '
        'txtDutManuf
        '
        Me.txtDutManuf.BackColor = System.Drawing.Color.White
        Me.txtDutManuf.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtDutManuf.Location = New System.Drawing.Point(229, 159)
        Me.txtDutManuf.Name = "txtDutManuf"
        Me.txtDutManuf.Size = New System.Drawing.Size(235, 33)
        Me.txtDutManuf.TabIndex = 11
        '
        'txtDutPumpId
        '
        Me.txtDutPumpId.BackColor = System.Drawing.Color.White
        Me.txtDutPumpId.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtDutPumpId.Location = New System.Drawing.Point(229, 118)
        Me.txtDutPumpId.Name = "txtDutPumpId"
        Me.txtDutPumpId.Size = New System.Drawing.Size(235, 33)
        Me.txtDutPumpId.TabIndex = 10
        '
        'lblDutTechnician
        '
        Me.lblDutTechnician.BackColor = System.Drawing.Color.Transparent
        Me.lblDutTechnician.BackgroundRadius = 0
        Me.lblDutTechnician.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblDutTechnician.Location = New System.Drawing.Point(20, 279)
        Me.lblDutTechnician.Name = "lblDutTechnician"
        Me.lblDutTechnician.Size = New System.Drawing.Size(204, 33)
        Me.lblDutTechnician.Text = "Tested By:"
        Me.lblDutTechnician.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblDutSerial
        '
        Me.lblDutSerial.BackColor = System.Drawing.Color.Transparent
        Me.lblDutSerial.BackgroundRadius = 0
        Me.lblDutSerial.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblDutSerial.Location = New System.Drawing.Point(20, 240)
        Me.lblDutSerial.Name = "lblDutSerial"
        Me.lblDutSerial.Size = New System.Drawing.Size(204, 33)
        Me.lblDutSerial.Text = "Serial Number:"
        Me.lblDutSerial.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblDutModel
        '
        Me.lblDutModel.BackColor = System.Drawing.Color.Transparent
        Me.lblDutModel.BackgroundRadius = 0
        Me.lblDutModel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblDutModel.Location = New System.Drawing.Point(20, 198)
        Me.lblDutModel.Name = "lblDutModel"
        Me.lblDutModel.Size = New System.Drawing.Size(204, 33)
        Me.lblDutModel.Text = "Model:"
        Me.lblDutModel.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblDutManuf
        '
        Me.lblDutManuf.BackColor = System.Drawing.Color.Transparent
        Me.lblDutManuf.BackgroundRadius = 0
        Me.lblDutManuf.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblDutManuf.Location = New System.Drawing.Point(20, 159)
        Me.lblDutManuf.Name = "lblDutManuf"
        Me.lblDutManuf.Size = New System.Drawing.Size(204, 33)
        Me.lblDutManuf.Text = "Manufacturer:"
        Me.lblDutManuf.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblDutPumpId
        '
        Me.lblDutPumpId.BackColor = System.Drawing.Color.Transparent
        Me.lblDutPumpId.BackgroundRadius = 0
        Me.lblDutPumpId.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lblDutPumpId.Location = New System.Drawing.Point(3, 118)
        Me.lblDutPumpId.Name = "lblDutPumpId"
        Me.lblDutPumpId.Size = New System.Drawing.Size(221, 33)
        Me.lblDutPumpId.Text = "Infusion Pump  ID:"
        Me.lblDutPumpId.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        '
        'lblDutInformationTitle
        '
        Me.lblDutInformationTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblDutInformationTitle.BackgroundRadius = 0
        Me.lblDutInformationTitle.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblDutInformationTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblDutInformationTitle.Name = "lblDutInformationTitle"
        Me.lblDutInformationTitle.Size = New System.Drawing.Size(446, 49)
        Me.lblDutInformationTitle.Text = "DUT Information"
        '
        'pnlPcaTest
        '
        Me.pnlPcaTest.Controls.Add(Me.lblPcaTitle)
        Me.pnlPcaTest.Controls.Add(Me.pnlPcaGraph)
        Me.pnlPcaTest.Controls.Add(Me.pnlPcaData)
        Me.pnlPcaTest.Controls.Add(Me.pnlPcaDone)
        Me.pnlPcaTest.Controls.Add(Me.lblPcaStatus)
        Me.pnlPcaTest.Controls.Add(Me.lblPcaTestTemplate)
        Me.pnlPcaTest.Controls.Add(Me.cmdPcaSaveTest)
        Me.pnlPcaTest.Controls.Add(Me.pnlPca1)
        Me.pnlPcaTest.Controls.Add(Me.cmdPcaBack)
        Me.pnlPcaTest.Controls.Add(Me.cmdPcaGraph)
        Me.pnlPcaTest.Controls.Add(Me.cmdPcaStartStop)
        Me.pnlPcaTest.Controls.Add(Me.lblPcaTest)
        Me.pnlPcaTest.Location = New System.Drawing.Point(896, 49)
        Me.pnlPcaTest.Name = "pnlPcaTest"
        Me.pnlPcaTest.Size = New System.Drawing.Size(800, 420)
        '
        'lblPcaTitle
        '
        Me.lblPcaTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaTitle.BackgroundRadius = 0
        Me.lblPcaTitle.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblPcaTitle.Location = New System.Drawing.Point(3, 57)
        Me.lblPcaTitle.Name = "lblPcaTitle"
        Me.lblPcaTitle.Size = New System.Drawing.Size(381, 30)
        Me.lblPcaTitle.Text = "Step x/y - this is a title"
        Me.lblPcaTitle.WrapperMode = EvreRex.Common.TextRenderer.TextWrappingModes.Word
        '
        'pnlPcaGraph
        '
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphSeconds)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphElapsedTimeName)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBolusVolume)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBolusVolumeName)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBolusFlow)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBolusFlowName)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBasalFlow)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBasalFlowName)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBolusCount)
        Me.pnlPcaGraph.Controls.Add(Me.lblPcaGraphBolusCountName)
        Me.pnlPcaGraph.Controls.Add(Me.chtPca)
        Me.pnlPcaGraph.Location = New System.Drawing.Point(10, 146)
        Me.pnlPcaGraph.Name = "pnlPcaGraph"
        Me.pnlPcaGraph.Size = New System.Drawing.Size(800, 340)
        '
        'lblPcaGraphSeconds
        '
        Me.lblPcaGraphSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphSeconds.BackgroundRadius = 0
        Me.lblPcaGraphSeconds.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphSeconds.Location = New System.Drawing.Point(640, 297)
        Me.lblPcaGraphSeconds.MarginTopBottom = 2
        Me.lblPcaGraphSeconds.Name = "lblPcaGraphSeconds"
        Me.lblPcaGraphSeconds.Size = New System.Drawing.Size(160, 22)
        Me.lblPcaGraphSeconds.Text = "0"
        Me.lblPcaGraphSeconds.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphElapsedTimeName
        '
        Me.lblPcaGraphElapsedTimeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphElapsedTimeName.BackgroundRadius = 0
        Me.lblPcaGraphElapsedTimeName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphElapsedTimeName.Location = New System.Drawing.Point(640, 263)
        Me.lblPcaGraphElapsedTimeName.MarginTopBottom = 0
        Me.lblPcaGraphElapsedTimeName.Name = "lblPcaGraphElapsedTimeName"
        Me.lblPcaGraphElapsedTimeName.Size = New System.Drawing.Size(160, 23)
        Me.lblPcaGraphElapsedTimeName.Text = "Elapsed Time"
        Me.lblPcaGraphElapsedTimeName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBolusVolume
        '
        Me.lblPcaGraphBolusVolume.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBolusVolume.BackgroundRadius = 0
        Me.lblPcaGraphBolusVolume.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBolusVolume.Location = New System.Drawing.Point(640, 230)
        Me.lblPcaGraphBolusVolume.MarginTopBottom = 2
        Me.lblPcaGraphBolusVolume.Name = "lblPcaGraphBolusVolume"
        Me.lblPcaGraphBolusVolume.Size = New System.Drawing.Size(160, 22)
        Me.lblPcaGraphBolusVolume.Text = "0"
        Me.lblPcaGraphBolusVolume.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBolusVolumeName
        '
        Me.lblPcaGraphBolusVolumeName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBolusVolumeName.BackgroundRadius = 0
        Me.lblPcaGraphBolusVolumeName.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBolusVolumeName.Location = New System.Drawing.Point(640, 196)
        Me.lblPcaGraphBolusVolumeName.MarginTopBottom = 2
        Me.lblPcaGraphBolusVolumeName.Name = "lblPcaGraphBolusVolumeName"
        Me.lblPcaGraphBolusVolumeName.Size = New System.Drawing.Size(160, 23)
        Me.lblPcaGraphBolusVolumeName.Text = "Bolus Avg Volume"
        Me.lblPcaGraphBolusVolumeName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBolusFlow
        '
        Me.lblPcaGraphBolusFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBolusFlow.BackgroundRadius = 0
        Me.lblPcaGraphBolusFlow.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBolusFlow.Location = New System.Drawing.Point(640, 163)
        Me.lblPcaGraphBolusFlow.MarginTopBottom = 2
        Me.lblPcaGraphBolusFlow.Name = "lblPcaGraphBolusFlow"
        Me.lblPcaGraphBolusFlow.Size = New System.Drawing.Size(160, 22)
        Me.lblPcaGraphBolusFlow.Text = "0"
        Me.lblPcaGraphBolusFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBolusFlowName
        '
        Me.lblPcaGraphBolusFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBolusFlowName.BackgroundRadius = 0
        Me.lblPcaGraphBolusFlowName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBolusFlowName.Location = New System.Drawing.Point(640, 129)
        Me.lblPcaGraphBolusFlowName.MarginTopBottom = 2
        Me.lblPcaGraphBolusFlowName.Name = "lblPcaGraphBolusFlowName"
        Me.lblPcaGraphBolusFlowName.Size = New System.Drawing.Size(160, 23)
        Me.lblPcaGraphBolusFlowName.Text = "Bolus Avg Flow"
        Me.lblPcaGraphBolusFlowName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBasalFlow
        '
        Me.lblPcaGraphBasalFlow.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBasalFlow.BackgroundRadius = 0
        Me.lblPcaGraphBasalFlow.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBasalFlow.Location = New System.Drawing.Point(640, 98)
        Me.lblPcaGraphBasalFlow.MarginTopBottom = 2
        Me.lblPcaGraphBasalFlow.Name = "lblPcaGraphBasalFlow"
        Me.lblPcaGraphBasalFlow.Size = New System.Drawing.Size(160, 22)
        Me.lblPcaGraphBasalFlow.Text = "0"
        Me.lblPcaGraphBasalFlow.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBasalFlowName
        '
        Me.lblPcaGraphBasalFlowName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBasalFlowName.BackgroundRadius = 0
        Me.lblPcaGraphBasalFlowName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBasalFlowName.Location = New System.Drawing.Point(640, 67)
        Me.lblPcaGraphBasalFlowName.MarginTopBottom = 2
        Me.lblPcaGraphBasalFlowName.Name = "lblPcaGraphBasalFlowName"
        Me.lblPcaGraphBasalFlowName.Size = New System.Drawing.Size(160, 22)
        Me.lblPcaGraphBasalFlowName.Text = "Basal Flow"
        Me.lblPcaGraphBasalFlowName.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBolusCount
        '
        Me.lblPcaGraphBolusCount.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBolusCount.BackgroundRadius = 0
        Me.lblPcaGraphBolusCount.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBolusCount.Location = New System.Drawing.Point(640, 34)
        Me.lblPcaGraphBolusCount.MarginTopBottom = 2
        Me.lblPcaGraphBolusCount.Name = "lblPcaGraphBolusCount"
        Me.lblPcaGraphBolusCount.Size = New System.Drawing.Size(160, 22)
        Me.lblPcaGraphBolusCount.Text = "0"
        Me.lblPcaGraphBolusCount.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblPcaGraphBolusCountName
        '
        Me.lblPcaGraphBolusCountName.BackColor = System.Drawing.Color.Transparent
        Me.lblPcaGraphBolusCountName.BackgroundRadius = 0
        Me.lblPcaGraphBolusCountName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPcaGraphBolusCountName.Location = New System.Drawing.Point(640, 4)
        Me.lblPcaGraphBolusCountName.MarginTopBottom = 0
        Me.lblPcaGraphBolusCountName.Name = "lblPcaGraphBolusCountName"
        Me.lblPcaGraphBolusCountName.Size = New System.Drawing.Size(160, 29)
        Me.lblPcaGraphBolusCountName.Text = "Bolus Count"
        Me.lblPcaGraphBolusCountName.TextAlignment = EvreRex.Common.Layout.Alignment.TopCenter
        '
        'chtPca
        '
        Me.chtPca.BackColor = System.Drawing.Color.Transparent
        Me.chtPca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chtPca.Location = New System.Drawing.Point(0, 0)
        Me.chtPca.Name = "chtPca"
        Me.chtPca.Size = New System.Drawing.Size(640, 340)
        Me.chtPca.TabIndex = 7
        '
        'pnlPcaData
        '
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataTotalVolumeName)
        Me.pnlPcaData.Controls.Add(Me.TLabel158)
        Me.pnlPcaData.Controls.Add(Me.TLabel157)
        Me.pnlPcaData.Controls.Add(Me.TLabel78)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataAvgName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaBolusCount)
        Me.pnlPcaData.Controls.Add(Me.lblBolusDFlow)
        Me.pnlPcaData.Controls.Add(Me.lblBolusDVolume)
        Me.pnlPcaData.Controls.Add(Me.lblBolusDDuration)
        Me.pnlPcaData.Controls.Add(Me.lblBolusDInterval)
        Me.pnlPcaData.Controls.Add(Me.lblBolusD)
        Me.pnlPcaData.Controls.Add(Me.lblBolusCFlow)
        Me.pnlPcaData.Controls.Add(Me.lblBolusCVolume)
        Me.pnlPcaData.Controls.Add(Me.lblBolusCDuration)
        Me.pnlPcaData.Controls.Add(Me.lblBolusCInterval)
        Me.pnlPcaData.Controls.Add(Me.lblBolusC)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAvgFlow)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAvgVolume)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAvgDuration)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAvgInterval)
        Me.pnlPcaData.Controls.Add(Me.lblBolusBFlow)
        Me.pnlPcaData.Controls.Add(Me.lblBolusBVolume)
        Me.pnlPcaData.Controls.Add(Me.lblBolusBDuration)
        Me.pnlPcaData.Controls.Add(Me.lblBolusBInterval)
        Me.pnlPcaData.Controls.Add(Me.lblBolusB)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAFlow)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAVolume)
        Me.pnlPcaData.Controls.Add(Me.lblBolusADuration)
        Me.pnlPcaData.Controls.Add(Me.lblBolusAInterval)
        Me.pnlPcaData.Controls.Add(Me.lblBolusA)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataBolusCountName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataBolusFlowName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataBolusDurationName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataBolusIntervalName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataBolusVolumeName)
        Me.pnlPcaData.Controls.Add(Me.lblPcaInstFlow)
        Me.pnlPcaData.Controls.Add(Me.lblPcaDataInstFlowName)
    End Sub

End Class
