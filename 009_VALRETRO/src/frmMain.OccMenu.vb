' Implements the occlusion-test settings menu and several command and file handlers on the main
' form. Build_m_Occ1 turns a channel's occlusion settings into "label,value" strings and makes
' them the active menu. ReCreateTouchListRows_Occ sizes the touch list to that menu, and the
' GatheringItem handler splits each string into its Setting and Value columns. The selection
' handler works out which occlusion menu or submenu is showing by comparing list references, edits
' the channel's settings and rebuilds the list. Most handlers share tmrDebounce: the first tap
' enables it, and taps are dropped until its Tick disables it again. Saving and loading wait on
' shared flags, polled with Application.DoEvents so the form keeps repainting.
Imports EvreRex.TButtons
Imports EvreRex.TLabels
Imports EvreRex.RoundComboBox
Imports EvreRex.TPanels
Imports EvreRex.Keyboard
Imports EvreRex.RoundTextBox
Imports EvreRex.MessageBox
Imports EvreRex.ToolBar
Imports EvreRex.LineChart
Imports EvreRex.TouchList
Imports OpenNETCF
Imports System.Math
Imports System.Threading
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Formatting
Imports EvreRex


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates a new list on every call. Rows are 0 pump type, 1 start condition, 2 test parameter,
    ''' 3 upper limit, 4 lower limit and then a blank row; in meter mode rows 3 and 4 are left out.
    ''' Each entry has the form "Pump Type:,Manual", and the first comma separates the label from
    ''' the value.
    ''' </summary>
    Private Sub Build_m_Occ1(ByVal tempChannel As Channel)
        '========================================================
        'Convert data into a structure used by the TouchList control
        'AND the numerical to string conversions

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex
        m_Occ1 = New List(Of String)

        Dim s As String

        'Pump Type
        Select Case tempChannel.Settings.Occ.OccPumpType
            Case OccPumpTypeType.Manual
                s = CurrentLanguage.strManual
            Case OccPumpTypeType.Automatic
                s = CurrentLanguage.strAutoReverse
            Case Else
                s = "NULL"
        End Select
        ' Labels must not contain a comma, because the list splits each entry only at its first
        ' comma.
        m_Occ1.Add(CurrentLanguage.strPumpType + ":," + s)

        'Start condition
        Select Case tempChannel.Settings.Occ.OccStartCondition
            Case StartConditionType.Automatic
                s = CurrentLanguage.strAutomatic
            Case StartConditionType.Manual
                s = CurrentLanguage.strManual
        End Select
        m_Occ1.Add(CurrentLanguage.strStartCondition + ":," + s)

        'Test Parameter
        Select Case tempChannel.Settings.Occ.OccLimitParameter
            Case LimitParameterType.Pressure
                s = CurrentLanguage.strPressure
            Case LimitParameterType.None
                s = CurrentLanguage.strNone
            Case Else
                s = "NULL"
        End Select
        m_Occ1.Add(CurrentLanguage.strTestParameter + ":," + s)

        ' In meter mode the menu has four entries, so indexes 3 and 4 do not exist; the selection
        ' handler also ignores rows 3 and 4 in that mode.
        If tempChannel.Settings.Occ.OccMeterMode = True Then
            m_Occ1.Add(",")
        Else
            'Upper Limit
            m_Occ1.Add("    " + CurrentLanguage.strUpperLimit + ":," + Strings.Format(tempChannel.Settings.Occ.OccUpperLimit * PressureMultiplier, PressureFormat) + " " + PressureUnit)
            'Lower Limit
            m_Occ1.Add("    " + CurrentLanguage.strLowerLimit + ":," + Strings.Format(tempChannel.Settings.Occ.OccLowerLimit * PressureMultiplier, PressureFormat) + " " + PressureUnit)
            ' An entry that is only a comma splits into two empty strings and gives a blank row.
            m_Occ1.Add(",")
        End If

        ' The selection handler identifies this menu by reference (MenuObject Is m_Occ1), so
        ' m_ActiveOccMenu must point at this exact list object.
        m_ActiveOccMenu = m_Occ1

        cmdOccSaveTest.Enabled = True

    End Sub

    ''' <summary>
    ''' The row count must equal m_ActiveOccMenu.Count, because GatheringItemEvent uses
    ''' args.RowIndex as an index into lists built from that menu.
    ''' </summary>
    Private Sub ReCreateTouchListRows_Occ()
        'Clear out the touch list row objects
        If lstOcc1.Rows Is Nothing = False Then lstOcc1.Rows.Clear()

        'In touchlist before dynamically adding new row objects
        'MUST populate the rows collection with row objects
        'A newly created touchlist already handles this automatically
        Dim row As TouchList.Row
        For X As Integer = 0 To m_ActiveOccMenu.Count - 1
            'assign properties for row here
            row = New TouchList.Row
            'add row object to the rows
            lstOcc1.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Called by the list for each cell it draws. It splits the whole active menu again on every
    ''' call and then picks one side by style name: "Setting" gets the label and "Value" gets the
    ''' value. Any other style leaves Data unset.
    ''' </summary>
    Private Sub lstOcc1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstOcc1.GatheringItemEvent

        Dim LeftStr, RightStr As List(Of String)
        Dim X As Integer

        args.Item = New RowItem()
        LeftStr = New List(Of String)
        RightStr = New List(Of String)


        Dim name As String = DirectCast(sender, TouchList).Name
        Select Case name
            Case lstOcc1.Name
                Dim sep() As String
                For X = 0 To m_ActiveOccMenu.Count - 1
                    ' A limit of 2 splits only at the first comma, so "Lower:,1,5 psi" gives the
                    ' value "1,5 psi". Each entry needs at least one comma for sep(1) to exist;
                    ' Build_m_Occ1 supplies one for every entry.
                    sep = Split(m_ActiveOccMenu(X), ",", 2)
                    LeftStr.Add(sep(0))
                    RightStr.Add(sep(1))
                Next

                If args.RowItemStyle.Name.Equals("Setting") Then
                    args.Item.Data = LeftStr(args.RowIndex)
                ElseIf args.RowItemStyle.Name.Equals("Value") Then
                    args.Item.Data = RightStr(args.RowIndex)
                End If

            Case Else


        End Select
    End Sub

    ''' <summary>
    ''' Shared by the occlusion list and the auto-sequence step editor. For the editor list it acts
    ''' only when optAsEditEditOccStep is checked, and it edits ChAs. For lstOcc1 it edits the
    ''' channel on the selected tab.
    ''' </summary>
    Private Sub lstOcc1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstOcc1.SelectedIndexChanged, lstAsEditSettings1.SelectedIndexChanged

        Dim o As Channel

        If DirectCast(sender, TouchList).Name = lstAsEditSettings1.Name AndAlso optAsEditEditOccStep.Checked = False Then Exit Sub

        ' A tap inside the debounce window is cleared and ignored.
        If tmrDebounce.Enabled = True Then
            DirectCast(sender, TouchList).SelectedIndex = -1
            Exit Sub
        End If
        tmrDebounce.Enabled = True

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        Dim MenuObject As IList(Of String) = New List(Of String)
        Dim name As String = DirectCast(sender, TouchList).Name
        Select Case name
            Case lstOcc1.Name
                MenuObject = m_ActiveOccMenu
                o = Channels(ChannelIndex)
            Case lstAsEditSettings1.Name
                MenuObject = m_ActiveAsEditStepMenu
                o = ChAs
            Case Else

        End Select

        'NumPadType.WithDecimal, NumPadType.NoDecimal
        Dim Result As String

        ' The sound plays only for a real selection, not when the index is -1.
        If DirectCast(sender, EvreRex.TouchList.TouchList).SelectedIndex <> -1 Then
            sndKeyClick.Play()
        End If

        Result = ""

        '--------------------------------------
        Index = DirectCast(sender, TouchList).SelectedIndex
        ' The index is kept in the Index field before the selection is cleared, so no row stays
        ' highlighted and the same row can be tapped again.
        DirectCast(sender, TouchList).SelectedIndex = -1

        ' Rows 0 to 2 of the main menu go to SwapOccMenus. Rows 3 and 4 open the numpad unless
        ' meter mode is on.
        If MenuObject Is m_Occ1 Then
            Select Case Index
                Case 0, 1, 2
                    '0=Setup Pump
                    '1=Setup Start Condition
                    '2=Test Parameter
                    SwapOccMenus(DirectCast(sender, TouchList))
                Case 3
                    '3=Upper Limit
                    If o.Settings.Occ.OccMeterMode = True Then Exit Sub
                    ' The numpad default is 50 internal units, scaled to display units and rounded
                    ' to PressureRoundingDecimals.
                    Result = ShowNumpad(CurrentLanguage.strEnterNewUpperLimit + " (" + PressureUnit + ")", Round(50 * PressureMultiplier, PressureRoundingDecimals), NumPadType.WithDecimal, False, 0, False)
                Case 4
                    '4=Lower Limit
                    If o.Settings.Occ.OccMeterMode = True Then Exit Sub
                    Result = ShowNumpad(CurrentLanguage.strEnterNewLowerLimit + " (" + PressureUnit + ")", Round(50 * PressureMultiplier, PressureRoundingDecimals), NumPadType.WithDecimal, False, 0, False)
                Case Else

            End Select

            ' An empty Result leaves the settings unchanged, but rows 3 and 4 still rebuild the
            ' list below.
            If Result <> "" Then
                Select Case Index
                    Case 3
                        ' The entry is in display units and is divided back to internal units:
                        ' with a multiplier of 10, "30" stores 3. If the new upper limit falls
                        ' below the lower one, the lower limit is pulled down to match. For
                        ' example, lower 5 and new upper 3 make both 3, which keeps lower at or
                        ' below upper.
                        o.Settings.Occ.OccUpperLimit = CSng(Result) / PressureMultiplier
                        If o.Settings.Occ.OccUpperLimit < o.Settings.Occ.OccLowerLimit Then
                            o.Settings.Occ.OccLowerLimit = o.Settings.Occ.OccUpperLimit
                        End If
                    Case 4
                        ' This mirrors row 3: a lower limit above the upper one raises the upper
                        ' limit to the same value.
                        o.Settings.Occ.OccLowerLimit = CSng(Result) / PressureMultiplier
                        If o.Settings.Occ.OccLowerLimit > o.Settings.Occ.OccUpperLimit Then
                            o.Settings.Occ.OccUpperLimit = o.Settings.Occ.OccLowerLimit
                        End If
                End Select
            End If

            If Index = 3 OrElse Index = 4 Then
                ' Build_m_Occ1 creates a new list object. The editor's m_ActiveAsEditStepMenu is
                ' repointed to it so that the next tap still matches "Is m_Occ1".
                Build_m_Occ1(o)

                'Rebuild and reload the main touchlist
                Select Case DirectCast(sender, TouchList).Name
                    Case lstOcc1.Name
                        ReCreateTouchListRows_Occ()
                    Case lstAsEditSettings1.Name
                        m_ActiveAsEditStepMenu = m_Occ1
                        ReCreateTouchListRows_AsStepEdit()
                    Case Else
                End Select
                ' Makes the list gather its cell text again from the rebuilt rows.
                DirectCast(sender, TouchList).ReloadData()

            End If

        ElseIf MenuObject Is m_Occ1PumpType Then

            ' In the pump-type submenu, row 0 sets Manual and row 3 goes back without a change.
            ' Any other row is ignored and the submenu stays on screen.
            Select Case Index
                Case 0 'Manual
                    o.Settings.Occ.OccPumpType = OccPumpTypeType.Manual
                Case 3 'Previous menu

                Case Else
                    DirectCast(sender, TouchList).SelectedIndex = -1
                    Exit Sub
            End Select
            '0=Manual
            '1=Compressor (Auto Reverse - P1 ideal for blood pump)
            '2=Pressurized Valve (Assumes pump currently in reverse mode for self pressurized pump valve, P2 ideal for IAB)
            SwapOccMenus(DirectCast(sender, TouchList))

        ElseIf MenuObject Is m_Occ1TestParameter Then
            ' Pressure turns meter mode off, so the limit rows come back; None turns it on and
            ' hides them. Both choices clear the PCA template name and its label and set the graph
            ' to show pressure. Row 3 goes back without a change.
            Select Case Index
                Case 0 'Pressure
                    o.Settings.Occ.OccLimitParameter = LimitParameterType.Pressure
                    o.Graph.DisplayedParameter = Graph.LimitParameterType.Pressure
                    o.PcaTestTemplateFilename = ""
                    lblPcaTestTemplate.Text = ""
                    o.Settings.Occ.OccMeterMode = False
                Case 1 'None
                    o.Settings.Occ.OccLimitParameter = LimitParameterType.None
                    o.Graph.DisplayedParameter = Graph.LimitParameterType.Pressure
                    o.PcaTestTemplateFilename = ""
                    lblPcaTestTemplate.Text = ""
                    o.Settings.Occ.OccMeterMode = True
                Case 3 'Go back a menu

                Case Else
                    DirectCast(sender, TouchList).SelectedIndex = -1
                    Exit Sub

            End Select
            SwapOccMenus(DirectCast(sender, TouchList))
        ElseIf MenuObject Is m_Occ1StartCondition Then
            ' Rows 0 and 1 set the start condition and go back, and row 3 goes back unchanged. Row
            ' 2 and any other row exit without leaving the submenu.
            Select Case Index
                Case 0 'Manual
                    o.Settings.Occ.OccStartCondition = StartConditionType.Manual
                Case 1 'Automatic
                    o.Settings.Occ.OccStartCondition = StartConditionType.Automatic
                Case 2
                    Exit Sub
                Case 3

                Case Else
                    Exit Sub
            End Select
            SwapOccMenus(DirectCast(sender, TouchList))
        End If

    End Sub

    ''' <summary>
    ''' The button text decides the direction, so it must equal CurrentLanguage.strShowGraph exactly
    ''' for the graph to open. On hide, a step in DoneWait returns to the done panel and anything
    ''' else returns to the data panel. Graph.Active follows whether the graph is visible.
    ''' </summary>
    Private Sub cmdOccGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOccGraph.Click

        If tmrDebounce.Enabled = True Then
            Exit Sub
        End If
        tmrDebounce.Enabled = True


        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        If cmdOccGraph.Text = CurrentLanguage.strShowGraph Then
            ConfigureOccGraph(ChannelIndex)
            pnlOccGraph.Visible = True
            pnlOccGraph.BringToFront()
            cmdOccGraph.Text = CurrentLanguage.strHideGraph
            Channels(tabMain.SelectedTabIndex).Graph.Active = True
        Else
            pnlOccGraph.Visible = False

            Select Case StepStatus(tabMain.SelectedTabIndex)
                Case StepStatusType.DoneWait
                    pnlOccDone.Visible = True
                    pnlOccDone.BringToFront()
                Case Else
                    pnlOccData.Visible = True
                    pnlOccData.BringToFront()
            End Select
            cmdOccGraph.Text = CurrentLanguage.strShowGraph
            Channels(tabMain.SelectedTabIndex).Graph.Active = False
        End If

    End Sub

    ''' <summary>
    ''' The X axis shows at least 5 seconds. Otherwise it spans up to the last reading, with ten
    ''' ticks: a last reading at 120 s gives a maximum of 120 and a tick every 12. Below 5 seconds
    ''' the tick interval keeps its previous value.
    ''' </summary>
    Private Sub ConfigureOccGraph(ByVal ChannelIndex As Integer)

        Dim AxisSetting As Integer = Channels(ChannelIndex).DataBucket.Count - 1

        If AxisSetting = -1 OrElse Channels(ChannelIndex).DataBucket(AxisSetting).Seconds < 5 Then
            OccXAxis.MaxValue = 5
        Else
            OccXAxis.MaxValue = Channels(ChannelIndex).DataBucket(AxisSetting).Seconds
            OccXAxis.MajorTickInterval = Channels(ChannelIndex).DataBucket(AxisSetting).Seconds / 10
        End If

        OccYAxisPressure.Description = CurrentLanguage.strPressure + " (" + PressureUnit + ")"

        ' There is one series per channel, indexed 0 to 3. All four are hidden and then only
        ' ChannelIndex is shown.
        For X As Integer = 0 To 3
            datOccPressure(X).Visible = False
        Next

        OccYAxisPressure.LimitLines.Clear()
        Dim limitpositivelinePressure, limitnegativelinePressure As LimitLineFloat

        limitpositivelinePressure = New LimitLineFloat
        limitpositivelinePressure.Width = 1
        limitpositivelinePressure.Color = Color.Red
        limitpositivelinePressure.DisplayLabel = False
        limitnegativelinePressure = New LimitLineFloat
        limitnegativelinePressure.Width = 1
        limitnegativelinePressure.Color = Color.Red
        limitnegativelinePressure.DisplayLabel = False

        limitpositivelinePressure.LimitValue = Channels(ChannelIndex).Settings.Occ.OccUpperLimit * PressureMultiplier
        limitnegativelinePressure.LimitValue = Channels(ChannelIndex).Settings.Occ.OccLowerLimit * PressureMultiplier
        datOccPressure(ChannelIndex).Visible = True

        'Apply the visible parameter for the limit lines
        If Channels(ChannelIndex).Settings.Occ.OccMeterMode = False Then
            OccYAxisPressure.LimitLines.Add(limitpositivelinePressure)
            OccYAxisPressure.LimitLines.Add(limitnegativelinePressure)
            OccYAxisPressure.LimitLinesVisible = Channels(ChannelIndex).Graph.LimitLines
        End If


        If Channels(ChannelIndex).Settings.Occ.OccMeterMode = False Then
            ' The top of the axis is the scaled peak, rounded up, and is raised to the upper limit
            ' line if that is higher. For example, a peak of 42.3, a multiplier of 1 and an upper
            ' limit of 50 give a maximum of 50 and a tick every Floor(50/10) = 5.
            OccYAxisPressure.MaxValue = Max(CSng(Ceiling(OccMaxPressure(ChannelIndex) * PressureMultiplier)), limitpositivelinePressure.LimitValue)
        Else
            OccYAxisPressure.MaxValue = CSng(Ceiling(OccMaxPressure(ChannelIndex) * PressureMultiplier))
        End If
        OccYAxisPressure.MajorTickInterval = Floor(CSng(OccYAxisPressure.MaxValue) / 10)

    End Sub


    ''' <summary>
    ''' Row 0 opens cleaning and row 1 opens DUT info. Each sets the channel's CurrentMenu and then
    ''' configures and raises its panel.
    ''' </summary>
    Private Sub lstCmd4_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstCmd4.SelectedIndexChanged

        If tmrDebounce.Enabled = True Then
            lstCmd4.SelectedIndex = -1
            Exit Sub
        End If
        tmrDebounce.Enabled = True


        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        Select Case lstCmd4.SelectedIndex
            Case 0
                Channels(ChannelIndex).CurrentMenu = MenuType.Cleaning
                ConfigureCleaningPanel(ChannelIndex)
                pnlCleaning.Visible = True
                pnlCleaning.BringToFront()
            Case 1
                Channels(ChannelIndex).CurrentMenu = MenuType.DutInfo
                ConfigureDutInfoPanel(ChannelIndex)
                pnlDutInfo.Visible = True
                pnlDutInfo.BringToFront()
            Case Else

        End Select
        lstCmd4.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Changes nothing unless ChannelIndex is the tab on screen. While the channel is active, Back
    ''' is disabled and the button reads Stop. Otherwise it reads Start, elapsed time is zero and
    ''' the remaining time is the full cleaning duration.
    ''' </summary>
    Private Sub ConfigureCleaningPanel(ByVal ChannelIndex As Integer)


        If ChannelIndex <> tabMain.SelectedTabIndex Then Exit Sub

        If Channels(tabMain.SelectedTabIndex).Active = True Then
            cmdCleanBack.Enabled = False
            cmdCleanStartStop.Text = CurrentLanguage.strStop
        Else
            cmdCleanBack.Enabled = True
            cmdCleanStartStop.Text = CurrentLanguage.strStart
            lblCleanSeconds.Text = Seconds2Time(0)
            lblCleanSecondsRemaining.Text = Seconds2Time(Channels(ChannelIndex).Settings.Cleaning.CleaningDuration)
        End If

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The button text decides start or stop. Start acts only when the channel's StepStatus is
    ''' Menu.
    ''' </summary>
    Private Sub cmdCleanStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCleanStartStop.Click

        If tmrDebounce.Enabled = True Then
            Exit Sub
        End If
        tmrDebounce.Enabled = True


        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex
        Dim CurrentStepIndex As Integer = CurrentStep(ChannelIndex)
        Dim asSettings As AutoSequenceStep

        Select Case cmdCleanStartStop.Text
            Case CurrentLanguage.strStart

                '   Wait for step completion
                Select Case StepStatus(ChannelIndex)
                    Case StepStatusType.Menu

                        '   Show loading data on pnlConfiguring
                        lblConfiguringText1.Text = ConfiguringTestText
                        pnlConfiguring.Visible = True
                        pnlConfiguring.BringToFront()
                        Me.Refresh()

                        ' A cleaning run is a one-step sequence built from the channel's current
                        ' settings. SingleTest and CurrentStep 0 are set before the state becomes
                        ' Configuring and StartSequence runs.
                        asSettings = New AutoSequenceStep
                        asSettings.Settings = New Settings(Channels(ChannelIndex).Settings)
                        asSettings.StepType = TestType.Cleaning


                        '   Reinitialize the current sequence
                        Channels(ChannelIndex).CurrentSequence = New List(Of AutoSequenceStep)
                        Channels(ChannelIndex).CurrentSequence.Add(asSettings)

                        Channels(ChannelIndex).SingleTest = True
                        CurrentStep(ChannelIndex) = 0

                        '   Change the state to configuring
                        StepStatus(ChannelIndex) = StepStatusType.Configuring
                        StartSequence(ChannelIndex)

                End Select

            Case Else


                '   Store Data ---- Set Temp data channel to current testdatachannel
                Channels(ChannelIndex).Active = False
                ' CurrentStepIndex was read on entry. The readings are copied into a new list, so
                ' later changes to the channel's DataBucket list do not change what the step
                ' holds.
                Channels(ChannelIndex).CurrentSequence(CurrentStepIndex).DataBucket = New List(Of Readings)(Channels(ChannelIndex).DataBucket)
                Channels(ChannelIndex).Graph.Active = False
                StepStatus(ChannelIndex) = StepStatusType.Stopped

                ' The view-all panels exist for channels 0 to 3 only; any other index updates none
                ' of them.
                Select Case ChannelIndex

                    Case 0

                        pnlViewAll1Cleaning.Visible = False
                        lblViewAll1Test.Text = CurrentLanguage.strIdle
                    Case 1

                        pnlViewAll2Cleaning.Visible = False
                        lblViewAll2Test.Text = CurrentLanguage.strIdle
                    Case 2

                        pnlViewAll3Cleaning.Visible = False
                        lblViewAll3Test.Text = CurrentLanguage.strIdle
                    Case 3

                        pnlViewAll4Cleaning.Visible = False
                        lblViewAll4Test.Text = CurrentLanguage.strIdle
                End Select

                IdleChannel(ChannelIndex)

        End Select

    End Sub

    ''' <summary>
    ''' One handler for the four save buttons; every one saves the results of the channel on the
    ''' selected tab.
    ''' </summary>
    Private Sub cmdFlowSaveData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlowSaveData.Click, cmdOccSaveData.Click, cmdPcaSaveData.Click, cmdAsResultsSaveResults.Click

        If tmrDebounce.Enabled = True Then
            Exit Sub
        End If
        tmrDebounce.Enabled = True


        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex

        SaveResults(ChannelIndex, False)

    End Sub

    ''' <summary>
    ''' Stores the object and path in shared fields that thrdSaveData reads, then shows the saving
    ''' panel and runs the worker thread. The flag is reset before the thread starts, so a True left
    ''' over from an earlier save cannot end the wait early. The loop calls DoEvents so the form
    ''' keeps processing messages until the worker sets the flag.
    ''' </summary>
    Public Sub SaveData(ByVal data As Object, ByVal FileLocation As String)

        '   Save a settings object to json file
        Dim th As New Thread(AddressOf thrdSaveData)

        SaveDataObject = data
        SaveDataFilename = FileLocation

        '   Show Saving Data on pnlConfiguring
        lblConfiguringText1.Text = SavingDataText
        pnlConfiguring.Visible = True
        pnlConfiguring.BringToFront()

        SaveCompleteFlag = False
        th.Start()

        While SaveCompleteFlag = False
            Application.DoEvents()
        End While

        '   Set text back to configuring
        lblConfiguringText1.Text = ConfiguringTestText
        pnlConfiguring.Visible = False

    End Sub

    ''' <summary>
    ''' This runs on a worker thread and must not touch controls. File.CreateText overwrites an
    ''' existing file. The flag is set once the Using block has closed the file, or when the save
    ''' fails.
    ''' </summary>
    Private Sub thrdSaveData()
        '   Save object to file based on global variables SaveDataObject and SaveDataFilename
        Dim json As String

        '   Serialize out as json objects
        Try
            ' Indented formatting writes the JSON over several lines.
            json = JsonConvert.SerializeObject(SaveDataObject, Formatting.Indented)

            '   Write settings to file
            Using sw As StreamWriter = File.CreateText(SaveDataFilename)
                sw.Write(json)
            End Using
        Catch ex As Exception
        Finally
            '   Set done flag once save is complete
            SaveCompleteFlag = True
        End Try
    End Sub

    ''' <summary>
    ''' No debounce here; each tap opens another modeless picker window.
    ''' </summary>
    Private Sub cmdColorPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorPicker.Click

        Dim Dialog As New frmColorPicker
        Dialog.Show()
        Dialog.BringToFront()

    End Sub

    Private Sub cmdSoundPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSoundPicker.Click

        Dim Dialog As New frmSoundPicker
        Dialog.Show()
        Dialog.BringToFront()

    End Sub

    ''' <summary>
    ''' Row 0 starts the external calibration program. Row 1 refuses to transfer files while any
    ''' channel is active: it plays the error sound and shows a message.
    ''' </summary>
    Private Sub lstSettings2_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstSettings2.SelectedIndexChanged
        If tmrDebounce.Enabled = True Then
            lstSettings2.SelectedIndex = -1
            Exit Sub
        End If
        tmrDebounce.Enabled = True


        If lstSettings2.SelectedIndex <> -1 Then
            sndKeyClick.Play()
        End If

        Index = lstSettings2.SelectedIndex
        lstSettings2.SelectedIndex = -1

        Select Case Index
            Case 0 'Calibration
                '  Diagnostics - Launch calibration
                Process.Start("cerdisp", "-c")
            Case 1 'Transfer Files
                Dim c As Channel

                For Each c In Channels
                    If c.Active = True Then
                        sndError.Play()
                        ShowMessage("", CurrentLanguage.strCannotTransferWhileChannelIsActive, MessageBoxType.Ok)
                        Exit Sub

                    End If
                Next

                ShowTransferFiles()

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' The debounce window lasts one timer interval. Until this first tick, every handler that
    ''' checks tmrDebounce ignores input.
    ''' </summary>
    Private Sub tmrDebounce_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDebounce.Tick
        tmrDebounce.Enabled = False
    End Sub

    ''' <summary>
    ''' Row 0 loads a test template, row 1 loads saved results and row 2 opens the auto-sequence
    ''' list.
    ''' </summary>
    Private Sub lstCmd3_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstCmd3.SelectedIndexChanged

        ' Disable double click
        If tmrDebounce.Enabled = True Then
            lstCmd3.SelectedIndex = -1
            Exit Sub
        End If

        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        Dim ChannelIndex As Integer = tabMain.SelectedTabIndex
        Dim result As String
        Index = lstCmd3.SelectedIndex
        lstCmd3.SelectedIndex = -1


        Select Case Index
            Case 0 'Load

                ' An empty result means no file was chosen, and nothing happens.
                result = ShowLoadSave(CurrentLanguage.strPleaseSelectAFileToLoad, ".tst", "\Configuration", False)

                If result <> "" Then
                    Dim jsonString As String
                    Dim settings As JsonSerializerSettings
                    Dim fileComponents() As String
                    Dim testComponents() As String

                    settings = New JsonSerializerSettings
                    Dim JsonTestTemplate As TestTemplate
                    JsonTestTemplate = New TestTemplate


                    '   Show loading data on pnlConfiguring
                    lblConfiguringText1.Text = LoadingDataText
                    pnlConfiguring.Visible = True
                    pnlConfiguring.BringToFront()
                    pnlConfiguring.Refresh()

                    ' A read or deserialization failure restores the configuring text, hides the
                    ' panel and shows an error, leaving the channel unchanged.
                    Try
                        '   Open the file for reading
                        Using sr As New StreamReader(result)
                            jsonString = sr.ReadToEnd

                            '   Deserialize into object of Json Settings so it will populate the test type data type correctly when loading the json string
                            JsonTestTemplate = JsonConvert.DeserializeObject(Of TestTemplate)(jsonString, settings)

                        End Using
                    Catch ex As Exception
                        lblConfiguringText1.Text = ConfiguringTestText
                        pnlConfiguring.Visible = False
                        sndError.Play()
                        ShowMessage(CurrentLanguage.strInvalidTestFile, CurrentLanguage.strErrorOpeningFile, MessageBoxType.Ok)
                        Exit Sub
                    End Try


                    '   Get the name of the file without the path or extension before writing to the object - or use different formatting for the file.
                    fileComponents = Split(result, "\")
                    testComponents = Split((fileComponents(UBound(fileComponents))), ".")

                    '   After the json file has been deserialized, pass the object to the settings/data object - set the current menu variable also
                    Select Case JsonTestTemplate.StepType
                        Case TestType.FlowTest
                            Channels(ChannelIndex).Settings.Flow = New FlowTest(JsonTestTemplate.Settings.Flow)
                            Channels(ChannelIndex).CurrentMenu = MenuType.Flow
                            Channels(ChannelIndex).FlowTestTemplateFilename = testComponents(0)
                            ConfigureFlowPanel(ChannelIndex)
                            pnlFlowTest.Visible = True
                            pnlFlowTest.BringToFront()
                        Case TestType.PcaTest
                            Channels(ChannelIndex).Settings.Pca = New PcaTest(JsonTestTemplate.Settings.Pca)
                            Channels(ChannelIndex).CurrentMenu = MenuType.PCA
                            Channels(ChannelIndex).PcaTestTemplateFilename = testComponents(0)
                            ConfigurePcaPanel(ChannelIndex)
                            pnlPcaTest.Visible = True
                            pnlPcaTest.BringToFront()
                        Case TestType.OccTest
                            Channels(ChannelIndex).Settings.Occ = New OccTest(JsonTestTemplate.Settings.Occ)
                            Channels(ChannelIndex).CurrentMenu = MenuType.Occlusion
                            Channels(ChannelIndex).OccTestTemplateFilename = testComponents(0)
                            ConfigureOccPanel(ChannelIndex)
                            pnlOccTest.Visible = True
                            pnlOccTest.BringToFront()
                    End Select

                    lblConfiguringText1.Text = ConfiguringTestText
                    pnlConfiguring.Visible = False

                End If

            Case 1 'Load Results
                result = ShowLoadSave(CurrentLanguage.strSelectTestResultsToLoad, ".dat", "\Data", False)


                If result <> "" Then

                    '   Show Loading data on pnlConfiguring
                    lblConfiguringText1.Text = LoadingDataText
                    pnlConfiguring.Visible = True
                    pnlConfiguring.BringToFront()

                    '   Load the saved cal file into the correct global variable and/or channel object
                    LoadSavedData(ChannelIndex, result)

                    ' The tabs are disabled while waiting so the selected channel cannot change
                    ' before LoadSavedData finishes. DoEvents keeps the form responsive during the
                    ' wait.
                    tabMain.Enabled = False
                    While LoadCompleteFlag = False
                        Application.DoEvents()
                    End While
                    tabMain.Enabled = True

                    '   Set Text back to configuring
                    lblConfiguringText1.Text = ConfiguringTestText
                    pnlConfiguring.Visible = False
                    ' A file that failed to load leaves the channel as it was.
                    If LoadTestFilename = "" Then Exit Sub

                    '   Run the sequence just to populate strings in datasource objects

                    '   Check for single step test here.  If single step test, don't go to AS,
                    '   Display the page appropriate for the test type and run the sequence for data only
                    If Channels(ChannelIndex).SingleTest = True Then

                        ' For a single-test result, the saved step's settings for its own test
                        ' type are copied into the channel so its panels show the loaded values.
                        CurrentStep(ChannelIndex) = 0
                        Select Case Channels(ChannelIndex).CurrentSequence(0).StepType
                            Case TestType.FlowTest
                                Channels(ChannelIndex).Settings.Flow = New FlowTest(Channels(ChannelIndex).CurrentSequence(0).Settings.Flow)
                            Case TestType.PcaTest
                                Channels(ChannelIndex).Settings.Pca = New PcaTest(Channels(ChannelIndex).CurrentSequence(0).Settings.Pca)
                            Case TestType.OccTest
                                Channels(ChannelIndex).Settings.Occ = New OccTest(Channels(ChannelIndex).CurrentSequence(0).Settings.Occ)
                        End Select

                        '   Run the sequence several times for min/max columns to be populated correctly
                        StepStatus(ChannelIndex) = StepStatusType.Configuring
                        RunSequence(ChannelIndex)
                        RunSequence(ChannelIndex)
                        RunSequence(ChannelIndex)
                        ' Each channel has its own run-sequence timer, which is enabled after the
                        ' three direct passes. An index outside 0 to 3 enables none.
                        Select Case ChannelIndex
                            Case 0
                                tmrCh1RunSequence.Enabled = True
                            Case 1
                                tmrCh2RunSequence.Enabled = True
                            Case 2
                                tmrCh3RunSequence.Enabled = True
                            Case 3
                                tmrCh4RunSequence.Enabled = True
                        End Select
                    Else
                        '   Have to wait until datasource is populated by run sequence here
                        Channels(ChannelIndex).CurrentMenu = MenuType.ASResults
                        StepStatus(ChannelIndex) = StepStatusType.AutoSeqResults
                        ConfigureAsResultsPanel(ChannelIndex)
                        pnlASResults.Visible = True
                        pnlASResults.BringToFront()
                    End If

                End If

            ' Opens the auto-sequence list for the selected channel and records it as the current
            ' menu.
            Case 2
                ConfigureAsListPanel(ChannelIndex)
                pnlAutoSequence.Visible = True
                pnlAutoSequence.BringToFront()
                Channels(ChannelIndex).CurrentMenu = MenuType.AutoSequence
            Case Else

        End Select

    End Sub

End Class
