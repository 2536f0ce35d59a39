Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "AutoSequence Edit and Results"

    ''' <summary>
    ''' The step's title is typed on the keypad; Done writes it to the step.
    ''' </summary>
    Private Sub cmdAsEditEditTitle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAsEditEditTitle.Click
        txtAsEditEditTitle.Text = ShowKeyboard(CurrentLanguage.strEditTitle, txtAsEditEditTitle.Text, False)
    End Sub

    ''' <summary>
    ''' The sequence's DUT manufacturer and model are typed on the keypad; Save stores them on
    ''' step 0.
    ''' </summary>
    Private Sub txtAsEditDutManuf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtAsEditDutManuf.Click
        txtAsEditDutManuf.Text = ShowKeyboard(CurrentLanguage.strEnterPumpManufacturer, txtAsEditDutManuf.Text, False)
    End Sub

    Private Sub txtAsEditDutModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtAsEditDutModel.Click
        txtAsEditDutModel.Text = ShowKeyboard(CurrentLanguage.strEnterPumpModel, txtAsEditDutModel.Text, False)
    End Sub

    ''' <summary>
    ''' Next DUT: the finished device's results are auto-saved when they were not saved, as Back
    ''' from a finished test does, and the same sequence starts again for the next device.
    ''' </summary>
    Private Sub cmdAsResultsNextDut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAsResultsNextDut.Click
        If tmrDebounce.Enabled Then Exit Sub

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex
        If TestSaved(ChannelIndex) = False Then
            SaveResults(ChannelIndex, True)
        End If
        TestSaved(ChannelIndex) = False

        cmdAsListStart_Click(sender, e)
    End Sub

#End Region

End Class
