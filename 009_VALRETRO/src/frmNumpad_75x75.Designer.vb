<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNumpad_75x75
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.RoundTextBox1 = New EvreRex.RoundTextBox.RoundTextBox
        Me.kbNumpad = New EvreRex.Keyboard.KeyboardControl
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.Blue
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(800, 46)
        Me.lblTitle.Text = "Label1"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RoundTextBox1
        '
        Me.RoundTextBox1.BackColor = System.Drawing.Color.White
        Me.RoundTextBox1.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.RoundTextBox1.Location = New System.Drawing.Point(168, 56)
        Me.RoundTextBox1.Name = "RoundTextBox1"
        Me.RoundTextBox1.Size = New System.Drawing.Size(465, 50)
        Me.RoundTextBox1.TabIndex = 4
        '
        'kbNumpad
        '
        Me.kbNumpad.BKDFile = "kbNumpad_75x75.bkd"
        Me.kbNumpad.DestinationControl = Me.RoundTextBox1
        Me.kbNumpad.Location = New System.Drawing.Point(168, 120)
        Me.kbNumpad.Name = "kbNumpad"
        Me.kbNumpad.SelectionColor = System.Drawing.Color.Transparent
        Me.kbNumpad.SelectionWidth = 0
        Me.kbNumpad.Size = New System.Drawing.Size(465, 315)
        Me.kbNumpad.TabIndex = 5
        '
        'frmNumpad_75x75
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(800, 480)
        Me.ControlBox = False
        Me.Controls.Add(Me.kbNumpad)
        Me.Controls.Add(Me.RoundTextBox1)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNumpad_75x75"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmNumpad_75x75"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents RoundTextBox1 As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents kbNumpad As EvreRex.Keyboard.KeyboardControl

End Class
