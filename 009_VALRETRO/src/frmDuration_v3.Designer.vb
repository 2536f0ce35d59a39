<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDuration_v3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path they
        ' may already have been collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's own resources must be released on both paths, so this call stays outside
        ' the check.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlDuration = New EvreRex.TransparentControls.TPanel
        Me.lblTitle = New EvreRex.TransparentControls.TLabel
        Me.TLabel5 = New EvreRex.TransparentControls.TLabel
        Me.TLabel4 = New EvreRex.TransparentControls.TLabel
        Me.TLabel3 = New EvreRex.TransparentControls.TLabel
        Me.txtSeconds = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtMinutes = New EvreRex.RoundTextBox.RoundTextBox
        Me.txtHours = New EvreRex.RoundTextBox.RoundTextBox
        Me.TLabel2 = New EvreRex.TransparentControls.TLabel
        Me.TLabel1 = New EvreRex.TransparentControls.TLabel
        Me.kbNumpad = New EvreRex.Keyboard.KeyboardControl
        Me.cmdDurationCancel = New EvreRex.TransparentControls.TVistaButton
        Me.cmdDurationReset = New EvreRex.TransparentControls.TVistaButton
        Me.cmdDurationDone = New EvreRex.TransparentControls.TVistaButton
        Me.cmdDurationClear = New EvreRex.TransparentControls.TVistaButton
        Me.pnlDuration.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDuration
        '
        Me.pnlDuration.Controls.Add(Me.lblTitle)
        Me.pnlDuration.Controls.Add(Me.TLabel5)
        Me.pnlDuration.Controls.Add(Me.TLabel4)
        Me.pnlDuration.Controls.Add(Me.TLabel3)
        Me.pnlDuration.Controls.Add(Me.txtSeconds)
        Me.pnlDuration.Controls.Add(Me.txtMinutes)
        Me.pnlDuration.Controls.Add(Me.txtHours)
        Me.pnlDuration.Controls.Add(Me.TLabel2)
        Me.pnlDuration.Controls.Add(Me.TLabel1)
        Me.pnlDuration.Controls.Add(Me.kbNumpad)
        Me.pnlDuration.Controls.Add(Me.cmdDurationCancel)
        Me.pnlDuration.Controls.Add(Me.cmdDurationReset)
        Me.pnlDuration.Controls.Add(Me.cmdDurationDone)
        Me.pnlDuration.Controls.Add(Me.cmdDurationClear)
        Me.pnlDuration.Location = New System.Drawing.Point(0, 0)
        Me.pnlDuration.Name = "pnlDuration"
        Me.pnlDuration.Size = New System.Drawing.Size(800, 480)
        Me.pnlDuration.Tag = "Duration"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.BackgroundRadius = 0
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.Blue
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(800, 40)
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlignment = EvreRex.Common.Layout.Alignment.CenterMiddle
        '
        'TLabel5
        '
        Me.TLabel5.BackColor = System.Drawing.Color.Transparent
        Me.TLabel5.BackgroundRadius = 0
        Me.TLabel5.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel5.Location = New System.Drawing.Point(463, 42)
        Me.TLabel5.Name = "TLabel5"
        Me.TLabel5.Size = New System.Drawing.Size(100, 34)
        Me.TLabel5.Text = "ss"
        Me.TLabel5.TextAlignment = EvreRex.Common.Layout.Alignment.RightBottom
        '
        'TLabel4
        '
        Me.TLabel4.BackColor = System.Drawing.Color.Transparent
        Me.TLabel4.BackgroundRadius = 0
        Me.TLabel4.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel4.Location = New System.Drawing.Point(347, 42)
        Me.TLabel4.Name = "TLabel4"
        Me.TLabel4.Size = New System.Drawing.Size(100, 34)
        Me.TLabel4.Text = "mm"
        Me.TLabel4.TextAlignment = EvreRex.Common.Layout.Alignment.RightBottom
        '
        'TLabel3
        '
        Me.TLabel3.BackColor = System.Drawing.Color.Transparent
        Me.TLabel3.BackgroundRadius = 0
        Me.TLabel3.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.TLabel3.Location = New System.Drawing.Point(231, 42)
        Me.TLabel3.Name = "TLabel3"
        Me.TLabel3.Size = New System.Drawing.Size(100, 34)
        Me.TLabel3.Text = "hhh"
        Me.TLabel3.TextAlignment = EvreRex.Common.Layout.Alignment.RightBottom
        '
        'txtSeconds
        '
        Me.txtSeconds.BackColor = System.Drawing.Color.White
        Me.txtSeconds.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtSeconds.Location = New System.Drawing.Point(463, 76)
        Me.txtSeconds.Name = "txtSeconds"
        Me.txtSeconds.ShadowText = "ss"
        Me.txtSeconds.Size = New System.Drawing.Size(100, 50)
        Me.txtSeconds.TabIndex = 13
        Me.txtSeconds.TextAlign = EvreRex.RoundTextBox.TextAlignment.MiddleCenter
        '
        'txtMinutes
        '
        Me.txtMinutes.BackColor = System.Drawing.Color.White
        Me.txtMinutes.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtMinutes.Location = New System.Drawing.Point(347, 76)
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.ShadowText = "mm"
        Me.txtMinutes.Size = New System.Drawing.Size(100, 50)
        Me.txtMinutes.TabIndex = 12
        Me.txtMinutes.TextAlign = EvreRex.RoundTextBox.TextAlignment.MiddleCenter
        '
        'txtHours
        '
        Me.txtHours.BackColor = System.Drawing.Color.White
        Me.txtHours.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtHours.Location = New System.Drawing.Point(231, 76)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.ShadowText = "hhh"
        Me.txtHours.Size = New System.Drawing.Size(100, 50)
        Me.txtHours.TabIndex = 11
        Me.txtHours.TextAlign = EvreRex.RoundTextBox.TextAlignment.MiddleCenter
        '
        'TLabel2
        '
        Me.TLabel2.BackColor = System.Drawing.Color.Transparent
        Me.TLabel2.BackgroundRadius = 0
        Me.TLabel2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel2.Location = New System.Drawing.Point(450, 84)
        Me.TLabel2.Name = "TLabel2"
        Me.TLabel2.Size = New System.Drawing.Size(13, 34)
        Me.TLabel2.Text = ":"
        Me.TLabel2.TextAlignment = EvreRex.Common.Layout.Alignment.CenterMiddle
        '
        'TLabel1
        '
        Me.TLabel1.BackColor = System.Drawing.Color.Transparent
        Me.TLabel1.BackgroundRadius = 0
        Me.TLabel1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TLabel1.Location = New System.Drawing.Point(334, 84)
        Me.TLabel1.Name = "TLabel1"
        Me.TLabel1.Size = New System.Drawing.Size(13, 34)
        Me.TLabel1.Text = ":"
        Me.TLabel1.TextAlignment = EvreRex.Common.Layout.Alignment.CenterMiddle
        '
        'kbNumpad
        '
        Me.kbNumpad.BKDFile = "kbNumpad_75x75.bkd"
        Me.kbNumpad.Location = New System.Drawing.Point(182, 143)
        Me.kbNumpad.Name = "kbNumpad"
        Me.kbNumpad.Size = New System.Drawing.Size(465, 315)
        Me.kbNumpad.TabIndex = 10
        '
        'cmdDurationCancel
        '
        Me.cmdDurationCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdDurationCancel.ForeColor = System.Drawing.Color.White
        Me.cmdDurationCancel.Location = New System.Drawing.Point(592, 257)
        Me.cmdDurationCancel.Name = "cmdDurationCancel"
        Me.cmdDurationCancel.Size = New System.Drawing.Size(162, 41)
        Me.cmdDurationCancel.TabIndex = 5
        Me.cmdDurationCancel.Text = "Cancel"
        Me.cmdDurationCancel.Visible = False
        '
        'cmdDurationReset
        '
        Me.cmdDurationReset.BackColor = System.Drawing.Color.Transparent
        Me.cmdDurationReset.ForeColor = System.Drawing.Color.White
        Me.cmdDurationReset.Location = New System.Drawing.Point(592, 143)
        Me.cmdDurationReset.Name = "cmdDurationReset"
        Me.cmdDurationReset.Size = New System.Drawing.Size(162, 41)
        Me.cmdDurationReset.TabIndex = 4
        Me.cmdDurationReset.Text = "Backspace"
        Me.cmdDurationReset.Visible = False
        '
        'cmdDurationDone
        '
        Me.cmdDurationDone.BackColor = System.Drawing.Color.Transparent
        Me.cmdDurationDone.ForeColor = System.Drawing.Color.White
        Me.cmdDurationDone.Location = New System.Drawing.Point(592, 309)
        Me.cmdDurationDone.Name = "cmdDurationDone"
        Me.cmdDurationDone.Size = New System.Drawing.Size(162, 41)
        Me.cmdDurationDone.TabIndex = 2
        Me.cmdDurationDone.Text = "Done"
        Me.cmdDurationDone.Visible = False
        '
        'cmdDurationClear
        '
        Me.cmdDurationClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdDurationClear.ForeColor = System.Drawing.Color.White
        Me.cmdDurationClear.Location = New System.Drawing.Point(592, 200)
        Me.cmdDurationClear.Name = "cmdDurationClear"
        Me.cmdDurationClear.Size = New System.Drawing.Size(162, 41)
        Me.cmdDurationClear.TabIndex = 1
        Me.cmdDurationClear.Text = "Clear"
        Me.cmdDurationClear.Visible = False
        '
        'frmDuration_v3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(800, 480)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlDuration)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDuration_v3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmDuration_v3"
        Me.pnlDuration.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' The code file's Handles clauses bind to these WithEvents fields, so renaming or removing one
    ''' breaks its event handlers.
    ''' </summary>
    Friend WithEvents pnlDuration As EvreRex.TransparentControls.TPanel
    Friend WithEvents cmdDurationCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdDurationReset As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdDurationDone As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdDurationClear As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents kbNumpad As EvreRex.Keyboard.KeyboardControl
    Friend WithEvents TLabel2 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel1 As EvreRex.TransparentControls.TLabel
    Friend WithEvents txtSeconds As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents txtMinutes As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents txtHours As EvreRex.RoundTextBox.RoundTextBox
    Friend WithEvents TLabel5 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel4 As EvreRex.TransparentControls.TLabel
    Friend WithEvents TLabel3 As EvreRex.TransparentControls.TLabel
    Friend WithEvents lblTitle As EvreRex.TransparentControls.TLabel
End Class
