<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadSave_v3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoadSave_v3))
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        Me.cboSeqFilter = New System.Windows.Forms.ComboBox
        Me.cboPdfResultsFilter = New System.Windows.Forms.ComboBox
        Me.cboPdfFilter = New System.Windows.Forms.ComboBox
        Me.cboFilter = New System.Windows.Forms.ComboBox
        Me.lblFilter = New System.Windows.Forms.Label
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.txtFileName1 = New System.Windows.Forms.TextBox
        Me.lblFileName = New System.Windows.Forms.Label
        Me.lstDriveList = New System.Windows.Forms.ListBox
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.lblLoadSaveTitle = New System.Windows.Forms.Label
        Me.imgDriveList = New System.Windows.Forms.ImageList
        Me.lblPath = New System.Windows.Forms.Label
        Me.hdrName = New System.Windows.Forms.ColumnHeader
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.hdrModified = New System.Windows.Forms.ColumnHeader
        Me.cmdOk = New EvreRex.TransparentControls.TVistaButton
        Me.cmdCancel = New EvreRex.TransparentControls.TVistaButton
        Me.imgDriveSelect = New EvreRex.TransparentControls.TImageButton
        Me.imgDelete = New EvreRex.TransparentControls.TImageButton
        Me.imgNewFolder = New EvreRex.TransparentControls.TImageButton
        Me.imgFolderUp = New EvreRex.TransparentControls.TImageButton
        Me.imgFolderNetwork = New EvreRex.TransparentControls.TImageButton
        Me.SuspendLayout()
        '
        'cboSeqFilter
        '
        Me.cboSeqFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cboSeqFilter.Items.Add("AutoSequence Setup  (*.seq)")
        Me.cboSeqFilter.Items.Add("Secure Sequence (*.ssq)")
        Me.cboSeqFilter.Location = New System.Drawing.Point(60, 562)
        Me.cboSeqFilter.Name = "cboSeqFilter"
        Me.cboSeqFilter.Size = New System.Drawing.Size(246, 22)
        Me.cboSeqFilter.TabIndex = 57
        '
        'cboPdfResultsFilter
        '
        Me.cboPdfResultsFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cboPdfResultsFilter.Items.Add("PDF File (*.pdf)")
        Me.cboPdfResultsFilter.Items.Add("AutoSequence Results (*.tst)")
        Me.cboPdfResultsFilter.Location = New System.Drawing.Point(47, 520)
        Me.cboPdfResultsFilter.Name = "cboPdfResultsFilter"
        Me.cboPdfResultsFilter.Size = New System.Drawing.Size(246, 22)
        Me.cboPdfResultsFilter.TabIndex = 56
        '
        'cboPdfFilter
        '
        Me.cboPdfFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cboPdfFilter.Items.Add("PDF File (*.pdf)")
        Me.cboPdfFilter.Items.Add("AutoSequence Setup  (*.seq)")
        Me.cboPdfFilter.Items.Add("Secure Sequence (*.ssq)")
        Me.cboPdfFilter.Location = New System.Drawing.Point(50, 542)
        Me.cboPdfFilter.Name = "cboPdfFilter"
        Me.cboPdfFilter.Size = New System.Drawing.Size(246, 22)
        Me.cboPdfFilter.TabIndex = 55
        '
        'cboFilter
        '
        Me.cboFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cboFilter.Items.Add("AutoSequence Results (*.tst)")
        Me.cboFilter.Items.Add("Load Curve Results (*.crv)")
        Me.cboFilter.Items.Add("RF Waveform (*.dat)")
        Me.cboFilter.Location = New System.Drawing.Point(77, 444)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Size = New System.Drawing.Size(246, 22)
        Me.cboFilter.TabIndex = 54
        '
        'lblFilter
        '
        Me.lblFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblFilter.Location = New System.Drawing.Point(16, 448)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(68, 18)
        Me.lblFilter.Text = "Filter:"
        '
        'txtFileName
        '
        Me.txtFileName.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular)
        Me.txtFileName.Location = New System.Drawing.Point(80, 421)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(246, 28)
        Me.txtFileName.TabIndex = 53
        Me.txtFileName.TabStop = False
        Me.txtFileName.Text = "TextBox1"
        '
        'txtFileName1
        '
        Me.txtFileName1.Location = New System.Drawing.Point(77, 461)
        Me.txtFileName1.Name = "txtFileName1"
        Me.txtFileName1.Size = New System.Drawing.Size(246, 23)
        Me.txtFileName1.TabIndex = 52
        Me.txtFileName1.Text = "Dummy to Remove txtFileName Focus"
        Me.txtFileName1.Visible = False
        '
        'lblFileName
        '
        Me.lblFileName.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblFileName.Location = New System.Drawing.Point(16, 425)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(68, 21)
        Me.lblFileName.Text = "Name:"
        '
        'lstDriveList
        '
        Me.lstDriveList.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lstDriveList.Items.Add("C:")
        Me.lstDriveList.Items.Add("D:")
        Me.lstDriveList.Items.Add("E:")
        Me.lstDriveList.Items.Add("F:")
        Me.lstDriveList.Items.Add("G:")
        Me.lstDriveList.Location = New System.Drawing.Point(147, 51)
        Me.lstDriveList.Name = "lstDriveList"
        Me.lstDriveList.Size = New System.Drawing.Size(64, 117)
        Me.lstDriveList.TabIndex = 51
        Me.lstDriveList.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(26, 26)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'lblLoadSaveTitle
        '
        Me.lblLoadSaveTitle.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblLoadSaveTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblLoadSaveTitle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblLoadSaveTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblLoadSaveTitle.Name = "lblLoadSaveTitle"
        Me.lblLoadSaveTitle.Size = New System.Drawing.Size(800, 20)
        Me.lblLoadSaveTitle.Text = "Enter Header for Dialog Box"
        '
        'imgDriveList
        '
        Me.imgDriveList.ImageSize = New System.Drawing.Size(44, 23)
        Me.imgDriveList.Images.Clear()
        Me.imgDriveList.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.imgDriveList.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        '
        'lblPath
        '
        Me.lblPath.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lblPath.Location = New System.Drawing.Point(22, 68)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(520, 23)
        Me.lblPath.Text = "\Configuration"
        '
        'hdrName
        '
        Me.hdrName.Text = "Name"
        Me.hdrName.Width = 500
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.ListView1.Columns.Add(Me.hdrName)
        Me.ListView1.Columns.Add(Me.hdrModified)
        Me.ListView1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ListView1.FullRowSelect = True
        ListViewItem7.ImageIndex = 0
        ListViewItem7.Text = "Filename"
        ListViewItem7.SubItems.Add("1/1/2010")
        Me.ListView1.Items.Add(ListViewItem7)
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(11, 92)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(780, 320)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 50
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'hdrModified
        '
        Me.hdrModified.Text = "Modified"
        Me.hdrModified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.hdrModified.Width = 200
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(545, 22)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(120, 44)
        Me.cmdOk.TabIndex = 62
        Me.cmdOk.Text = "Ok"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(671, 22)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 44)
        Me.cmdCancel.TabIndex = 63
        Me.cmdCancel.Text = "Cancel"
        '
        'imgDriveSelect
        '
        Me.imgDriveSelect.BackColor = System.Drawing.Color.Transparent
        Me.imgDriveSelect.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.imgDriveSelect.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        Me.imgDriveSelect.ImageFileNormal = "drive-harddisk.png"
        Me.imgDriveSelect.Location = New System.Drawing.Point(147, 32)
        Me.imgDriveSelect.Name = "imgDriveSelect"
        Me.imgDriveSelect.Size = New System.Drawing.Size(64, 29)
        Me.imgDriveSelect.TabIndex = 68
        Me.imgDriveSelect.Text = "C:"
        Me.imgDriveSelect.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        '
        'imgDelete
        '
        Me.imgDelete.BackColor = System.Drawing.Color.Transparent
        Me.imgDelete.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgDelete.ImageFileNormal = "imgDelete.ImageDefault.png"
        Me.imgDelete.ImageFilePressed = "imgDelete.ImagePressed.png"
        Me.imgDelete.Location = New System.Drawing.Point(219, 21)
        Me.imgDelete.Name = "imgDelete"
        Me.imgDelete.Size = New System.Drawing.Size(48, 48)
        Me.imgDelete.StretchImage = True
        Me.imgDelete.TabIndex = 73
        Me.imgDelete.Text = ""
        '
        'imgNewFolder
        '
        Me.imgNewFolder.BackColor = System.Drawing.Color.Transparent
        Me.imgNewFolder.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgNewFolder.ImageFileNormal = "imgNewFolder.ImageDefault.png"
        Me.imgNewFolder.ImageFilePressed = "imgNewFolder.ImagePressed.png"
        Me.imgNewFolder.Location = New System.Drawing.Point(275, 21)
        Me.imgNewFolder.Name = "imgNewFolder"
        Me.imgNewFolder.Size = New System.Drawing.Size(48, 48)
        Me.imgNewFolder.StretchImage = True
        Me.imgNewFolder.TabIndex = 74
        Me.imgNewFolder.Text = ""
        '
        'imgFolderUp
        '
        Me.imgFolderUp.BackColor = System.Drawing.Color.Transparent
        Me.imgFolderUp.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgFolderUp.ImageFileNormal = "imgFolderUp.ImageDefault.png"
        Me.imgFolderUp.ImageFilePressed = "imgFolderUp.ImagePressed.png"
        Me.imgFolderUp.Location = New System.Drawing.Point(331, 21)
        Me.imgFolderUp.Name = "imgFolderUp"
        Me.imgFolderUp.Size = New System.Drawing.Size(48, 48)
        Me.imgFolderUp.StretchImage = True
        Me.imgFolderUp.TabIndex = 75
        Me.imgFolderUp.Text = ""
        '
        'imgFolderNetwork
        '
        Me.imgFolderNetwork.BackColor = System.Drawing.Color.Transparent
        Me.imgFolderNetwork.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgFolderNetwork.ImageFileNormal = "network-idle.png"
        Me.imgFolderNetwork.Location = New System.Drawing.Point(387, 21)
        Me.imgFolderNetwork.Name = "imgFolderNetwork"
        Me.imgFolderNetwork.Size = New System.Drawing.Size(48, 48)
        Me.imgFolderNetwork.TabIndex = 80
        Me.imgFolderNetwork.Text = ""
        '
        'frmLoadSave_v3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1106, 650)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgFolderNetwork)
        Me.Controls.Add(Me.imgFolderUp)
        Me.Controls.Add(Me.imgNewFolder)
        Me.Controls.Add(Me.imgDelete)
        Me.Controls.Add(Me.lstDriveList)
        Me.Controls.Add(Me.imgDriveSelect)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cboSeqFilter)
        Me.Controls.Add(Me.cboPdfResultsFilter)
        Me.Controls.Add(Me.cboPdfFilter)
        Me.Controls.Add(Me.cboFilter)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.txtFileName1)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.lblLoadSaveTitle)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoadSave_v3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmLoadSave_v3"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboSeqFilter As System.Windows.Forms.ComboBox
    Friend WithEvents cboPdfResultsFilter As System.Windows.Forms.ComboBox
    Friend WithEvents cboPdfFilter As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents txtFileName1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lstDriveList As System.Windows.Forms.ListBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblLoadSaveTitle As System.Windows.Forms.Label
    Friend WithEvents imgDriveList As System.Windows.Forms.ImageList
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents hdrName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents hdrModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOk As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents imgDriveSelect As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgDelete As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgNewFolder As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgFolderUp As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgFolderNetwork As EvreRex.TransparentControls.TImageButton
End Class
