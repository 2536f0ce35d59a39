Imports EvreRex.LineChart

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Flow graph"

    ''' <summary>
    ''' Shows or hides the flow graph, as cmdPcaGraph_Click does for the PCA graph.
    ''' </summary>
    Private Sub cmdFlowGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowGraph.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        If cmdFlowGraph.Text = CurrentLanguage.strShowGraph Then
            ConfigureFlowGraph(ChannelIndex)
            pnlFlowGraph.Visible = True
            pnlFlowGraph.BringToFront()
            cmdFlowGraph.Text = CurrentLanguage.strHideGraph
            Channels(ChannelIndex).Graph.Active = True
        Else
            Channels(ChannelIndex).Graph.Active = False
            ConfigureFlowPanel(ChannelIndex)
        End If
    End Sub

    ''' <summary>
    ''' The flow graph's view buttons: average and instantaneous flow, volume or percent error.
    ''' </summary>
    Private Sub cmdFlowGraphAvgInst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowGraphAvgInst.Click, cmdFlowGraphVolume.Click, cmdFlowGraphPercentError.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        If sender Is cmdFlowGraphVolume Then
            Channels(ChannelIndex).Graph.DisplayedParameter = Graph.LimitParameterType.Volume
        ElseIf sender Is cmdFlowGraphPercentError Then
            Channels(ChannelIndex).Graph.DisplayedParameter = Graph.LimitParameterType.PercentError
        Else
            Channels(ChannelIndex).Graph.DisplayedParameter = Graph.LimitParameterType.AvgAndInstFlow
        End If
        ConfigureFlowGraph(ChannelIndex)
        chtFlow.Refresh()
    End Sub

    ''' <summary>
    ''' Sets a flow axis to a range with ten ticks. The axis refuses a minimum not below its
    ''' maximum and the reverse, so the bound that cannot clash with the other goes first.
    ''' </summary>
    Private Sub SetFlowAxisRange(ByVal Axis As LinearYAxisFloat, ByVal MinValue As Single, ByVal MaxValue As Single)
        If MinValue < CSng(Axis.MaxValue) Then
            Axis.MinValue = MinValue
            Axis.MaxValue = MaxValue
        Else
            Axis.MaxValue = MaxValue
            Axis.MinValue = MinValue
        End If
        Axis.MajorTickInterval = (MaxValue - MinValue) / 10
    End Sub

#End Region

End Class
