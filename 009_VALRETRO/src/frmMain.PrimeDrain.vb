Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Command Panel"

    Private Sub lstCmd2_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstCmd2.SelectedIndexChanged

        If tmrDebounce.Enabled = True Then
            lstCmd2.SelectedIndex = -1
            Exit Sub
        End If
        tmrDebounce.Enabled = True


        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        ' Row 0 primes the channel and row 1 drains it. Both stay on the main menu, and the
        ' selection is cleared afterwards so the row can be tapped again.
        Select Case lstCmd2.SelectedIndex
            Case 0
                PrimeChannel(ChannelIndex)
            Case 1
                DrainChannel(ChannelIndex)
            Case Else

        End Select
        lstCmd2.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' The twin of PrimeChannel: the module is idled so the fluid can run out, the operator
    ''' presses Done when it has, and the channel then needs priming before its next test.
    ''' </summary>
    Private Sub DrainChannel(ByVal ChannelIndex As Integer)
        IdleChannel(ChannelIndex)

        msgPrimeDrain.Title = CurrentLanguage.strDrainChannel & " " & (ChannelIndex + 1)
        msgPrimeDrain.Text = CurrentLanguage.strDrainChannelMsg
        msgPrimeDrain.ShowDialog(Me)
        sndKeyClick.PlaySync()

        Channels(ChannelIndex).Primed = False

    End Sub

#End Region

End Class
