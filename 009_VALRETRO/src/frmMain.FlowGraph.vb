Imports EvreRex.LineChart

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The buttons ShowMessage offers: Yes and No, Ok alone, or Now and Later.
    ''' </summary>
    Public Enum MessageBoxType
        YesNo
        Ok
        NowLater
    End Enum

    ''' <summary>
    ''' The flow test's tolerance menu, after its PCA twin Build_m_Pca1LimitTolerance: tolerance
    ''' type, upper, lower, a blank row, Done (back to the criteria menu) and a blank row.
    ''' </summary>
    Private Sub Build_m_Flow1Limits(ByVal tempChannel As Channel)
        m_Flow1Limits = New List(Of String)

        Dim sUnit As String
        Select Case tempChannel.Settings.Flow.FlowLimitParameter
            Case LimitParameterType.AverageFlow, LimitParameterType.InstantFlow
                sUnit = "mL/hr"
            Case LimitParameterType.Volume
                sUnit = "mL"
            Case Else
                sUnit = "Null"
        End Select

        Select Case tempChannel.Settings.Flow.FlowLimitType
            Case LimitThresholdType.Percent
                m_Flow1Limits.Add(CurrentLanguage.strTestToleranceType & "," & CurrentLanguage.strPercent)
                m_Flow1Limits.Add("   " & CurrentLanguage.strUpperTolerance & ":," & tempChannel.Settings.Flow.FlowLimitUpper & "%")
                m_Flow1Limits.Add("   " & CurrentLanguage.strLowerTolerance & ":," & tempChannel.Settings.Flow.FlowLimitLower & "%")
            Case LimitThresholdType.Value
                m_Flow1Limits.Add(CurrentLanguage.strTestToleranceType & "," & CurrentLanguage.strValue)
                m_Flow1Limits.Add("   " & CurrentLanguage.strUpperTolerance & ":," & tempChannel.Settings.Flow.FlowLimitUpper & " " & sUnit)
                m_Flow1Limits.Add("   " & CurrentLanguage.strLowerTolerance & ":," & tempChannel.Settings.Flow.FlowLimitLower & " " & sUnit)
        End Select
        m_Flow1Limits.Add(",")
        m_Flow1Limits.Add("," & CurrentLanguage.strDone)
        m_Flow1Limits.Add(",")

        m_ActiveFlowMenu = m_Flow1Limits
        m_ActiveAsEditStepMenu = m_Flow1Limits
    End Sub

    ''' <summary>
    ''' The "Show Grams" submenu of System Setup: the switch, the water density that turns
    ''' millilitres into grams, a blank row and the way back.
    ''' </summary>
    Private Sub Build_m_SystemSetupDensity()
        m_SystemSetupDensity = New List(Of String)
        If FrameProfile.DensityMode = False Then
            m_SystemSetupDensity.Add("Show Grams,Off")
        Else
            m_SystemSetupDensity.Add("Show Grams,On")
        End If
        m_SystemSetupDensity.Add("Water Density (g/mL)," & FrameProfile.DensityMultiplier)
        m_SystemSetupDensity.Add(",")
        m_SystemSetupDensity.Add(CurrentLanguage.strBack & ",")

        m_ActiveSystemSetupMenu = m_SystemSetupDensity
        lblSystemSetupTitle.Text = CurrentLanguage.strSystemSetup + " > " + CurrentLanguage.strDensity
    End Sub

    ''' <summary>
    ''' Shows the selected channel's flow series for the parameter the graph displays, after its
    ''' PCA and occlusion twins, with the test's limits as lines on the axis they belong to.
    ''' </summary>
    Private Sub ConfigureFlowGraph(ByVal ChannelIndex As Integer)
        Dim LastIndex As Integer = Channels(ChannelIndex).DataBucket.Count - 1
        If LastIndex = -1 OrElse Channels(ChannelIndex).DataBucket(LastIndex).Seconds < 5 Then
            FlowXAxis.MaxValue = 5
        Else
            FlowXAxis.MaxValue = Channels(ChannelIndex).DataBucket(LastIndex).Seconds
            FlowXAxis.MajorTickInterval = Channels(ChannelIndex).DataBucket(LastIndex).Seconds / 10
        End If

        For i As Integer = 0 To 3
            datFlowAvgFlow(i).Visible = False
            datFlowInstFlow(i).Visible = False
            datFlowVolume(i).Visible = False
            datFlowPercentError(i).Visible = False
        Next
        Select Case Channels(ChannelIndex).Graph.DisplayedParameter
            Case Graph.LimitParameterType.AverageFlow
                datFlowAvgFlow(ChannelIndex).Visible = True
            Case Graph.LimitParameterType.InstantFlow
                datFlowInstFlow(ChannelIndex).Visible = True
            Case Graph.LimitParameterType.AvgAndInstFlow
                datFlowAvgFlow(ChannelIndex).Visible = True
                datFlowInstFlow(ChannelIndex).Visible = True
            Case Graph.LimitParameterType.Volume
                datFlowVolume(ChannelIndex).Visible = True
            Case Graph.LimitParameterType.PercentError
                datFlowPercentError(ChannelIndex).Visible = True
        End Select
        ' Only the axes of the series shown are drawn, and with them their limit lines.
        FlowYAxisAvgFlow.Visible = datFlowAvgFlow(ChannelIndex).Visible
        FlowYAxisInstFlow.Visible = datFlowInstFlow(ChannelIndex).Visible
        FlowYAxisVolume.Visible = datFlowVolume(ChannelIndex).Visible
        FlowYAxisPercentError.Visible = datFlowPercentError(ChannelIndex).Visible

        ' Each axis spans the test's extremes so far, a tenth wider, as the live graph and the
        ' replay of a finished step widen them.
        If LastIndex >= 0 Then
            With Channels(ChannelIndex).DataBucket(LastIndex)
                SetFlowAxisRange(FlowYAxisAvgFlow, .MinAvgFlow * 0.9F, .MaxAvgFlow * 1.1F)
                SetFlowAxisRange(FlowYAxisInstFlow, .MinInstFlow * 0.9F, .MaxInstFlow * 1.1F)
                SetFlowAxisRange(FlowYAxisVolume, .MinVolume * 0.9F, .MaxVolume * 1.1F)
                SetFlowAxisRange(FlowYAxisPercentError, .MinPercentErrror * If(.MinPercentErrror < 0, 1.1F, 0.9F), .MaxPercentError * If(.MaxPercentError > 0, 1.1F, 0.9F))
            End With
        End If

        FlowYAxisAvgFlow.LimitLines.Clear()
        FlowYAxisInstFlow.LimitLines.Clear()
        FlowYAxisVolume.LimitLines.Clear()
        With Channels(ChannelIndex).Settings.Flow
            If .FlowMeterMode Then Exit Sub
            ' The limits are those the test is judged by: around the rate for a flow, around the
            ' VTBI for a volume, as a percentage or as values.
            Dim LimitAxis As LinearYAxisFloat
            Dim SetValue As Single
            Select Case .FlowLimitParameter
                Case LimitParameterType.AverageFlow
                    LimitAxis = FlowYAxisAvgFlow
                    SetValue = .FlowFlowRate
                Case LimitParameterType.InstantFlow
                    LimitAxis = FlowYAxisInstFlow
                    SetValue = .FlowFlowRate
                Case LimitParameterType.Volume
                    LimitAxis = FlowYAxisVolume
                    SetValue = .FlowVolumeTBI
                Case Else
                    Exit Sub
            End Select
            Dim UpperLine As New LimitLineFloat
            Dim LowerLine As New LimitLineFloat
            For Each Line As LimitLineFloat In New LimitLineFloat() {UpperLine, LowerLine}
                Line.Width = 1
                Line.Color = Color.Red
                Line.DisplayLabel = False
            Next
            If .FlowLimitType = LimitThresholdType.Percent Then
                UpperLine.LimitValue = SetValue * (1 + .FlowLimitUpper / 100)
                LowerLine.LimitValue = SetValue * (1 - .FlowLimitLower / 100)
            Else
                UpperLine.LimitValue = SetValue + .FlowLimitUpper
                LowerLine.LimitValue = SetValue - .FlowLimitLower
            End If
            LimitAxis.LimitLines.Add(UpperLine)
            LimitAxis.LimitLines.Add(LowerLine)
            ' The limits stay on the chart, as on the occlusion graph.
            SetFlowAxisRange(LimitAxis, Math.Min(CSng(LimitAxis.MinValue), LowerLine.LimitValue), Math.Max(CSng(LimitAxis.MaxValue), UpperLine.LimitValue))
            LimitAxis.LimitLinesVisible = Channels(ChannelIndex).Graph.LimitLines
        End With
    End Sub

End Class
