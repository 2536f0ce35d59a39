<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColorPicker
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.TVistaButton1 = New EvreRex.TransparentControls.TVistaButton()
        Me.TLabel1 = New EvreRex.TransparentControls.TLabel()
        Me.TLabel2 = New EvreRex.TransparentControls.TLabel()
        Me.TLabel3 = New EvreRex.TransparentControls.TLabel()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.txtG = New System.Windows.Forms.TextBox()
        Me.txtR = New System.Windows.Forms.TextBox()
        Me.TLabel4 = New EvreRex.TransparentControls.TLabel()
        Me.SuspendLayout()
        '
        'TVistaButton1
        '
        Me.TVistaButton1.BackColor = System.Drawing.Color.Transparent
        Me.TVistaButton1.ForeColor = System.Drawing.Color.White
        Me.TVistaButton1.Location = New System.Drawing.Point(73, 67)
        Me.TVistaButton1.Name = "TVistaButton1"
        Me.TVistaButton1.Size = New System.Drawing.Size(130, 58)
        Me.TVistaButton1.TabIndex = 0
        Me.TVistaButton1.Text = "Skin IPA"
        '
        'TLabel1
        '
        Me.TLabel1.BackColor = System.Drawing.Color.Transparent
        Me.TLabel1.BackgroundRadius = 0
        Me.TLabel1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel1.Location = New System.Drawing.Point(464, 52)
        Me.TLabel1.Name = "TLabel1"
        Me.TLabel1.Size = New System.Drawing.Size(64, 35)
        Me.TLabel1.Text = "R"
        Me.TLabel1.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'TLabel2
        '
        Me.TLabel2.BackColor = System.Drawing.Color.Transparent
        Me.TLabel2.BackgroundRadius = 0
        Me.TLabel2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel2.Location = New System.Drawing.Point(564, 52)
        Me.TLabel2.Name = "TLabel2"
        Me.TLabel2.Size = New System.Drawing.Size(64, 35)
        Me.TLabel2.Text = "G"
        Me.TLabel2.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'TLabel3
        '
        Me.TLabel3.BackColor = System.Drawing.Color.Transparent
        Me.TLabel3.BackgroundRadius = 0
        Me.TLabel3.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel3.Location = New System.Drawing.Point(653, 52)
        Me.TLabel3.Name = "TLabel3"
        Me.TLabel3.Size = New System.Drawing.Size(64, 35)
        Me.TLabel3.Text = "B"
        Me.TLabel3.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'txtB
        '
        Me.txtB.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtB.Location = New System.Drawing.Point(653, 93)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(64, 32)
        Me.txtB.TabIndex = 3
        Me.txtB.Text = "0"
        '
        'txtG
        '
        Me.txtG.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtG.Location = New System.Drawing.Point(564, 93)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(64, 32)
        Me.txtG.TabIndex = 4
        Me.txtG.Text = "0"
        '
        'txtR
        '
        Me.txtR.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.txtR.Location = New System.Drawing.Point(464, 93)
        Me.txtR.Name = "txtR"
        Me.txtR.Size = New System.Drawing.Size(64, 32)
        Me.txtR.TabIndex = 5
        Me.txtR.Text = "0"
        '
        'TLabel4
        '
        Me.TLabel4.BackColor = System.Drawing.Color.Transparent
        Me.TLabel4.BackgroundRadius = 0
        Me.TLabel4.Location = New System.Drawing.Point(473, 163)
        Me.TLabel4.Name = "TLabel4"
        Me.TLabel4.Size = New System.Drawing.Size(243, 121)
        Me.TLabel4.Text = "Use a USB keyboard to enter a number in the text boxes above for the RGB values. "
        Me.TLabel4.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'frmColorPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(800, 480)
        Me.Controls.Add(Me.TLabel4)
        Me.Controls.Add(Me.txtR)
        Me.Controls.Add(Me.txtG)
        Me.Controls.Add(Me.txtB)
        Me.Controls.Add(Me.TLabel3)
        Me.Controls.Add(Me.TLabel2)
        Me.Controls.Add(Me.TLabel1)
        Me.Controls.Add(Me.TVistaButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Menu = Me.mainMenu1
        Me.Name = "frmColorPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TVistaButton1 As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents TLabel1 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel2 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel3 As EvreRex.TransparentControls.TLabel
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents TLabel4 As EvreRex.TransparentControls.TLabel
End Class
