' Starts single-step flow, PCA and occlusion tests on one of four channels, stops a running test,
' and builds the language list for the system setup menu. Each start routine stores the channel's
' current test settings in the matching FrameProfile channel slot and saves the profile. It then
' shows the configuring panel and replaces the channel's sequence with one step. It marks the run
' as a single test, resets the step index to 0 and hands off to StartSequence. StopTest clears the
' active flags and records whether the stop came from a module error before idling the channel.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub StartFlowTest(ByVal ChannelIndex As Integer)

        ' The flow panel is configured before anything is stored or started, so it reflects this
        ' channel when the run begins.
        ConfigureFlowPanel(ChannelIndex)

        ' Only indexes 0 to 3 map to a FrameProfile slot; any other index stores nothing here but
        ' still saves and starts.
        Select Case ChannelIndex

            Case 0

                FrameProfile.Ch1Settings.Flow = New FlowTest(Channels(ChannelIndex).Settings.Flow)

            Case 1

                FrameProfile.Ch2Settings.Flow = New FlowTest(Channels(ChannelIndex).Settings.Flow)

            Case 2

                FrameProfile.Ch3Settings.Flow = New FlowTest(Channels(ChannelIndex).Settings.Flow)

            Case 3

                FrameProfile.Ch4Settings.Flow = New FlowTest(Channels(ChannelIndex).Settings.Flow)

        End Select

        ' The profile is written to disk before the test starts, so the chosen flow settings
        ' persist even if the run is stopped.
        SaveData(FrameProfile, FrameProfileFilePath)

        lblConfiguringText1.Text = ConfiguringTestText
        pnlConfiguring.Visible = True
        pnlConfiguring.BringToFront()
        ' Refresh repaints at once, so the configuring panel is visible before StartSequence takes
        ' over the UI thread.
        Refresh()

        Dim flowtest As New AutoSequenceStep(CurrentLanguage)

        ' The step gets its own Settings object built from the channel's settings, rather than the
        ' channel's object itself.
        flowtest.Settings = New Settings(Channels(ChannelIndex).Settings)

        flowtest.StepType = TestType.FlowTest
        flowtest.StepTitle = CurrentLanguage.strSingleStepFlowTest

        ' A fresh list drops any earlier sequence, so the run holds just this step and CurrentStep
        ' 0 points at it.
        Channels(ChannelIndex).CurrentSequence = New List(Of AutoSequenceStep)

        Channels(ChannelIndex).CurrentSequence.Add(flowtest)

        ' SingleTest marks the run as a one-off step rather than a multi-step sequence.
        Channels(ChannelIndex).SingleTest = True
        CurrentStep(ChannelIndex) = 0
        StartSequence(ChannelIndex)

    End Sub


    Private Sub StopTest(ByVal ChannelIndex As Integer)

        Channels(ChannelIndex).Active = False
        Channels(ChannelIndex).Graph.Active = False
        ' A module error takes priority, so a stop caused by a fault shows as ErrorDetected rather
        ' than Stopped.
        If ModuleError(ChannelIndex) Then
            StepStatus(ChannelIndex) = StepStatusType.ErrorDetected
        Else
            StepStatus(ChannelIndex) = StepStatusType.Stopped
        End If
        IdleChannel(ChannelIndex)
    End Sub

    ''' <summary>
    ''' Unlike the flow and occlusion starts, no panel is configured before the PCA settings are
    ''' stored.
    ''' </summary>
    Private Sub StartPcaTest(ByVal ChannelIndex As Integer)

        Select Case ChannelIndex

            Case 0

                FrameProfile.Ch1Settings.Pca = New PcaTest(Channels(ChannelIndex).Settings.Pca)

            Case 1

                FrameProfile.Ch2Settings.Pca = New PcaTest(Channels(ChannelIndex).Settings.Pca)

            Case 2

                FrameProfile.Ch3Settings.Pca = New PcaTest(Channels(ChannelIndex).Settings.Pca)

            Case 3

                FrameProfile.Ch4Settings.Pca = New PcaTest(Channels(ChannelIndex).Settings.Pca)

        End Select

        SaveData(FrameProfile, FrameProfileFilePath)

        lblConfiguringText1.Text = ConfiguringTestText
        pnlConfiguring.Visible = True
        pnlConfiguring.BringToFront()
        Refresh()

        Dim pcatest As New AutoSequenceStep(CurrentLanguage)

        pcatest.Settings = New Settings(Channels(ChannelIndex).Settings)

        pcatest.StepType = TestType.PcaTest
        pcatest.StepTitle = CurrentLanguage.strSingleStepPcaTest

        Channels(ChannelIndex).CurrentSequence = New List(Of AutoSequenceStep)

        Channels(ChannelIndex).CurrentSequence.Add(pcatest)

        Channels(ChannelIndex).SingleTest = True
        CurrentStep(ChannelIndex) = 0
        StartSequence(ChannelIndex)

    End Sub

    Private Sub StartOccTest(ByVal ChannelIndex As Integer)

        ' The occlusion panel is configured before settings are stored and the one-step sequence
        ' is started.
        ConfigureOccPanel(ChannelIndex)

        Select Case ChannelIndex

            Case 0

                FrameProfile.Ch1Settings.Occ = New OccTest(Channels(ChannelIndex).Settings.Occ)

            Case 1

                FrameProfile.Ch2Settings.Occ = New OccTest(Channels(ChannelIndex).Settings.Occ)

            Case 2

                FrameProfile.Ch3Settings.Occ = New OccTest(Channels(ChannelIndex).Settings.Occ)

            Case 3

                FrameProfile.Ch4Settings.Occ = New OccTest(Channels(ChannelIndex).Settings.Occ)

        End Select

        SaveData(FrameProfile, FrameProfileFilePath)

        lblConfiguringText1.Text = ConfiguringTestText
        pnlConfiguring.Visible = True
        pnlConfiguring.BringToFront()
        Refresh()

        Dim occtest As New AutoSequenceStep(CurrentLanguage)

        occtest.Settings = New Settings(Channels(ChannelIndex).Settings)

        occtest.StepType = TestType.OccTest
        occtest.StepTitle = CurrentLanguage.strSingleStepOcclusionTest

        Channels(ChannelIndex).CurrentSequence = New List(Of AutoSequenceStep)

        Channels(ChannelIndex).CurrentSequence.Add(occtest)

        Channels(ChannelIndex).SingleTest = True
        CurrentStep(ChannelIndex) = 0
        StartSequence(ChannelIndex)

    End Sub


    ' Populates the language list
    Private Sub Build_m_SystemSetupLanguages()

        m_SystemSetupLanguages = New List(Of String)

        Dim LanguagePackDir As New DirectoryInfo(LanguagePackDirectory)

        Dim lvi As New ListViewItem

        Dim SubItem1 As New ListViewItem.ListViewSubItem

        Try

            ' Add languages
            Dim LanguagePackFiles() As FileInfo = LanguagePackDir.GetFiles("*.lng")
            Dim LanguagePackFile As FileInfo
            ' Each entry is the name up to the first dot plus a trailing comma, so "English.lng"
            ' becomes "English,".
            For Each LanguagePackFile In LanguagePackFiles
                Dim parts() As String = Split(LanguagePackFile.Name, ".")
                m_SystemSetupLanguages.Add(parts(0) + ",")
            Next

        Catch ex As Exception
        End Try

        m_SystemSetupLanguages.Sort()

        ' The active menu refers to this same sorted list object.
        m_ActiveSystemSetupMenu = m_SystemSetupLanguages

    End Sub

End Class
