<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeypad_55x45_v2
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
        Me.kbKeypad55x45 = New EvreRex.Keyboard.KeyboardControl
        Me.kbKeypad55x45_uppercase = New EvreRex.Keyboard.KeyboardControl
        Me.kbCommandKeys = New EvreRex.Keyboard.KeyboardControl
        Me.kbCommandKeys_Backslash = New EvreRex.Keyboard.KeyboardControl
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
        Me.RoundTextBox1.Location = New System.Drawing.Point(57, 49)
        Me.RoundTextBox1.Name = "RoundTextBox1"
        Me.RoundTextBox1.Size = New System.Drawing.Size(685, 50)
        Me.RoundTextBox1.TabIndex = 4
        '
        'kbKeypad55x45
        '
        Me.kbKeypad55x45.BKDFile = "kbKeypad_55x45_uppercase.bkd"
        Me.kbKeypad55x45.DestinationControl = Me.RoundTextBox1
        Me.kbKeypad55x45.Location = New System.Drawing.Point(57, 112)
        Me.kbKeypad55x45.Name = "kbKeypad55x45"
        Me.kbKeypad55x45.SelectionColor = System.Drawing.Color.Transparent
        Me.kbKeypad55x45.SelectionWidth = 0
        Me.kbKeypad55x45.Size = New System.Drawing.Size(685, 200)
        Me.kbKeypad55x45.TabIndex = 5
        '
        'kbKeypad55x45_uppercase
        '
        Me.kbKeypad55x45_uppercase.BKDFile = "kbKeypad_55x45_uppercase.bkd"
        Me.kbKeypad55x45_uppercase.Location = New System.Drawing.Point(304, 460)
        Me.kbKeypad55x45_uppercase.Name = "kbKeypad55x45_uppercase"
        Me.kbKeypad55x45_uppercase.SelectionColor = System.Drawing.Color.Transparent
        Me.kbKeypad55x45_uppercase.Size = New System.Drawing.Size(685, 200)
        Me.kbKeypad55x45_uppercase.TabIndex = 7
        Me.kbKeypad55x45_uppercase.Visible = False
        '
        'kbCommandKeys
        '
        Me.kbCommandKeys.BKDFile = "kbKeypad_Commands_German.bkd"
        Me.kbCommandKeys.Location = New System.Drawing.Point(57, 312)
        Me.kbCommandKeys.Name = "kbCommandKeys"
        Me.kbCommandKeys.SelectionWidth = 0
        Me.kbCommandKeys.Size = New System.Drawing.Size(685, 126)
        Me.kbCommandKeys.TabIndex = 9
        '
        'kbCommandKeys_Backslash
        '
        Me.kbCommandKeys_Backslash.BKDFile = "kbKeypad_Commands_Backslash_German.bkd"
        Me.kbCommandKeys_Backslash.Location = New System.Drawing.Point(30, 505)
        Me.kbCommandKeys_Backslash.Name = "kbCommandKeys_Backslash"
        Me.kbCommandKeys_Backslash.SelectionWidth = 0
        Me.kbCommandKeys_Backslash.Size = New System.Drawing.Size(685, 126)
        Me.kbCommandKeys_Backslash.TabIndex = 11
        '
        'frmKeypad_55x45_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1024, 660)
        Me.ControlBox = False
        Me.Controls.Add(Me.kbCommandKeys_Backslash)
        Me.Controls.Add(Me.kbCommandKeys)
        Me.Controls.Add(Me.kbKeypad55x45_uppercase)
        Me.Controls.Add(Me.kbKeypad55x45)
        Me.Controls.Add(Me.RoundTextBox1)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKeypad_55x45_v2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmKeypad_55x45_v2"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents RoundTextBox1 As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents kbKeypad55x45 As EvreRex.Keyboard.KeyboardControl
    Friend WithEvents kbKeypad55x45_uppercase As EvreRex.Keyboard.KeyboardControl
    Friend WithEvents kbCommandKeys As EvreRex.Keyboard.KeyboardControl
    Friend WithEvents kbCommandKeys_Backslash As EvreRex.Keyboard.KeyboardControl

End Class
