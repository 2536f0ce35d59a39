<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileTransfer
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
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileTransfer))
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem()
        Me.cmdBack = New EvreRex.TransparentControls.TVistaButton()
        Me.pnlFileTransfer = New EvreRex.TransparentControls.TPanel()
        Me.imgCopy1to2 = New EvreRex.TransparentControls.TImageButton()
        Me.imgCopy2to1 = New EvreRex.TransparentControls.TImageButton()
        Me.lstDriveList2 = New System.Windows.Forms.ListBox()
        Me.imgDriveSelect2 = New EvreRex.TransparentControls.TImageButton()
        Me.lblFilePath2 = New EvreRex.TransparentControls.TLabel()
        Me.lblFilePath1 = New EvreRex.TransparentControls.TLabel()
        Me.imgFolderUp1 = New EvreRex.TransparentControls.TImageButton()
        Me.imgNewFolder1 = New EvreRex.TransparentControls.TImageButton()
        Me.imgDelete1 = New EvreRex.TransparentControls.TImageButton()
        Me.imgFolderUp2 = New EvreRex.TransparentControls.TImageButton()
        Me.imgNewFolder2 = New EvreRex.TransparentControls.TImageButton()
        Me.imgDelete2 = New EvreRex.TransparentControls.TImageButton()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.hdrName = New System.Windows.Forms.ColumnHeader()
        Me.hdrModified = New System.Windows.Forms.ColumnHeader()
        Me.pnlCopyingFiles = New EvreRex.TransparentControls.TPanelVista()
        Me.lblPleaseWait = New EvreRex.TransparentControls.TLabel()
        Me.lblCopyingFiles = New EvreRex.TransparentControls.TLabel()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.MessageBox1 = New EvreRex.MessageBox.MessageBox(Me.components)
        Me.pnlFileTransfer.SuspendLayout()
        Me.pnlCopyingFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.Transparent
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(670, 11)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(120, 55)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "Back"
        '
        'pnlFileTransfer
        '
        Me.pnlFileTransfer.Controls.Add(Me.imgCopy1to2)
        Me.pnlFileTransfer.Controls.Add(Me.imgCopy2to1)
        Me.pnlFileTransfer.Controls.Add(Me.lstDriveList2)
        Me.pnlFileTransfer.Controls.Add(Me.imgDriveSelect2)
        Me.pnlFileTransfer.Controls.Add(Me.lblFilePath2)
        Me.pnlFileTransfer.Controls.Add(Me.lblFilePath1)
        Me.pnlFileTransfer.Controls.Add(Me.imgFolderUp1)
        Me.pnlFileTransfer.Controls.Add(Me.imgNewFolder1)
        Me.pnlFileTransfer.Controls.Add(Me.imgDelete1)
        Me.pnlFileTransfer.Controls.Add(Me.imgFolderUp2)
        Me.pnlFileTransfer.Controls.Add(Me.imgNewFolder2)
        Me.pnlFileTransfer.Controls.Add(Me.imgDelete2)
        Me.pnlFileTransfer.Controls.Add(Me.ListView2)
        Me.pnlFileTransfer.Controls.Add(Me.ListView1)
        Me.pnlFileTransfer.Controls.Add(Me.cmdBack)
        Me.pnlFileTransfer.Location = New System.Drawing.Point(0, 0)
        Me.pnlFileTransfer.Name = "pnlFileTransfer"
        Me.pnlFileTransfer.Size = New System.Drawing.Size(800, 480)
        '
        'imgCopy1to2
        '
        Me.imgCopy1to2.BackColor = System.Drawing.Color.Transparent
        Me.imgCopy1to2.ImageFileNormal = "arrow-right-2.png"
        Me.imgCopy1to2.Location = New System.Drawing.Point(379, 405)
        Me.imgCopy1to2.Name = "imgCopy1to2"
        Me.imgCopy1to2.Size = New System.Drawing.Size(48, 48)
        Me.imgCopy1to2.TabIndex = 87
        Me.imgCopy1to2.Text = ""
        '
        'imgCopy2to1
        '
        Me.imgCopy2to1.BackColor = System.Drawing.Color.Transparent
        Me.imgCopy2to1.ImageFileNormal = "arrow-left-2.png"
        Me.imgCopy2to1.Location = New System.Drawing.Point(379, 191)
        Me.imgCopy2to1.Name = "imgCopy2to1"
        Me.imgCopy2to1.Size = New System.Drawing.Size(48, 48)
        Me.imgCopy2to1.TabIndex = 86
        Me.imgCopy2to1.Text = ""
        '
        'lstDriveList2
        '
        Me.lstDriveList2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.lstDriveList2.Items.Add("C:")
        Me.lstDriveList2.Items.Add("D:")
        Me.lstDriveList2.Items.Add("E:")
        Me.lstDriveList2.Items.Add("F:")
        Me.lstDriveList2.Items.Add("G:")
        Me.lstDriveList2.Location = New System.Drawing.Point(576, 99)
        Me.lstDriveList2.Name = "lstDriveList2"
        Me.lstDriveList2.Size = New System.Drawing.Size(64, 117)
        Me.lstDriveList2.TabIndex = 82
        Me.lstDriveList2.Visible = False
        '
        'imgDriveSelect2
        '
        Me.imgDriveSelect2.BackColor = System.Drawing.Color.Transparent
        Me.imgDriveSelect2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.imgDriveSelect2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleRight
        Me.imgDriveSelect2.ImageFileNormal = "drive-harddisk.png"
        Me.imgDriveSelect2.Location = New System.Drawing.Point(576, 80)
        Me.imgDriveSelect2.Name = "imgDriveSelect2"
        Me.imgDriveSelect2.Size = New System.Drawing.Size(64, 29)
        Me.imgDriveSelect2.TabIndex = 83
        Me.imgDriveSelect2.Text = "C:"
        Me.imgDriveSelect2.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleLeft
        '
        'lblFilePath2
        '
        Me.lblFilePath2.BackColor = System.Drawing.Color.Transparent
        Me.lblFilePath2.BackgroundRadius = 0
        Me.lblFilePath2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblFilePath2.Location = New System.Drawing.Point(440, 132)
        Me.lblFilePath2.Name = "lblFilePath2"
        Me.lblFilePath2.Size = New System.Drawing.Size(350, 30)
        Me.lblFilePath2.Text = "\Filepath2"
        Me.lblFilePath2.TextAlignment = EvreRex.Common.Layout.Alignment.BottomLeft
        '
        'lblFilePath1
        '
        Me.lblFilePath1.BackColor = System.Drawing.Color.Transparent
        Me.lblFilePath1.BackgroundRadius = 0
        Me.lblFilePath1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblFilePath1.Location = New System.Drawing.Point(10, 132)
        Me.lblFilePath1.Name = "lblFilePath1"
        Me.lblFilePath1.Size = New System.Drawing.Size(350, 30)
        Me.lblFilePath1.Text = "\Filepath1"
        Me.lblFilePath1.TextAlignment = EvreRex.Common.Layout.Alignment.BottomLeft
        '
        'imgFolderUp1
        '
        Me.imgFolderUp1.BackColor = System.Drawing.Color.Transparent
        Me.imgFolderUp1.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgFolderUp1.ImageFileNormal = "arrow-up-2.png"
        Me.imgFolderUp1.Location = New System.Drawing.Point(312, 71)
        Me.imgFolderUp1.Name = "imgFolderUp1"
        Me.imgFolderUp1.Size = New System.Drawing.Size(48, 48)
        Me.imgFolderUp1.TabIndex = 81
        Me.imgFolderUp1.Text = ""
        '
        'imgNewFolder1
        '
        Me.imgNewFolder1.BackColor = System.Drawing.Color.Transparent
        Me.imgNewFolder1.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgNewFolder1.ImageFileNormal = "folder-new-6.png"
        Me.imgNewFolder1.Location = New System.Drawing.Point(264, 69)
        Me.imgNewFolder1.Name = "imgNewFolder1"
        Me.imgNewFolder1.Size = New System.Drawing.Size(48, 48)
        Me.imgNewFolder1.TabIndex = 80
        Me.imgNewFolder1.Text = ""
        '
        'imgDelete1
        '
        Me.imgDelete1.BackColor = System.Drawing.Color.Transparent
        Me.imgDelete1.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgDelete1.ImageFileNormal = "delete.png"
        Me.imgDelete1.Location = New System.Drawing.Point(216, 70)
        Me.imgDelete1.Name = "imgDelete1"
        Me.imgDelete1.Size = New System.Drawing.Size(48, 48)
        Me.imgDelete1.TabIndex = 79
        Me.imgDelete1.Text = ""
        Me.imgDelete1.Visible = False
        '
        'imgFolderUp2
        '
        Me.imgFolderUp2.BackColor = System.Drawing.Color.Transparent
        Me.imgFolderUp2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgFolderUp2.ImageFileNormal = "arrow-up-2.png"
        Me.imgFolderUp2.Location = New System.Drawing.Point(742, 71)
        Me.imgFolderUp2.Name = "imgFolderUp2"
        Me.imgFolderUp2.Size = New System.Drawing.Size(48, 48)
        Me.imgFolderUp2.TabIndex = 78
        Me.imgFolderUp2.Text = ""
        '
        'imgNewFolder2
        '
        Me.imgNewFolder2.BackColor = System.Drawing.Color.Transparent
        Me.imgNewFolder2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgNewFolder2.ImageFileNormal = "folder-new-6.png"
        Me.imgNewFolder2.Location = New System.Drawing.Point(694, 69)
        Me.imgNewFolder2.Name = "imgNewFolder2"
        Me.imgNewFolder2.Size = New System.Drawing.Size(48, 48)
        Me.imgNewFolder2.TabIndex = 77
        Me.imgNewFolder2.Text = ""
        '
        'imgDelete2
        '
        Me.imgDelete2.BackColor = System.Drawing.Color.Transparent
        Me.imgDelete2.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        Me.imgDelete2.ImageFileNormal = "delete.png"
        Me.imgDelete2.Location = New System.Drawing.Point(646, 70)
        Me.imgDelete2.Name = "imgDelete2"
        Me.imgDelete2.Size = New System.Drawing.Size(48, 48)
        Me.imgDelete2.TabIndex = 76
        Me.imgDelete2.Text = ""
        Me.imgDelete2.Visible = False
        '
        'ListView2
        '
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
        Me.ListView2.Location = New System.Drawing.Point(440, 168)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(350, 300)
        Me.ListView2.SmallImageList = Me.ImageList1
        Me.ListView2.TabIndex = 52
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 250
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Modified"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 95
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(26, 26)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        '
        'ListView1
        '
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
        Me.ListView1.Location = New System.Drawing.Point(10, 168)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(350, 300)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 51
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'hdrName
        '
        Me.hdrName.Text = "Name"
        Me.hdrName.Width = 250
        '
        'hdrModified
        '
        Me.hdrModified.Text = "Modified"
        Me.hdrModified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.hdrModified.Width = 95
        '
        'pnlCopyingFiles
        '
        Me.pnlCopyingFiles.BorderColor = System.Drawing.Color.Black
        Me.pnlCopyingFiles.Controls.Add(Me.lblPleaseWait)
        Me.pnlCopyingFiles.Controls.Add(Me.lblCopyingFiles)
        Me.pnlCopyingFiles.GradientBackground.Color1 = System.Drawing.Color.White
        Me.pnlCopyingFiles.GradientBackground.Color4 = System.Drawing.Color.White
        Me.pnlCopyingFiles.Location = New System.Drawing.Point(264, 517)
        Me.pnlCopyingFiles.Name = "pnlCopyingFiles"
        Me.pnlCopyingFiles.Size = New System.Drawing.Size(600, 260)
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.BackColor = System.Drawing.Color.Transparent
        Me.lblPleaseWait.BackgroundRadius = 0
        Me.lblPleaseWait.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblPleaseWait.Location = New System.Drawing.Point(0, 121)
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.Size = New System.Drawing.Size(600, 97)
        Me.lblPleaseWait.Text = "Please Wait"
        Me.lblPleaseWait.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'lblCopyingFiles
        '
        Me.lblCopyingFiles.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyingFiles.BackgroundRadius = 0
        Me.lblCopyingFiles.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblCopyingFiles.Location = New System.Drawing.Point(0, 33)
        Me.lblCopyingFiles.Name = "lblCopyingFiles"
        Me.lblCopyingFiles.Size = New System.Drawing.Size(600, 97)
        Me.lblCopyingFiles.Text = "Copying Files"
        Me.lblCopyingFiles.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'MessageBox1
        '
        Me.MessageBox1.Buttons = New String() {"Ok", "Cancel"}
        '
        'frmFileTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(998, 663)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlCopyingFiles)
        Me.Controls.Add(Me.pnlFileTransfer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFileTransfer"
        Me.Text = "frmFileTransfer"
        Me.TopMost = True
        Me.pnlFileTransfer.ResumeLayout(False)
        Me.pnlCopyingFiles.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBack As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents pnlFileTransfer As EvreRex.TransparentControls.TPanel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents hdrName As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgFolderUp1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgNewFolder1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgDelete1 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgFolderUp2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgNewFolder2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgDelete2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents lblFilePath2 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblFilePath1 As EvreRex.TransparentControls.TLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlCopyingFiles As EvreRex.TransparentControls.TPanelVista
    Friend WithEvents lblPleaseWait As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblCopyingFiles As EvreRex.TransparentControls.TLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lstDriveList2 As System.Windows.Forms.ListBox
    Friend WithEvents imgDriveSelect2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents MessageBox1 As EvreRex.MessageBox.MessageBox
    Friend WithEvents imgCopy1to2 As EvreRex.TransparentControls.TImageButton
    Friend WithEvents imgCopy2to1 As EvreRex.TransparentControls.TImageButton
End Class
