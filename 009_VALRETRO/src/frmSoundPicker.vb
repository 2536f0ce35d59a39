Imports System.IO

''' <summary>
''' Tries the .wav files of the program's folder: a tapped file plays, and the button makes it
''' the key click sound.
''' </summary>
Public Class frmSoundPicker

    Private Sub frmSoundPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TLabel1.Text = "Tap a sound to hear it. The button on the left makes the selected sound the key click."
        For Each SoundFile As String In Directory.GetFiles(Application.StartupPath, "*.wav")
            lstSounds.Items.Add(Path.GetFileName(SoundFile))
        Next
    End Sub

    Private Sub lstSounds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSounds.SelectedIndexChanged
        If lstSounds.SelectedIndex < 0 Then Exit Sub
        Dim Player As New SoundClip(Path.Combine(Application.StartupPath, CStr(lstSounds.SelectedItem)))
        Player.Play()
    End Sub

    Private Sub TVistaButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVistaButton1.Click
        If lstSounds.SelectedIndex < 0 Then Exit Sub
        sndKeyClick = New SoundClip(Path.Combine(Application.StartupPath, CStr(lstSounds.SelectedItem)))
        sndKeyClick.Play()
    End Sub
End Class
