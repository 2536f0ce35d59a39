<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDateTime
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
        Me.lblTitle = New EvreRex.TransparentControls.TLabel
        Me.cboMonth = New EvreRex.RoundComboBox.RoundComboBox
        Me.cboDay = New EvreRex.RoundComboBox.RoundComboBox
        Me.cboYear = New EvreRex.RoundComboBox.RoundComboBox
        Me.cboHours = New EvreRex.RoundComboBox.RoundComboBox
        Me.cboMinutes = New EvreRex.RoundComboBox.RoundComboBox
        Me.cmdCancel = New EvreRex.TransparentControls.TVistaButton
        Me.cmdOk = New EvreRex.TransparentControls.TVistaButton
        Me.cboDateFormat = New EvreRex.RoundComboBox.RoundComboBox
        Me.cboHourFormat = New EvreRex.RoundComboBox.RoundComboBox
        Me.cboAmPm = New EvreRex.RoundComboBox.RoundComboBox
        CType(Me.cboMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDateFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHourFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAmPm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.lblTitle.Text = "Enter Time and Date"
        Me.lblTitle.TextAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
        '
        'cboMonth
        '
        Me.cboMonth.BackColor = System.Drawing.Color.Empty
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.Location = New System.Drawing.Point(21, 118)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(179, 31)
        Me.cboMonth.TabIndex = 1
        '
        'cboDay
        '
        Me.cboDay.BackColor = System.Drawing.Color.Empty
        Me.cboDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDay.Location = New System.Drawing.Point(215, 118)
        Me.cboDay.Name = "cboDay"
        Me.cboDay.Size = New System.Drawing.Size(70, 31)
        Me.cboDay.TabIndex = 2
        '
        'cboYear
        '
        Me.cboYear.BackColor = System.Drawing.Color.Empty
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.Location = New System.Drawing.Point(301, 118)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(87, 31)
        Me.cboYear.TabIndex = 3
        '
        'cboHours
        '
        Me.cboHours.BackColor = System.Drawing.Color.Empty
        Me.cboHours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHours.Location = New System.Drawing.Point(440, 118)
        Me.cboHours.Name = "cboHours"
        Me.cboHours.Size = New System.Drawing.Size(87, 31)
        Me.cboHours.TabIndex = 4
        '
        'cboMinutes
        '
        Me.cboMinutes.BackColor = System.Drawing.Color.Empty
        Me.cboMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMinutes.Location = New System.Drawing.Point(558, 118)
        Me.cboMinutes.Name = "cboMinutes"
        Me.cboMinutes.Size = New System.Drawing.Size(87, 31)
        Me.cboMinutes.TabIndex = 5
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(661, 410)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 55)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(523, 410)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(120, 55)
        Me.cmdOk.TabIndex = 7
        Me.cmdOk.Text = "Ok"
        '
        'cboDateFormat
        '
        Me.cboDateFormat.BackColor = System.Drawing.Color.Empty
        Me.cboDateFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateFormat.Location = New System.Drawing.Point(21, 178)
        Me.cboDateFormat.Name = "cboDateFormat"
        Me.cboDateFormat.Size = New System.Drawing.Size(179, 34)
        Me.cboDateFormat.TabIndex = 9
        '
        'cboHourFormat
        '
        Me.cboHourFormat.BackColor = System.Drawing.Color.Empty
        Me.cboHourFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHourFormat.Location = New System.Drawing.Point(440, 178)
        Me.cboHourFormat.Name = "cboHourFormat"
        Me.cboHourFormat.Size = New System.Drawing.Size(149, 35)
        Me.cboHourFormat.TabIndex = 10
        '
        'cboAmPm
        '
        Me.cboAmPm.BackColor = System.Drawing.Color.Empty
        Me.cboAmPm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAmPm.Location = New System.Drawing.Point(676, 118)
        Me.cboAmPm.Name = "cboAmPm"
        Me.cboAmPm.Size = New System.Drawing.Size(87, 31)
        Me.cboAmPm.TabIndex = 6
        '
        'frmDateTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(800, 480)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboHourFormat)
        Me.Controls.Add(Me.cboDateFormat)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cboAmPm)
        Me.Controls.Add(Me.cboMinutes)
        Me.Controls.Add(Me.cboHours)
        Me.Controls.Add(Me.cboYear)
        Me.Controls.Add(Me.cboDay)
        Me.Controls.Add(Me.cboMonth)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDateTime"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmDateTimePicker"
        CType(Me.cboMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDateFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHourFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAmPm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents lblTitle As EvreRex.TransparentControls.TLabel
    Friend WithEvents cboMonth As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cboDay As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cboYear As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cboHours As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cboMinutes As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cmdCancel As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cmdOk As EvreRex.TransparentControls.TVistaButton
    Friend WithEvents cboDateFormat As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cboHourFormat As EvreRex.RoundComboBox.RoundComboBox
    Friend WithEvents cboAmPm As EvreRex.RoundComboBox.RoundComboBox
End Class
