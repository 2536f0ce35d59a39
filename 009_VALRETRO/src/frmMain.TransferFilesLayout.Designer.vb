Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart12()
        Dim TouchHandlerConfiguration8 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim TouchHandlerConfiguration9 As EvreRex.Common.TouchInput.TouchHandlerConfiguration = New EvreRex.Common.TouchInput.TouchHandlerConfiguration
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        'lblSysUpdatesFtpVersion
        Me.lblSysUpdatesFtpVersion.Size = New System.Drawing.Size(174, 31)
        Me.lblSysUpdatesFtpVersion.Text = "FTP Version"
        Me.lblSysUpdatesFtpVersion.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        'lblSysUpdatesSystemVersion
        Me.lblSysUpdatesSystemVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblSysUpdatesSystemVersion.BackgroundRadius = 0
        Me.lblSysUpdatesSystemVersion.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblSysUpdatesSystemVersion.Location = New System.Drawing.Point(306, 40)
        Me.lblSysUpdatesSystemVersion.Name = "lblSysUpdatesSystemVersion"
        Me.lblSysUpdatesSystemVersion.Size = New System.Drawing.Size(209, 31)
        Me.lblSysUpdatesSystemVersion.Text = "System Version"
        Me.lblSysUpdatesSystemVersion.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        'pnlSysUpdates2
        Me.pnlSysUpdates2.BorderColor = System.Drawing.Color.Black
        Me.pnlSysUpdates2.Controls.Add(Me.lstSysUpdates2)
        Me.pnlSysUpdates2.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates2.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates2.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates2.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates2.Location = New System.Drawing.Point(149, 327)
        Me.pnlSysUpdates2.Name = "pnlSysUpdates2"
        Me.pnlSysUpdates2.Radius = 15
        Me.pnlSysUpdates2.Size = New System.Drawing.Size(502, 73)
        Me.pnlSysUpdates2.Tag = "touchlist"
        'lstSysUpdates2
        Me.lstSysUpdates2.Size = New System.Drawing.Size(492, 55)
        Me.lstSysUpdates2.Location = New System.Drawing.Point(7, 7)
        Me.lstSysUpdates2.Name = "lstSysUpdates2"
        Me.lstSysUpdates2.SeparatorColor = System.Drawing.Color.Black
        Me.lstSysUpdates2.TabIndex = 0
        TouchHandlerConfiguration8.DragThreshold = 5
        Me.lstSysUpdates2.TouchConfig = TouchHandlerConfiguration8
        'pnlSysUpdates1
        Me.pnlSysUpdates1.BorderColor = System.Drawing.Color.Black
        Me.pnlSysUpdates1.Controls.Add(Me.lstSysUpdates1)
        Me.pnlSysUpdates1.GradientBackground.Color1 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates1.GradientBackground.Color2 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates1.GradientBackground.Color3 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates1.GradientBackground.Color4 = System.Drawing.Color.SteelBlue
        Me.pnlSysUpdates1.Location = New System.Drawing.Point(149, 176)
        Me.pnlSysUpdates1.Name = "pnlSysUpdates1"
        Me.pnlSysUpdates1.Radius = 15
        Me.pnlSysUpdates1.Size = New System.Drawing.Size(502, 128)
        Me.pnlSysUpdates1.Tag = "touchlist"
        'lstSysUpdates1
        Me.lstSysUpdates1.Size = New System.Drawing.Size(492, 110)
        Me.lstSysUpdates1.Location = New System.Drawing.Point(7, 7)
        Me.lstSysUpdates1.Name = "lstSysUpdates1"
        Me.lstSysUpdates1.SeparatorColor = System.Drawing.Color.Black
        Me.lstSysUpdates1.TabIndex = 0
        TouchHandlerConfiguration9.DragThreshold = 5
        Me.lstSysUpdates1.TouchConfig = TouchHandlerConfiguration9
        'lblSystemUpdatesTitle
        Me.lblSystemUpdatesTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemUpdatesTitle.BackgroundRadius = 0
        Me.lblSystemUpdatesTitle.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblSystemUpdatesTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblSystemUpdatesTitle.MarginTopBottom = 0
        Me.lblSystemUpdatesTitle.Name = "lblSystemUpdatesTitle"
        Me.lblSystemUpdatesTitle.Size = New System.Drawing.Size(580, 70)
        Me.lblSystemUpdatesTitle.Text = "System Updates"
        Me.lblSystemUpdatesTitle.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        'cmdSysUpdatesBack
        Me.cmdSysUpdatesBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdSysUpdatesBack.ForeColor = System.Drawing.Color.White
        Me.cmdSysUpdatesBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdSysUpdatesBack.Name = "cmdSysUpdatesBack"
        Me.cmdSysUpdatesBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdSysUpdatesBack.TabIndex = 7
        Me.cmdSysUpdatesBack.Text = "Back"
        'pnlTransferFiles
        Me.pnlTransferFiles.Controls.Add(Me.cmdTransferFilesBack)
        Me.pnlTransferFiles.Controls.Add(Me.imgNewFolder1)
        Me.pnlTransferFiles.Controls.Add(Me.imgFolderUp1)
        Me.pnlTransferFiles.Controls.Add(Me.imgDelete1)
        Me.pnlTransferFiles.Controls.Add(Me.TLabel2)
        Me.pnlTransferFiles.Controls.Add(Me.TLabel1)
        Me.pnlTransferFiles.Controls.Add(Me.imgCopy1to2)
        Me.pnlTransferFiles.Controls.Add(Me.imgCopy2to1)
        Me.pnlTransferFiles.Controls.Add(Me.imgNewFolder2)
        Me.pnlTransferFiles.Controls.Add(Me.imgFolderUp2)
        Me.pnlTransferFiles.Controls.Add(Me.imgDelete2)
        Me.pnlTransferFiles.Controls.Add(Me.lstDriveList2)
        Me.pnlTransferFiles.Controls.Add(Me.ListView2)
        Me.pnlTransferFiles.Controls.Add(Me.ListView1)
        Me.pnlTransferFiles.Controls.Add(Me.imgDriveSelect2)
        Me.pnlTransferFiles.Controls.Add(Me.lblFilePath2)
        Me.pnlTransferFiles.Controls.Add(Me.lblFilePath1)
        Me.pnlTransferFiles.Location = New System.Drawing.Point(2049, 1204)
        Me.pnlTransferFiles.Name = "pnlTransferFiles"
        Me.pnlTransferFiles.Size = New System.Drawing.Size(800, 420)
        Me.pnlTransferFiles.Visible = False
        'cmdTransferFilesBack
        Me.cmdTransferFilesBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdTransferFilesBack.ForeColor = System.Drawing.Color.White
        Me.cmdTransferFilesBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdTransferFilesBack.Name = "cmdTransferFilesBack"
        Me.cmdTransferFilesBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdTransferFilesBack.TabIndex = 5
        Me.cmdTransferFilesBack.Text = "Back"
        'imgNewFolder1
        Me.imgNewFolder1.BackColor = System.Drawing.Color.Transparent
        Me.imgNewFolder1.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgNewFolder1.ImageFileNormal = "imgNewFolder.ImageDefault.png"
        Me.imgNewFolder1.ImageFilePressed = "imgNewFolder.ImagePressed.png"
        Me.imgNewFolder1.Location = New System.Drawing.Point(256, 60)
        Me.imgNewFolder1.Name = "imgNewFolder1"
        Me.imgNewFolder1.Size = New System.Drawing.Size(48, 48)
        Me.imgNewFolder1.StretchImage = True
        Me.imgNewFolder1.TabIndex = 97
        Me.imgNewFolder1.Text = ""
        'imgFolderUp1
        Me.imgFolderUp1.BackColor = System.Drawing.Color.Transparent
        Me.imgFolderUp1.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgFolderUp1.ImageFileNormal = "imgFolderUp.ImageDefault.png"
        Me.imgFolderUp1.ImageFilePressed = "imgFolderUp.ImagePressed.png"
        Me.imgFolderUp1.Location = New System.Drawing.Point(312, 60)
        Me.imgFolderUp1.Name = "imgFolderUp1"
        Me.imgFolderUp1.Size = New System.Drawing.Size(48, 48)
        Me.imgFolderUp1.StretchImage = True
        Me.imgFolderUp1.TabIndex = 95
        Me.imgFolderUp1.Text = ""
        'imgDelete1
        Me.imgDelete1.BackColor = System.Drawing.Color.Transparent
        Me.imgDelete1.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgDelete1.ImageFileNormal = "imgDelete.ImageDefault.png"
        Me.imgDelete1.ImageFilePressed = "imgDelete.ImagePressed.png"
        Me.imgDelete1.Location = New System.Drawing.Point(200, 60)
        Me.imgDelete1.Name = "imgDelete1"
        Me.imgDelete1.Size = New System.Drawing.Size(48, 48)
        Me.imgDelete1.StretchImage = True
        Me.imgDelete1.TabIndex = 90
        Me.imgDelete1.Text = ""
        'TLabel2
        Me.TLabel2.BackColor = System.Drawing.Color.Transparent
        Me.TLabel2.BackgroundRadius = 0
        Me.TLabel2.Font = New System.Drawing.Font("Tahoma", 26.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel2.Location = New System.Drawing.Point(0, 0)
        Me.TLabel2.Name = "TLabel2"
        Me.TLabel2.Size = New System.Drawing.Size(474, 51)
        Me.TLabel2.Text = "Transfer Files"
        Me.TLabel2.TextAlignment = EvreRex.Common.Layout.Alignment.TopLeft
        'TLabel1
        Me.TLabel1.BackColor = System.Drawing.Color.Transparent
        Me.TLabel1.BackgroundRadius = 0
        Me.TLabel1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel1.Location = New System.Drawing.Point(361, 258)
        Me.TLabel1.Name = "TLabel1"
        Me.TLabel1.Size = New System.Drawing.Size(77, 30)
        Me.TLabel1.Text = "Copy"
        Me.TLabel1.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        'imgCopy1to2
        Me.imgCopy1to2.BackColor = System.Drawing.Color.Transparent
        Me.imgCopy1to2.ImageFileNormal = "arrow-right-2.png"
        Me.imgCopy1to2.Location = New System.Drawing.Point(379, 303)
        Me.imgCopy1to2.Name = "imgCopy1to2"
        Me.imgCopy1to2.Size = New System.Drawing.Size(48, 48)
        Me.imgCopy1to2.TabIndex = 99
        Me.imgCopy1to2.Text = ""
        'imgCopy2to1
        Me.imgCopy2to1.BackColor = System.Drawing.Color.Transparent
        Me.imgCopy2to1.ImageFileNormal = "arrow-left-2.png"
        Me.imgCopy2to1.Location = New System.Drawing.Point(379, 191)
        Me.imgCopy2to1.Name = "imgCopy2to1"
        Me.imgCopy2to1.Size = New System.Drawing.Size(48, 48)
        Me.imgCopy2to1.TabIndex = 98
        Me.imgCopy2to1.Text = ""
        'imgNewFolder2
        Me.imgNewFolder2.BackColor = System.Drawing.Color.Transparent
        Me.imgNewFolder2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgNewFolder2.ImageFileNormal = "imgNewFolder.ImageDefault.png"
        Me.imgNewFolder2.ImageFilePressed = "imgNewFolder.ImagePressed.png"
        Me.imgNewFolder2.Location = New System.Drawing.Point(567, 60)
        Me.imgNewFolder2.Name = "imgNewFolder2"
        Me.imgNewFolder2.Size = New System.Drawing.Size(48, 48)
        Me.imgNewFolder2.StretchImage = True
        Me.imgNewFolder2.TabIndex = 96
        Me.imgNewFolder2.Text = ""
        'imgFolderUp2
        Me.imgFolderUp2.BackColor = System.Drawing.Color.Transparent
        Me.imgFolderUp2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgFolderUp2.ImageFileNormal = "imgFolderUp.ImageDefault.png"
        Me.imgFolderUp2.ImageFilePressed = "imgFolderUp.ImagePressed.png"
        Me.imgFolderUp2.Location = New System.Drawing.Point(623, 60)
        Me.imgFolderUp2.Name = "imgFolderUp2"
        Me.imgFolderUp2.Size = New System.Drawing.Size(48, 48)
        Me.imgFolderUp2.StretchImage = True
        Me.imgFolderUp2.TabIndex = 94
        Me.imgFolderUp2.Text = ""
        'imgDelete2
        Me.imgDelete2.BackColor = System.Drawing.Color.Transparent
        Me.imgDelete2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgDelete2.ImageFileNormal = "imgDelete.ImageDefault.png"
        Me.imgDelete2.ImageFilePressed = "imgDelete.ImagePressed.png"
        Me.imgDelete2.Location = New System.Drawing.Point(511, 60)
        Me.imgDelete2.Name = "imgDelete2"
        Me.imgDelete2.Size = New System.Drawing.Size(48, 48)
        Me.imgDelete2.StretchImage = True
        Me.imgDelete2.TabIndex = 91
        Me.imgDelete2.Text = ""
        'lstDriveList2
        Me.lstDriveList2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lstDriveList2.Items.Add("C:")
        Me.lstDriveList2.Items.Add("D:")
        Me.lstDriveList2.Items.Add("E:")
        Me.lstDriveList2.Items.Add("F:")
        Me.lstDriveList2.Items.Add("G:")
        Me.lstDriveList2.Location = New System.Drawing.Point(440, 99)
        Me.lstDriveList2.Name = "lstDriveList2"
        Me.lstDriveList2.Size = New System.Drawing.Size(64, 117)
        Me.lstDriveList2.TabIndex = 85
        Me.lstDriveList2.Visible = False
        'ListView2
        Me.ListView2.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.ListView2.Columns.Add(Me.ColumnHeader1)
        Me.ListView2.Columns.Add(Me.ColumnHeader2)
        Me.ListView2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ListView2.FullRowSelect = True
        ListViewItem1.ImageIndex = 0
        ListViewItem1.Text = "Filename"
        ListViewItem1.SubItems.Add("1/1/2010")
        Me.ListView2.Items.Add(ListViewItem1)
        Me.ListView2.LargeImageList = Me.ImageList1
        Me.ListView2.Location = New System.Drawing.Point(440, 138)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(350, 270)
        Me.ListView2.SmallImageList = Me.ImageList1
        Me.ListView2.TabIndex = 87
        Me.ListView2.View = System.Windows.Forms.View.Details
        'ColumnHeader1
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 250
        'ColumnHeader2
        Me.ColumnHeader2.Text = "Modified"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 95
        'ImageList1
        Me.ImageList1.ImageSize = New System.Drawing.Size(26, 26)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        'ListView1
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.ListView1.Columns.Add(Me.hdrName)
        Me.ListView1.Columns.Add(Me.hdrModified)
        Me.ListView1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ListView1.FullRowSelect = True
        ListViewItem2.ImageIndex = 0
        ListViewItem2.Text = "Filename"
        ListViewItem2.SubItems.Add("1/1/2010")
        Me.ListView1.Items.Add(ListViewItem2)
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(10, 138)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(350, 270)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 86
        Me.ListView1.View = System.Windows.Forms.View.Details
        'hdrName
        Me.hdrName.Text = "Name"
        Me.hdrName.Width = 250
        'hdrModified
        Me.hdrModified.Text = "Modified"
        Me.hdrModified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.hdrModified.Width = 95
        'imgDriveSelect2
        Me.imgDriveSelect2.BackColor = System.Drawing.Color.Transparent
        Me.imgDriveSelect2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.imgDriveSelect2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        Me.imgDriveSelect2.ImageFileNormal = "drive-harddisk.png"
        Me.imgDriveSelect2.Location = New System.Drawing.Point(440, 60)
        Me.imgDriveSelect2.Name = "imgDriveSelect2"
        Me.imgDriveSelect2.Size = New System.Drawing.Size(64, 48)
        Me.imgDriveSelect2.TabIndex = 84
        Me.imgDriveSelect2.Text = "C:"
        Me.imgDriveSelect2.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        'lblFilePath2
        Me.lblFilePath2.BackColor = System.Drawing.Color.Transparent
        Me.lblFilePath2.BackgroundRadius = 0
        Me.lblFilePath2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblFilePath2.Location = New System.Drawing.Point(440, 108)
        Me.lblFilePath2.MarginTopBottom = 0
        Me.lblFilePath2.Name = "lblFilePath2"
        Me.lblFilePath2.Size = New System.Drawing.Size(350, 30)
        Me.lblFilePath2.Text = "\Filepath2"
        Me.lblFilePath2.TextAlignment = EvreRex.Common.Layout.Alignment.BottomLeft
        'lblFilePath1
        Me.lblFilePath1.BackColor = System.Drawing.Color.Transparent
        Me.lblFilePath1.BackgroundRadius = 0
        Me.lblFilePath1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblFilePath1.Location = New System.Drawing.Point(10, 108)
        Me.lblFilePath1.MarginTopBottom = 0
        Me.lblFilePath1.Name = "lblFilePath1"
        Me.lblFilePath1.Size = New System.Drawing.Size(350, 30)
        Me.lblFilePath1.Text = "\Filepath1"
        Me.lblFilePath1.TextAlignment = EvreRex.Common.Layout.Alignment.BottomLeft
        'frmMain
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(3852, 1092)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTransferFiles)
        Me.Controls.Add(Me.pnlAsEdit)
        Me.Controls.Add(Me.pnlDutInfo)
        Me.Controls.Add(Me.pnlCommand)
        Me.Controls.Add(Me.pnlPcaTest)
        Me.Controls.Add(Me.pnlOccTest)
        Me.Controls.Add(Me.pnlFlowTest)
        Me.Controls.Add(Me.pnlDebugCommunications)
        Me.Controls.Add(Me.pnlSettingsSystemInfo)
        Me.Controls.Add(Me.pnlCleaning)
        Me.Controls.Add(Me.pnlASResults)
        Me.Controls.Add(Me.pnlAutoSequence)
        Me.Controls.Add(Me.pnlConfiguring)
        Me.Controls.Add(Me.pnlSystemUpdates)
        Me.Controls.Add(Me.pnlInstrTest)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "IPA-3400"
        Me.tabMain.ResumeLayout(False)
        Me.tbViewAll.ResumeLayout(False)
        Me.pnlViewAllCh4.ResumeLayout(False)
        Me.pnlViewAll4Occ.ResumeLayout(False)
        Me.pnlViewAll4Flow.ResumeLayout(False)
        Me.pnlViewAll4Pca.ResumeLayout(False)
        Me.pnlViewAll4Cleaning.ResumeLayout(False)
        Me.pnlViewAllCh3.ResumeLayout(False)
        Me.pnlViewAll3Occ.ResumeLayout(False)
        Me.pnlViewAll3Flow.ResumeLayout(False)
        Me.pnlViewAll3Pca.ResumeLayout(False)
        Me.pnlViewAll3Cleaning.ResumeLayout(False)
        Me.pnlViewAllCh2.ResumeLayout(False)
        Me.pnlViewAll2Occ.ResumeLayout(False)
        Me.pnlViewAll2Flow.ResumeLayout(False)
        Me.pnlViewAll2Pca.ResumeLayout(False)
        Me.pnlViewAll2Cleaning.ResumeLayout(False)
        Me.pnlViewAllCh1.ResumeLayout(False)
        Me.pnlViewAll1Occ.ResumeLayout(False)
        Me.pnlViewAll1Flow.ResumeLayout(False)
        Me.pnlViewAll1Cleaning.ResumeLayout(False)
        Me.pnlViewAll1Pca.ResumeLayout(False)
        Me.tbSystemTools.ResumeLayout(False)
        Me.pnlSettingsTab.ResumeLayout(False)
        Me.pnlNetInfo.ResumeLayout(False)
        CType(Me.cboDhcp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettingsSystemSetup.ResumeLayout(False)
        Me.pnlSystemSetup.ResumeLayout(False)
        CType(Me.lstSystemSetup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettingsSystemMaintenance.ResumeLayout(False)
        Me.pnlSystemMaintenance.ResumeLayout(False)
        CType(Me.lstSystemMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettings3.ResumeLayout(False)
        CType(Me.lstSettings3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettings2.ResumeLayout(False)
        CType(Me.lstSettings2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettings1.ResumeLayout(False)
        CType(Me.lstSettings1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettingsSystemInfo.ResumeLayout(False)
        CType(Me.cboSendCommand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboComPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCommand.ResumeLayout(False)
        Me.pnlCmd4.ResumeLayout(False)
        CType(Me.lstCmd4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCmd3.ResumeLayout(False)
        CType(Me.lstCmd3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCmd2.ResumeLayout(False)
        CType(Me.lstCmd2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCmd1.ResumeLayout(False)
        CType(Me.lstCmd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFlowTest.ResumeLayout(False)
        Me.pnlFlowData.ResumeLayout(False)
        Me.TPanelVista1.ResumeLayout(False)
        Me.pnlFlowDone.ResumeLayout(False)
        Me.TPanelVista2.ResumeLayout(False)
        Me.pnlFlowGraph.ResumeLayout(False)
        Me.pnlFlowInstr.ResumeLayout(False)
        Me.pnlFlow1.ResumeLayout(False)
        CType(Me.lstFlow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDebugCommunications.ResumeLayout(False)
        Me.pnlConfiguring.ResumeLayout(False)
        Me.pnlASResults.ResumeLayout(False)
        Me.pnlAsResults1.ResumeLayout(False)
        Me.pnlAsResultsPrintSelect.ResumeLayout(False)
        CType(Me.lstAsResults1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDutInfo.ResumeLayout(False)
        Me.pnlPcaTest.ResumeLayout(False)
        Me.pnlPcaGraph.ResumeLayout(False)
        Me.pnlPcaData.ResumeLayout(False)
        Me.pnlPcaDone.ResumeLayout(False)
        Me.pnlPca1.ResumeLayout(False)
        CType(Me.lstPca1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOccTest.ResumeLayout(False)
        Me.pnlOccGraph.ResumeLayout(False)
        Me.pnlOccDone.ResumeLayout(False)
        Me.pnlOccData.ResumeLayout(False)
        Me.pnlOcc1.ResumeLayout(False)
        CType(Me.lstOcc1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCleaning.ResumeLayout(False)
        Me.pnlAutoSequence.ResumeLayout(False)
        Me.pnlAsList.ResumeLayout(False)
        Me.pnlAsList1.ResumeLayout(False)
        Me.pnlAsListPrintSelect.ResumeLayout(False)
        CType(Me.lstAsList1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAs2.ResumeLayout(False)
        CType(Me.lstAs2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAs1.ResumeLayout(False)
        CType(Me.lstAs1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAsEdit.ResumeLayout(False)
        Me.pnlAsEditEdit.ResumeLayout(False)
        Me.TPanelVista3.ResumeLayout(False)
        Me.pnlAsEditEditInstr.ResumeLayout(False)
        Me.pnlAsEditSettings1.ResumeLayout(False)
        CType(Me.lstAsEditSettings1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAsEditAdd.ResumeLayout(False)
        Me.pnlAsEdit1.ResumeLayout(False)
        CType(Me.lstAsEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInstrTest.ResumeLayout(False)
        Me.pnlSystemUpdates.ResumeLayout(False)
        Me.pnlSysUpdatesFtp.ResumeLayout(False)
        Me.pnlSysUpdates2.ResumeLayout(False)
        CType(Me.lstSysUpdates2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSysUpdates1.ResumeLayout(False)
        CType(Me.lstSysUpdates1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTransferFiles.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
