' Shows an on-screen keypad dialog with a lowercase and an uppercase layout stacked at the same
' spot, and switches between them by changing which one is visible. All four keyboard controls
' share one KeyPress handler, and every handler first checks the main form's debounce timer. Enter
' and Escape, from the keypad or typed into RoundTextBox1, hide the form with DialogResult OK or
' Cancel. The textbox rejects filename-unsafe characters.
Imports EvreRex.Keyboard

Public Class frmKeypad_55x45_v2

    ' variables
    Private ShiftPressed As Boolean = False

    ''' <summary>
    ''' Must be set before the form loads, because Load reads it to show the backslash command keys,
    ''' and RoundTextBox1_KeyPress reads it to decide whether a backslash is allowed.
    ''' </summary>
    Public EnableBackSlash As Boolean

    Private Sub frmKeypad_55x45_v2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' general load event for all dialog boxes
        ' this sub runs before the Form_Activated event and is used to setup common things...
        Me.BackColor = Color.White
        Me.Size = New Size(800, 480)
        RoundTextBox1.Focus()
        ' The lowercase layout shows only when the uppercase one is hidden, so exactly one of the
        ' two starts out visible.
        kbKeypad55x45.Visible = Not (kbKeypad55x45_uppercase.Visible)
        kbKeypad55x45.BKDFile = "kbKeypad_55x45.bkd"
        ' Both layouts, and both command-key sets, share one location so that toggling visibility
        ' swaps them in place.
        kbKeypad55x45_uppercase.Location = kbKeypad55x45.Location
        kbKeypad55x45_uppercase.BKDFile = "kbKeypad_55x45_uppercase.bkd"
        kbCommandKeys_Backslash.Location = kbCommandKeys.Location
        kbCommandKeys_Backslash.BKDFile = CurrentLanguage.kbCommandKeys_Backslash
        kbCommandKeys_Backslash.Visible = EnableBackSlash
        kbCommandKeys.BKDFile = CurrentLanguage.kbCommandKeys

    End Sub

    Private Sub kbCommandKeys_CheckBoxDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kbCommandKeys.CheckBoxDown, kbCommandKeys_Backslash.CheckBoxDown
        ' A press is ignored while the debounce timer runs; otherwise it starts the timer, so a
        ' second press right after is dropped.
        If frmMain.tmrDebounce.Enabled = True Then
            Exit Sub
        End If
        frmMain.tmrDebounce.Enabled = True
        sndKeyClick.Play()

        ' The uppercase layout stays up only while the command key is held down; CheckBoxUp
        ' restores lowercase.
        kbKeypad55x45.Visible = False
        kbKeypad55x45_uppercase.Visible = True
        kbKeypad55x45_uppercase.BringToFront()
    End Sub

    Private Sub kbCommandKeys_CheckBoxUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kbCommandKeys.CheckBoxUp, kbCommandKeys_Backslash.CheckBoxUp
        If frmMain.tmrDebounce.Enabled = True Then
            Exit Sub
        End If
        frmMain.tmrDebounce.Enabled = True
        sndKeyClick.Play()

        kbKeypad55x45.Visible = True
        kbKeypad55x45.BringToFront()
        kbKeypad55x45_uppercase.Visible = False
    End Sub

    Private Sub kbKeypad55x45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles kbKeypad55x45.KeyPress, kbKeypad55x45_uppercase.KeyPress, kbCommandKeys.KeyPress, kbCommandKeys_Backslash.KeyPress
        If frmMain.tmrDebounce.Enabled = True Then
            Exit Sub
        End If
        frmMain.tmrDebounce.Enabled = True
        sndKeyClick.Play()

        ' get key which was pressed
        Dim KeyPressed As String = CType(sender, KeyboardControl).LastPressedKey

        ' LastPressedKey is read from whichever keyboard control raised the event.
        Select Case KeyPressed
            Case "Tab" 'extended mode
                ' This arms a one-shot shift. For example, Tab switches to uppercase and exits
                ' early; the next non-Tab key reaches the block below, switches back to lowercase
                ' and clears the flag.
                ShiftPressed = True
                'toggle keyboard layout
                If Me.kbKeypad55x45.Visible Then
                    Me.kbKeypad55x45.Visible = False
                    Me.kbKeypad55x45_uppercase.Visible = True
                    Me.kbKeypad55x45_uppercase.BringToFront()
                Else
                    Me.kbKeypad55x45.Visible = True
                    Me.kbKeypad55x45.BringToFront()
                    Me.kbKeypad55x45_uppercase.Visible = False
                End If
                Me.Refresh()
                Exit Sub
            Case "Enter"
                EnterKeyPressed()
            Case "Escape"
                EscapeKeyPressed()
            Case "PageUp"
                RoundTextBox1.Text = ""
        End Select
        ' This is reached on every key except Tab, including Enter and Escape after the form has
        ' been hidden.
        If ShiftPressed Then
            'toggle keyboard layout
            If Me.kbKeypad55x45.Visible Then
                Me.kbKeypad55x45.Visible = False
                Me.kbKeypad55x45_uppercase.Visible = True
                Me.kbKeypad55x45_uppercase.BringToFront()
            Else
                Me.kbKeypad55x45.Visible = True
                Me.kbKeypad55x45.BringToFront()
                Me.kbKeypad55x45_uppercase.Visible = False
            End If
            ShiftPressed = False
        End If
    End Sub

    Private Sub RoundTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RoundTextBox1.KeyPress
        ' When EnableBackSlash is set, the backslash is left out of the rejected set.
        Dim sInvCharacters As String = "/\:*?<>|="""
        If EnableBackSlash Then
            sInvCharacters = "/:*?<>|="""
        End If
        ' InStr returns 0 when the character is absent, so any positive result marks a forbidden
        ' character, which is swallowed by setting Handled.
        If InStr(sInvCharacters, e.KeyChar, CompareMethod.Text) > 0 Then
            sndError.Play()
            e.Handled = True
            frmMain.ShowMessage(CurrentLanguage.strInvalidCharacter, CurrentLanguage.strFollowingCharactersNotAllowed & ControlChars.NewLine & sInvCharacters, frmMain.MessageBoxType.Ok)
        ElseIf e.KeyChar = ControlChars.Cr Then
            EnterKeyPressed()
        ElseIf e.KeyChar = ChrW(27) Then
            EscapeKeyPressed()
        End If
    End Sub

    Private Sub EnterKeyPressed()
        ' Hide keeps the form instance alive rather than disposing it, so the caller can still
        ' read the DialogResult and the textbox.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub EscapeKeyPressed()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub


End Class
