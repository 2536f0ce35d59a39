<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSoundPicker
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
        Me.lstSounds = New System.Windows.Forms.ListBox()
        Me.TVistaButton1 = New EvreRex.TransparentControls.TVistaButton()
        Me.TLabel1 = New EvreRex.TransparentControls.TLabel()
        Me.SuspendLayout()
        '
        'lstSounds
        '
        Me.lstSounds.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular)
        Me.lstSounds.Location = New System.Drawing.Point(260, 60)
        Me.lstSounds.Name = "lstSounds"
        Me.lstSounds.Size = New System.Drawing.Size(480, 300)
        Me.lstSounds.TabIndex = 1
        '
        'TVistaButton1
        '
        Me.TVistaButton1.BackColor = System.Drawing.Color.Transparent
        Me.TVistaButton1.ForeColor = System.Drawing.Color.White
        Me.TVistaButton1.Location = New System.Drawing.Point(73, 67)
        Me.TVistaButton1.Name = "TVistaButton1"
        Me.TVistaButton1.Size = New System.Drawing.Size(130, 58)
        Me.TVistaButton1.TabIndex = 0
        Me.TVistaButton1.Text = "Key Click"
        '
        'TLabel1
        '
        Me.TLabel1.BackColor = System.Drawing.Color.Transparent
        Me.TLabel1.BackgroundRadius = 0
        Me.TLabel1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel1.Location = New System.Drawing.Point(60, 380)
        Me.TLabel1.Name = "TLabel1"
        Me.TLabel1.Size = New System.Drawing.Size(680, 60)
        Me.TLabel1.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'frmSoundPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(800, 480)
        Me.Controls.Add(Me.TLabel1)
        Me.Controls.Add(Me.lstSounds)
        Me.Controls.Add(Me.TVistaButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSoundPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmSoundPicker"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstSounds As System.Windows.Forms.ListBox
    Friend WithEvents TVistaButton1 As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents TLabel1 As EvreRex.TransparentControls.TLabel
End Class
