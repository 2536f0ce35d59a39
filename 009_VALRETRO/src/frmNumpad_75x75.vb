''' <summary>
''' On-screen number entry dialog: the caller sets the title, NumPadSkin, MaxVal, MinVal and
''' IpFlag before showing it and reads RoundTextBox1.Text after Enter or Escape hides it. Enter
''' accepts only a number from MinVal to MaxVal; with IpFlag the text is left to the caller.
''' </summary>
Public Class frmNumpad_75x75

    Public MaxVal As Single
    Public MinVal As Single
    Public IpFlag As Boolean

    Private Skin As NumPadType = NumPadType.ZeroOnly

    ''' <summary>
    ''' The key layout: digits only, digits with a decimal point, or digits, point and minus.
    ''' </summary>
    Public Property NumPadSkin() As NumPadType
        Get
            Return Skin
        End Get
        Set(ByVal value As NumPadType)
            Skin = value
            Select Case value
                Case NumPadType.WithDecimal
                    kbNumpad.BKDFile = CurrentLanguage.kbNumpad_75x75_Decimal
                Case NumPadType.Full
                    kbNumpad.BKDFile = CurrentLanguage.kbNumpad_75x75_Full
                Case Else
                    kbNumpad.BKDFile = CurrentLanguage.kbNumpad_75x75_ZeroOnly
            End Select
        End Set
    End Property

    Private Sub frmNumpad_75x75_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.White
        Me.Size = New Size(800, 480)
        RoundTextBox1.Focus()
    End Sub

    Private Sub kbNumpad_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kbNumpad.KeyUp
        sndKeyClick.Play()
        Select Case kbNumpad.LastPressedKey
            Case "PageUp" ' PageUp is clear
                RoundTextBox1.Text = ""
            Case "Escape"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Hide()
            Case "Enter"
                EnterKeyPressed()
        End Select
    End Sub

    Private Sub EnterKeyPressed()
        If Not IpFlag Then
            Dim Message As String = ""
            If Not IsNumeric(RoundTextBox1.Text) Then
                Message = CurrentLanguage.strEnterAValidNumber
            ElseIf CSng(RoundTextBox1.Text) > MaxVal Then
                Message = CurrentLanguage.strMaximumValueIs & " " & MaxVal
            ElseIf CSng(RoundTextBox1.Text) < MinVal Then
                Message = CurrentLanguage.strMinimumValueIs & " " & MinVal
            End If
            If Message <> "" Then
                sndError.Play()
                frmMain.ShowMessage(CurrentLanguage.strInvalidEntry, Message, frmMain.MessageBoxType.Ok)
                Exit Sub
            End If
        End If
        ' Hide keeps the form instance, so the caller can still read the entered text.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

End Class
