Imports EvreRex

''' <summary>
''' The caller sets Hours, Minutes and Seconds before showing the form, then reads DialogResult and
''' Result. The form is hidden rather than closed, so the instance survives.
''' </summary>
Public Class frmDuration_v3

    '''<summary>Defines a form that will allow the user to enter a duration</summary>

    '  changes from duration:
    '       backspace button

    '  Duration Entry Form
    '     Fields
    '       Hours: the starting value for hours
    '       Minutes: the starting value for minutes
    '       Seconds: the starting value for seconds
    '       Result: the entered duration in seconds
    '     Events
    '       TextChanged perform range checking
    '       LostFocus restore last value if the entry is not numeric
    '       GotFocus select the field
    '     Description
    '       frmDuration_v3 allows the operator to enter values for Hours, Minutes
    '       and Seconds.  It only allows an entry of valid characters (numeric)
    '       validates the values of hours, minutes and seconds for range.

    ''' <summary>
    ''' Menu Code
    ''' 60000 Constructor and Close button events
    ''' 60010 Page Load event
    ''' 60020 Keyboard events
    ''' 60040 Textbox LostFocus, GotFocus, and TextChanged events
    ''' </summary>
    ''' <remarks></remarks>

#Region "--  60000 Constructor and Close Button Events   --"
    ''' <summary>Duration value in hours</summary>
    Public Hours As Integer = 0
    ''' <summary>Duration value in minutes</summary>
    Public Minutes As Integer = 0
    ''' <summary>Duration value in seconds</summary>
    Public Seconds As Integer = 0
    ''' <summary> Highest possible value for hours</summary>
    Dim HoursMaxVal As Integer = 119
    ''' <summary> Highest possible value for minutes and seconds</summary>
    Dim MinutesMaxVal As Integer = 59

    ''' <summary>Duration value in seconds</summary>
    Public Result As Integer

    ''' <summary>
    ''' Set just before this code writes a maximum into a box, so the TextChanged raised by that
    ''' write is skipped once instead of being checked again or auto-advancing.
    ''' </summary>
    Dim MaxHit As Boolean = False

#End Region

#Region "--  60010 Page Load Event   --"
    Private Sub frmDuration_v3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Size = New Size(800, 480)

        Me.BackColor = Color.White
        frmMain.ConfigureBC(Me)

        ' Centres the keypad on the 800-pixel form. With width 465, Left = 400 - 232 = 168.
        kbNumpad.Left = 400 - ((kbNumpad.Width) \ 2)

        ' The padding matches MaxLength, so the box starts full. For example, 5 hours shows as
        ' "005".
        txtHours.Text = Format(Hours, "000")
        txtMinutes.Text = Format(Minutes, "00")
        txtSeconds.Text = Format(Seconds, "00")

        txtHours.MaxLength = 3
        txtMinutes.MaxLength = 2
        txtSeconds.MaxLength = 2

        txtHours.InputType = RoundTextBox.InputType.NumericOnly
        txtMinutes.InputType = RoundTextBox.InputType.NumericOnly
        txtSeconds.InputType = RoundTextBox.InputType.NumericOnly

        txtHours.Select()
    End Sub
#End Region

#Region "--  60020 Keyboard Events    --"

    ''' <summary>
    ''' Click is handled as well as GotFocus, so tapping a box that already has focus selects it
    ''' again and the next digit replaces the text instead of appending.
    ''' </summary>
    Private Sub txtHours_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHours.Click, txtHours.GotFocus, txtMinutes.Click, txtMinutes.GotFocus, txtSeconds.Click, txtSeconds.GotFocus
        CType(sender, RoundTextBox.RoundTextBox).SelectAll()
    End Sub

    Private Sub txtHours_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHours.LostFocus, txtSeconds.LostFocus, txtMinutes.LostFocus
        Dim TB As RoundTextBox.RoundTextBox
        TB = CType(sender, RoundTextBox.RoundTextBox)
        ' An empty or non-numeric box is put back to the starting value passed in, not to the last
        ' value typed.
        If Not IsNumeric(TB.Text) Then
            If sender Is txtHours Then
                txtHours.Text = Format(Hours, "000")
            ElseIf sender Is txtMinutes Then
                txtMinutes.Text = Format(Minutes, "00")
            Else
                txtSeconds.Text = Format(Seconds, "00")
            End If
        End If
    End Sub

    Private Sub txtHours_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHours.TextChanged, txtMinutes.TextChanged, txtSeconds.TextChanged
        ' Exit if text is not a number
        Dim TB As RoundTextBox.RoundTextBox
        TB = CType(sender, RoundTextBox.RoundTextBox)
        ' An empty box, such as after a backspace, is not range-checked until it loses focus.
        If Not IsNumeric(TB.Text) Then Exit Sub

        ' Changing the text box contents to trigger the event because of the value is too large as the user begins
        ' typing for example 99 if we were updating the text automatically, it would go to 990 directly this code will 
        ' make it so the user can type in any value, and we will catch the mistake, notify the user and then reset it to 99.
        If MaxHit Then
            MaxHit = False 'This forces the next value change on the numeric KB to be updated into the box
            Exit Sub
        End If
        ' Repaints so the typed digit is visible before the message box appears.
        Me.Refresh()

        If sender Is txtHours Then
            If CDbl(txtHours.Text) > HoursMaxVal Then
                sndError.Play()
                frmMain.ShowMessage("Invalid Entry", "Maximum value is " & HoursMaxVal, frmMain.MessageBoxType.Ok)
                MaxHit = True
                ' The value is not padded ("119", "59"). Because MaxHit skips the event this
                ' raises, focus stays in the box instead of auto-advancing.
                txtHours.Text = HoursMaxVal
                Exit Sub
            ElseIf txtHours.Text.Length = 3 Then
                'autoadvance to minutes
                txtMinutes.Focus()
            End If
        ElseIf sender Is txtMinutes Then
            If CDbl(txtMinutes.Text) > MinutesMaxVal Then
                sndError.Play()
                frmMain.ShowMessage("Invalid Entry", "Maximum value is " & MinutesMaxVal, frmMain.MessageBoxType.Ok)
                MaxHit = True
                txtMinutes.Text = MinutesMaxVal
                Exit Sub
            ElseIf txtMinutes.Text.Length = 2 Then
                'autoadvance to seconds
                txtSeconds.Focus()
            End If
        Else
            ' Seconds share the minutes limit. This is the last field, so it never auto-advances.
            If CDbl(txtSeconds.Text) > MinutesMaxVal Then
                sndError.Play()
                frmMain.ShowMessage("Invalid Entry", "Maximum value is " & MinutesMaxVal, frmMain.MessageBoxType.Ok)
                MaxHit = True
                txtSeconds.Text = MinutesMaxVal
                Exit Sub
            End If
        End If
    End Sub

    Private Sub kbNumpad_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kbNumpad.KeyUp
        sndKeyClick.Play()
        Select Case kbNumpad.LastPressedKey
            Case "PageUp" ' PageUp is clear
                ' Clear sets zeros, not the starting values.
                txtHours.Text = "000"
                txtMinutes.Text = "00"
                txtSeconds.Text = "00"
                txtHours.Focus()
                txtHours.SelectAll()
            Case "Escape"
                ' Return cancel if they hit escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Hide()
            Case "Enter"
                ' Return OK if they hit enter
                Me.DialogResult = Windows.Forms.DialogResult.OK

                ' Fill out any blank values
                If txtHours.Text = "" Then txtHours.Text = Format(Hours, "000")
                ' Blank boxes are filled from the starting values first, so CInt never sees an
                ' empty string.
                If txtMinutes.Text = "" Then txtMinutes.Text = Format(Minutes, "00")
                If txtSeconds.Text = "" Then txtSeconds.Text = Format(Seconds, "00")
                ' For example, 001:02:03 gives 3600 + 120 + 3 = 3723. The largest result,
                ' 119:59:59, is 431999, well within Integer.
                Result = (CInt(txtHours.Text) * 3600) + (CInt(txtMinutes.Text) * 60) + CInt(txtSeconds.Text)
                Me.Hide()
        End Select
    End Sub
#End Region

End Class
