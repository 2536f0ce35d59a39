' Builds and navigates the touch-list menus that edit a channel's Pca test settings, and starts or
' stops that test. Each menu is a List(Of String) of "label,value" entries. Each builder replaces
' its list, points m_ActivePcaMenu and m_ActiveAsEditStepMenu at the new list, and the list's
' GatheringItemEvent splits entries into the Setting and Value columns on demand. Taps on lstPca1
' or lstAsEditSettings1 reach one selection handler. It finds the showing menu by reference
' identity, edits the channel through the numeric pad or other prompts, and stores the tapped row
' in the form-level Index. SwapPcaMenus then reads that Index to pick the next menu and the slide
' direction.
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports edtFTPnetCF
Imports System.Runtime.InteropServices
Imports System.Net.NetworkInformation
Imports GARSALIX.Components.PDF4NET
Imports GARSALIX.Components.PDF4NET.Graphics.Fonts
Imports GARSALIX.Components.PDF4NET.PDFFile
Imports System.Windows.Forms


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region "Declarations"


#End Region

#Region "Procedures"


#Region "PCA Test"

    ''' <summary>
    ''' Builds the main menu of seven entries, whose positions are the row indexes the selection
    ''' handler switches on: 0 basal flow, 1 test duration, 2 bolus test summary, 3 lockout time, 4
    ''' loading dose, 5 back pressure, 6 start condition. A new list is created on each call, so the
    ''' Is checks elsewhere match only this latest instance.
    ''' </summary>
    Private Sub Build_m_Pca1(ByVal tempChannel As Channel)
        Dim ChIndex As Integer = tabMain.SelectedTabIndex
        Dim MyLimitParameterType As String
        Dim MyLimitThresholdType As String
        Dim MyLimitThresholdValue As String

        m_Pca1 = New List(Of String)
        m_Pca1.Add(Globals.CurrentLanguage.strBasalFlowRate & ":," & tempChannel.Settings.Pca.PcaBasalFlow & " mL/hr")
        m_Pca1.Add(Globals.CurrentLanguage.strTestDuration & ":," & Seconds2Time(tempChannel.Settings.Pca.PcaDuration))

        ' The parameter choice sets both the label and the unit suffix. A parameter outside the
        ' three cases shows the literal "Null" for both.
        Select Case tempChannel.Settings.Pca.PcaLimitParameter
            Case LimitParameterType.Flow
                MyLimitParameterType = Globals.CurrentLanguage.strFlowRate
                MyLimitThresholdValue = " mL/hr"
            Case LimitParameterType.Duration
                MyLimitParameterType = Globals.CurrentLanguage.strDuration
                MyLimitThresholdValue = " s"
            Case LimitParameterType.Volume
                MyLimitParameterType = Globals.CurrentLanguage.strVolume
                MyLimitThresholdValue = " mL"
            Case Else
                MyLimitParameterType = "Null"
                MyLimitThresholdValue = "Null"
        End Select

        ' Value tolerances reuse the parameter's unit suffix and percent tolerances show "%".
        ' Example: Volume, expected 5, tolerance +10/-10 as Percent gives "Volume: 5 mL +10/-10%".
        Select Case tempChannel.Settings.Pca.PcaLimitType
            Case LimitThresholdType.Percent
                MyLimitThresholdType = "%"
            Case LimitThresholdType.Value
                MyLimitThresholdType = MyLimitThresholdValue
            Case Else
                MyLimitThresholdType = "Null"
        End Select

        ' In meter mode no bolus limit is checked, so the row shows None instead of a summary.
        If tempChannel.Settings.Pca.PcaMeterMode Then
            m_Pca1.Add(Globals.CurrentLanguage.strBolusTestConfig & ":," & Globals.CurrentLanguage.strNone)
        Else
            Dim mystrPcaLimitTestExpected As String = Globals.CurrentLanguage.strBolusTestConfig & ":," & MyLimitParameterType & ": " & tempChannel.Settings.Pca.PcaLimitExpectedMeasurement & "" & MyLimitThresholdValue & " +" & tempChannel.Settings.Pca.PcaLimitUpperThreshold & "/-" & tempChannel.Settings.Pca.PcaLimitLowerThreshold & "" & MyLimitThresholdType
            ' The length includes the label before the comma. Past 46 characters the row is
            ' rebuilt without the space after the parameter's colon and without the unit after the
            ' expected value, keeping only the tolerance unit, e.g. "Volume:5 +10/-10%".
            If mystrPcaLimitTestExpected.Length > 46 Then
                m_Pca1.Add(Globals.CurrentLanguage.strBolusTestConfig & ":," & MyLimitParameterType & ":" & tempChannel.Settings.Pca.PcaLimitExpectedMeasurement & " +" & tempChannel.Settings.Pca.PcaLimitUpperThreshold & "/-" & tempChannel.Settings.Pca.PcaLimitLowerThreshold & "" & MyLimitThresholdType)
            Else
                m_Pca1.Add(mystrPcaLimitTestExpected)
            End If
        End If

        m_Pca1.Add(Globals.CurrentLanguage.strLockoutTime & ":," & tempChannel.Settings.Pca.PcaLockoutTime & " min")
        m_Pca1.Add(Globals.CurrentLanguage.strLoadingDose & ":," & tempChannel.Settings.Pca.PcaLoadingDose & " mL")
        ' Back pressure is stored in one base unit and shown multiplied by
        ' Globals.PressureMultiplier. The selection handler divides by the same factor when
        ' saving, so with a factor of 2 a stored 1.5 shows as 3, and entering 3 stores 1.5.
        m_Pca1.Add(Globals.CurrentLanguage.strBackPressure & ":," & Format(tempChannel.Settings.Pca.PcaBackPressure * Globals.PressureMultiplier, Globals.PressureFormat) & " " & Globals.PressureUnit)

        ' The parameter-label variable is reused here to hold the start condition text.
        Select Case tempChannel.Settings.Pca.PcaStartCondition
            Case StartConditionType.Automatic
                MyLimitParameterType = Globals.CurrentLanguage.strAutomatic
            Case StartConditionType.Manual
                MyLimitParameterType = Globals.CurrentLanguage.strManual
        End Select
        m_Pca1.Add(Globals.CurrentLanguage.strStartCondition & ":," & MyLimitParameterType)

        m_ActivePcaMenu = m_Pca1
        m_ActiveAsEditStepMenu = m_Pca1

        ' The status label is shown only with this main menu. The bolus builder and the
        ' start-condition swap hide it, and each menu sets its own title size (36 here).
        lblPcaStatus.Visible = True

        lblPcaTest.Text = Globals.CurrentLanguage.strPcaTest
        lblPcaTest.Font = New Font(FontFamily.GenericSansSerif, 36, FontStyle.Bold)

        Refresh()

        ' Save is re-enabled here; SwapPcaMenus disables it while any submenu is active.
        cmdPcaSaveTest.Enabled = True
    End Sub

    ''' <summary>
    ''' Gives lstPca1 one empty row per entry of m_ActivePcaMenu; the text is requested later
    ''' through GatheringItemEvent. Call this after switching to a list of a different length and
    ''' before ReloadData, or row indexes and menu entries fall out of step.
    ''' </summary>
    Private Sub ReCreateTouchListRows_Pca()
        If lstPca1.Rows IsNot Nothing Then
            lstPca1.Rows.Clear()
        End If

        For j As Integer = 0 To m_ActivePcaMenu.Count - 1
            Dim row As New EvreRex.TouchList.Row(0, 0)
            lstPca1.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Supplies the text for one cell on demand. Each call splits the whole active menu and then
    ''' picks entry args.RowIndex, so the control's row count must not exceed m_ActivePcaMenu.Count.
    ''' Placeholder entries such as "," yield empty strings in both columns.
    ''' </summary>
    Private Sub lstPca1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstPca1.GatheringItemEvent
        args.Item = New EvreRex.TouchList.RowItem()

        Dim vstrValue1 As List(Of String) = New List(Of String)
        Dim vstrValue2 As List(Of String) = New List(Of String)
        Dim vstrValue3 As String()

        For vintIndex As Integer = 0 To m_ActivePcaMenu.Count - 1
            ' Each menu entry is "label,value". Text before the first comma fills the Setting
            ' column and text after it fills the Value column. Any later comma stays in the value
            ' text, and an entry with no comma has no element 1 and throws here.
            vstrValue3 = Split(m_ActivePcaMenu(vintIndex), ",", 2)
            vstrValue1.Add(vstrValue3(0))
            vstrValue2.Add(vstrValue3(1))
        Next

        ' Columns are told apart by the row item style name. Any other style leaves the new item
        ' with no data.
        If args.RowItemStyle.Name.Equals("Setting") Then
            args.Item.Data = vstrValue1(args.RowIndex)
        ElseIf args.RowItemStyle.Name.Equals("Value") Then
            args.Item.Data = vstrValue2(args.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Handles taps on both the Pca list and the step-edit list; the step-edit list is ignored
    ''' unless its Pca step option is checked. The tapped row is copied to the form-level Index and
    ''' the highlight is cleared. The branch for the showing menu then updates the channel, rebuilds
    ''' that menu, or hands over to SwapPcaMenus, which reads the same Index.
    ''' </summary>
    Private Sub lstPca1_SelectedIndexChanged(ByVal sender As Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstPca1.SelectedIndexChanged, lstAsEditSettings1.SelectedIndexChanged
        Dim TempChannel As Channel
        If CType(sender, EvreRex.TouchList.TouchList).Name = lstAsEditSettings1.Name AndAlso Not optAsEditEditPcaStep.Checked Then Exit Sub

        ' While tmrDebounce runs, a tap is discarded and its highlight cleared. The first accepted
        ' tap starts the timer, so quick repeat taps cannot open two prompts or swap menus twice.
        ' If clearing the selection raises this event again, the running timer makes that call
        ' exit here as well.
        If tmrDebounce.Enabled Then
            CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
            Exit Sub
        End If

        tmrDebounce.Enabled = True
        Globals.sndKeyClick.Play()


        Dim ChIndex As Integer = tabMain.SelectedTabIndex
        Dim m_ActiveMenu As New List(Of String)

        'back pressure
        Dim vFloatValueMax As Single
        Dim vFloatValueMin As Single
        Dim vNumPadType As NumPadType

        Dim vstrValueNew As String = ""
        Dim vstrSettingText As String

        ' lstPca1 edits the channel of the selected tab and follows m_ActivePcaMenu. The step-edit
        ' list edits ChAs and follows m_ActiveAsEditStepMenu.
        Select Case CType(sender, EvreRex.TouchList.TouchList).Name
            Case lstPca1.Name
                m_ActiveMenu = Me.m_ActivePcaMenu
                TempChannel = Channels(ChIndex)
            Case lstAsEditSettings1.Name
                m_ActiveMenu = m_ActiveAsEditStepMenu
                TempChannel = ChAs
        End Select

        ' Index must be stored before any SwapPcaMenus call below, because that routine chooses
        ' the next menu from it.
        Index = CType(sender, EvreRex.TouchList.TouchList).SelectedIndex
        CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1

        ' Menus are matched by reference (Is), not by content. A branch runs only while the field
        ' holds the exact list instance that a builder or swap last assigned.
        Select Case True
            Case m_ActiveMenu Is m_Pca1
                Select Case Index
                    ' Rows that take a plain number share one numeric pad. Each row sets its own
                    ' upper limit, pad layout and prompt, with 0 as the lower limit for every row
                    ' except back pressure.
                    Case 0, 3, 4, 5 ' 0-basal flow rate, 3-lockout time  , 4-loading dose, 5 - back pressure
                        vFloatValueMin = 0
                        vstrSettingText = "null"
                        Select Case Index
                            Case 0
                                vFloatValueMax = FlowLimit
                                vNumPadType = NumPadType.WithDecimal
                                vstrSettingText = Globals.CurrentLanguage.strBasalFlowRate & " (/mL/hr)"
                            Case 3
                                vFloatValueMax = 999
                                vNumPadType = NumPadType.ZeroOnly
                                vstrSettingText = Globals.CurrentLanguage.strLockoutTime & " (min)"
                            Case 4
                                vFloatValueMax = VolumeLimit
                                vNumPadType = NumPadType.WithDecimal
                                vstrSettingText = Globals.CurrentLanguage.strLoadingDose & " (mL)"
                            Case 5
                                ' Back pressure limits are converted into the display unit and
                                ' rounded like the display. Example: with a factor of 1 and 2
                                ' rounding decimals, the lower limit becomes -3.87.
                                vFloatValueMax = Math.Round(PressureLimit * Globals.PressureMultiplier, Globals.PressureRoundingDecimals)
                                vFloatValueMin = Math.Round(-3.867 * Globals.PressureMultiplier, Globals.PressureRoundingDecimals)
                                vNumPadType = NumPadType.Full
                                vstrSettingText = Globals.CurrentLanguage.strBackPressure & "  (" & Globals.PressureUnit & ")"
                        End Select
                        ' ShowNumpad returns "" on cancel, which leaves vstrValueNew empty so
                        ' nothing is saved below.
                        vstrValueNew = ShowNumpad(Globals.CurrentLanguage.strEnter & " " & vstrSettingText, vFloatValueMax, vNumPadType, , vFloatValueMin)

                    Case 1 'duration
                        ' Duration uses its own prompt. The loaded template name is cleared only
                        ' when the duration actually changed.
                        Dim vintDuration As Integer = TempChannel.Settings.Pca.PcaDuration
                        TempChannel.Settings.Pca.PcaDuration = SetTestDuration(TempChannel.Settings.Pca.PcaDuration, Globals.CurrentLanguage.strEnterNewTestDuration)
                        If vintDuration <> TempChannel.Settings.Pca.PcaDuration Then
                            TempChannel.PcaTestTemplateFilename = ""
                            lblPcaTestTemplate.Text = ""
                        End If

                    ' Rows 2 (bolus test) and 6 (start condition) open submenus instead of editing
                    ' a value.
                    Case 2, 6 'Bolus
                        Call SwapPcaMenus(sender)

                End Select

                ' The pad's text is assigned to the numeric settings through implicit conversion.
                ' Any saved change clears the template file name and its label, since the settings
                ' no longer match the loaded template.
                If vstrValueNew <> "" Then
                    Select Case Index
                        Case 0
                            TempChannel.Settings.Pca.PcaBasalFlow = vstrValueNew
                        Case 3
                            TempChannel.Settings.Pca.PcaLockoutTime = vstrValueNew
                        Case 4
                            TempChannel.Settings.Pca.PcaLoadingDose = vstrValueNew
                        Case 5
                            TempChannel.Settings.Pca.PcaBackPressure = CSng(vstrValueNew) / Globals.PressureMultiplier
                    End Select
                    TempChannel.PcaTestTemplateFilename = ""
                    lblPcaTestTemplate.Text = ""
                End If

                ' And binds tighter than OrElse, so this reads Index < 2 or (2 < Index < 6). Rows
                ' 0, 1, 3, 4 and 5 rebuild the main menu in place, even after a cancelled pad;
                ' rows 2 and 6 have already been swapped away. The count stays seven, so
                ' ReloadData alone is enough.
                If Index < 2 OrElse Index > 2 And Index < 6 Then
                    Build_m_Pca1(TempChannel)
                    CType(sender, EvreRex.TouchList.TouchList).ReloadData()
                End If

            ' Bolus test menu: 0 test parameter, 1 expected value, 2 tolerance, 4 Done, with 3 and
            ' 5 blank. In meter mode rows 1 and 2 are blank and do nothing.
            Case m_ActiveMenu Is m_Pca1_a
                Select Case Index
                    Case 0, 4 'test parameter, done
                        Call SwapPcaMenus(sender)

                    Case 1
                        ' The expected value's limit follows the chosen parameter. A parameter
                        ' outside the three cases leaves the limit at 0.
                        If Not TempChannel.Settings.Pca.PcaMeterMode Then
                            Dim vfloatMaxValCurrent As Single
                            vstrSettingText = "null"
                            Select Case TempChannel.Settings.Pca.PcaLimitParameter
                                Case LimitParameterType.Duration
                                    vfloatMaxValCurrent = 999
                                    vstrSettingText = Globals.CurrentLanguage.strDuration & " (s)"
                                Case LimitParameterType.Flow
                                    vfloatMaxValCurrent = FlowLimit
                                    vstrSettingText = Globals.CurrentLanguage.strFlowRate & " (mL/hr)"
                                Case LimitParameterType.Volume
                                    vfloatMaxValCurrent = VolumeLimit
                                    vstrSettingText = Globals.CurrentLanguage.strVolume & " (mL)"
                            End Select
                            vstrValueNew = ShowNumpad(Globals.CurrentLanguage.strEnter & " " & vstrSettingText, vfloatMaxValCurrent, NumPadType.ZeroOnly)

                            If Not vstrValueNew = "" Then
                                Select Case Index
                                    Case 1
                                        TempChannel.Settings.Pca.PcaLimitExpectedMeasurement = vstrValueNew
                                End Select
                                TempChannel.PcaTestTemplateFilename = ""
                                lblPcaTestTemplate.Text = ""
                            End If

                            ' Rebuilding makes a new list instance, so the rows are recreated and
                            ' reloaded to match it. This runs even after a cancel, so the row
                            ' always shows the stored value.
                            If Index = 1 Then
                                Build_m_Pca1_a(TempChannel)
                                ReCreateTouchListRows_Pca()
                                CType(sender, EvreRex.TouchList.TouchList).ReloadData()
                            End If
                        End If
                    Case 2
                        If Not TempChannel.Settings.Pca.PcaMeterMode Then Call SwapPcaMenus(sender)

                    Case 3

                End Select
            ' Volume and Flow turn meter mode off and cut the expected value down to the new
            ' parameter's limit; e.g. an expected 80 with a VolumeLimit of 50 becomes 50. None
            ' turns meter mode on. Every choice here graphs instant flow.
            Case m_ActiveMenu Is m_Pca1TestParameter
                Select Case Index
                    Case 0 'Volume
                        TempChannel.Settings.Pca.PcaLimitParameter = LimitParameterType.Volume
                        TempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.InstantFlow
                        If TempChannel.Settings.Pca.PcaLimitExpectedMeasurement > VolumeLimit Then TempChannel.Settings.Pca.PcaLimitExpectedMeasurement = VolumeLimit
                        TempChannel.PcaTestTemplateFilename = ""
                        lblPcaTestTemplate.Text = ""
                        TempChannel.Settings.Pca.PcaMeterMode = False
                    Case 1 'Flow
                        TempChannel.Settings.Pca.PcaLimitParameter = LimitParameterType.Flow
                        TempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.InstantFlow
                        If TempChannel.Settings.Pca.PcaLimitExpectedMeasurement > FlowLimit Then TempChannel.Settings.Pca.PcaLimitExpectedMeasurement = FlowLimit
                        TempChannel.PcaTestTemplateFilename = ""
                        lblPcaTestTemplate.Text = ""
                        TempChannel.Settings.Pca.PcaMeterMode = False
                    Case 2 ' None
                        TempChannel.Settings.Pca.PcaLimitParameter = LimitParameterType.None
                        TempChannel.Graph.DisplayedParameter = Graph.LimitParameterType.InstantFlow
                        TempChannel.PcaTestTemplateFilename = ""
                        lblPcaTestTemplate.Text = ""
                        TempChannel.Settings.Pca.PcaMeterMode = True
                    ' Cancel (row 4) changes nothing but still returns to the bolus menu below.
                    ' Row 3 and any other row keep this submenu open.
                    Case 4
                        'Cancel

                    Case Else
                        CType(sender, EvreRex.TouchList.TouchList).SelectedIndex = -1
                        Exit Sub

                End Select

                Call SwapPcaMenus(sender)

            ' Row 0 selects absolute tolerances, limited by the test parameter. Row 1 selects
            ' percent tolerances, limited by PercentLimit.
            Case m_ActiveMenu Is m_Pca1LimitType
                Dim vFloatLimitMax As Single
                Select Case Index
                    Case 0
                        TempChannel.Settings.Pca.PcaLimitType = LimitThresholdType.Value
                        Select Case TempChannel.Settings.Pca.PcaLimitParameter
                            Case LimitParameterType.Duration
                                vFloatLimitMax = 300
                            Case LimitParameterType.Flow
                                vFloatLimitMax = FlowLimit
                            Case LimitParameterType.Volume
                                vFloatLimitMax = VolumeLimit
                        End Select
                        TempChannel.PcaTestTemplateFilename = ""
                        lblPcaTestTemplate.Text = ""
                    Case 1
                        TempChannel.Settings.Pca.PcaLimitType = LimitThresholdType.Percent
                        vFloatLimitMax = PercentLimit
                        TempChannel.PcaTestTemplateFilename = ""
                        lblPcaTestTemplate.Text = ""
                End Select

                ' Both thresholds are cut to the new limit; switching to Percent with a
                ' PercentLimit of 100 turns an upper threshold of 150 into 100. With Value and a
                ' parameter outside the three cases, the limit stays 0 and any positive threshold
                ' becomes 0.
                If (Index = 0 OrElse Index = 1) AndAlso TempChannel.Settings.Pca.PcaLimitUpperThreshold > vFloatLimitMax Then TempChannel.Settings.Pca.PcaLimitUpperThreshold = vFloatLimitMax
                If (Index = 0 OrElse Index = 1) AndAlso TempChannel.Settings.Pca.PcaLimitLowerThreshold > vFloatLimitMax Then TempChannel.Settings.Pca.PcaLimitLowerThreshold = vFloatLimitMax

                ' Rows 0 and 1 save and return, and row 3 returns without change. Any other row
                ' stays on this submenu.
                If Index = 0 OrElse Index = 1 OrElse Index = 3 Then
                    Call SwapPcaMenus(sender)
                End If

            ' Rows 0 and 1 set the start condition, and row 3 returns without change; all three go
            ' through SwapPcaMenus back to the main menu. Row 2 and any other row leave this
            ' submenu open.
            Case m_ActiveMenu Is m_Flow1StartCondition
                Select Case Index
                    Case 0 ' AUTO
                        TempChannel.Settings.Pca.PcaStartCondition = StartConditionType.Automatic
                    Case 1 ' Manual
                        TempChannel.Settings.Pca.PcaStartCondition = StartConditionType.Manual
                    Case 3 'back button pressed
                        'do nothing
                    Case 2 ' Cancel
                        Exit Sub
                    Case Else
                        Exit Sub
                End Select
                Call SwapPcaMenus(sender)

            ' Row 0 opens the limit type submenu and row 4 returns to the bolus menu. Rows 1 and 2
            ' edit the upper and lower tolerance.
            Case m_ActiveMenu Is m_Pca1LimitTolerance
                Select Case Index
                    Case 0, 4
                        Call SwapPcaMenus(sender)
                    Case 1, 2
                        'Limit test tolerance
                        Dim vFloatToleranceMax As Single
                        Dim vstrSettingName As String = "null"
                        ' Percent tolerances are capped at 100. Value tolerances use the test
                        ' parameter's limit and unit. A limit type outside these two leaves the
                        ' cap at 0.
                        Select Case TempChannel.Settings.Pca.PcaLimitType
                            Case LimitThresholdType.Percent
                                vFloatToleranceMax = 100
                                Select Case Index
                                    Case 1
                                        vstrSettingName = Globals.CurrentLanguage.strUpperTolerance & " (%)"
                                    Case 2
                                        vstrSettingName = Globals.CurrentLanguage.strLowerTolerance & " (%)"
                                    Case Else
                                        vstrSettingName = "NULL"
                                End Select
                            Case LimitThresholdType.Value
                                Select Case TempChannel.Settings.Pca.PcaLimitParameter
                                    Case LimitParameterType.Duration
                                        vFloatToleranceMax = 999
                                        vstrSettingName = Globals.CurrentLanguage.strDuration & " " & Globals.CurrentLanguage.strTolerance & " (s)"
                                    Case LimitParameterType.Flow
                                        vFloatToleranceMax = FlowLimit
                                        vstrSettingName = Globals.CurrentLanguage.strFlowRate & " " & Globals.CurrentLanguage.strTolerance & " (mL/hr)"
                                    Case LimitParameterType.Volume
                                        vFloatToleranceMax = VolumeLimit
                                        vstrSettingName = Globals.CurrentLanguage.strVolume & " " & Globals.CurrentLanguage.strTolerance & " (mL)"
                                    Case Else
                                        vstrSettingName = "NULL"
                                End Select
                        End Select

                        vstrValueNew = ShowNumpad(Globals.CurrentLanguage.strEnter & " " & vstrSettingName, vFloatToleranceMax, NumPadType.ZeroOnly)

                        If Not vstrValueNew = "" Then
                            Select Case Index
                                Case 1
                                    TempChannel.Settings.Pca.PcaLimitUpperThreshold = vstrValueNew
                                Case 2
                                    TempChannel.Settings.Pca.PcaLimitLowerThreshold = vstrValueNew
                            End Select
                            TempChannel.PcaTestTemplateFilename = ""
                            lblPcaTestTemplate.Text = ""
                        End If

                        ' The tolerance menu is rebuilt as a new list, so its rows are recreated
                        ' and the data reloaded to match.
                        If Index = 1 OrElse Index = 2 Then
                            Build_m_Pca1LimitTolerance(TempChannel)
                            ReCreateTouchListRows_Pca()
                            CType(sender, EvreRex.TouchList.TouchList).ReloadData()
                        End If
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Picks the next menu from the menu showing when the tap arrived and from the form-level Index
    ''' set by the selection handler. It then reloads the given list with a slide direction: Forward
    ''' into a submenu, Back toward the main menu. Builders called here point both active-menu
    ''' fields at their new list.
    ''' </summary>
    Private Sub SwapPcaMenus(ByVal tempTouchList As EvreRex.TouchList.TouchList)
        Dim MyAnimationDirection As EvreRex.TouchList.AnimationDirection
        Dim m_ActiveMenu As New List(Of String)
        Dim MyChannel As Channel

        Select Case tempTouchList.Name
            Case lstPca1.Name
                m_ActiveMenu = m_ActivePcaMenu
                MyChannel = Channels(tabMain.SelectedTabIndex)
            Case lstAsEditSettings1.Name
                m_ActiveMenu = m_ActiveAsEditStepMenu
                MyChannel = ChAs
        End Select

        ' m_ActiveMenu was captured before any builder runs, so each branch tests the menu being
        ' left, not the one being entered.
        Select Case True
            Case m_ActiveMenu Is m_Pca1
                Select Case Index
                    Case 2
                        Build_m_Pca1_a(MyChannel)
                    ' The start condition menu is not rebuilt here; only the tapped list's
                    ' active-menu field is pointed at it.
                    Case 6
                        Select Case tempTouchList.Name
                            Case lstPca1.Name
                                m_ActivePcaMenu = m_Flow1StartCondition
                            Case lstAsEditSettings1.Name
                                m_ActiveAsEditStepMenu = m_Flow1StartCondition
                        End Select

                        lblPcaStatus.Visible = False
                        lblPcaTest.Text = Globals.CurrentLanguage.strPcaTestStartCondition
                        lblPcaTest.Font = New Font(FontFamily.GenericSansSerif, 20, FontStyle.Bold)
                End Select
                MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
            Case m_ActiveMenu Is m_Pca1_a
                Select Case Index
                    Case 0
                        Select Case tempTouchList.Name
                            Case lstPca1.Name
                                m_ActivePcaMenu = m_Pca1TestParameter
                            Case lstAsEditSettings1.Name
                                m_ActiveAsEditStepMenu = m_Pca1TestParameter
                        End Select
                        MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
                    Case 2
                        Build_m_Pca1LimitTolerance(MyChannel)
                        MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
                    Case 4
                        MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Back
                        Build_m_Pca1(MyChannel)
                    ' Rows 1 and 3 of the bolus menu do not change the menu, and no direction is
                    ' set for them.
                    Case 1, 3

                End Select
            ' Leaving the test parameter, limit type or start condition menus always goes back one
            ' level. The parent is rebuilt so it shows the new choice.
            Case m_ActiveMenu Is m_Pca1TestParameter
                MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Back
                Build_m_Pca1_a(MyChannel)
            Case m_ActiveMenu Is m_Pca1LimitType
                Build_m_Pca1LimitTolerance(MyChannel)
                MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Back
            Case m_ActiveMenu Is m_Flow1StartCondition
                MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Back
                Build_m_Pca1(MyChannel)
            Case m_ActiveMenu Is m_Pca1LimitTolerance
                Select Case Index
                    Case 0
                        Select Case tempTouchList.Name
                            Case lstPca1.Name
                                m_ActivePcaMenu = m_Pca1LimitType
                            Case lstAsEditSettings1.Name
                                m_ActiveAsEditStepMenu = m_Pca1LimitType
                        End Select
                        MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Forward
                    Case 4
                        Build_m_Pca1_a(MyChannel)
                        MyAnimationDirection = EvreRex.TouchList.AnimationDirection.Back
                End Select
        End Select

        ' Rows are recreated for the tapped list because the new menu may have a different length.
        ' They must exist before ReloadData animates them in.
        Select Case tempTouchList.Name
            Case lstPca1.Name
                ReCreateTouchListRows_Pca()
            Case lstAsEditSettings1.Name
                ReCreateTouchListRows_AsStepEdit()
        End Select

        tempTouchList.ReloadData(MyAnimationDirection, tempTouchList.Rows)

        ' Back, start/stop and save work only while the Pca list shows the main menu. Any submenu
        ' disables them until a swap returns there.
        If m_ActivePcaMenu Is m_Pca1 Then
            cmdPcaBack.Enabled = True
            cmdPcaStartStop.Enabled = True
            cmdPcaSaveTest.Enabled = True
        Else
            cmdPcaBack.Enabled = False
            cmdPcaStartStop.Enabled = False
            cmdPcaSaveTest.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Builds the bolus test menu with fixed row positions for the selection handler: 0 test
    ''' parameter, 1 expected value, 2 tolerance, 3 blank, 4 Done, 5 blank. Like Build_m_Pca1, it
    ''' creates a new list, points both active-menu fields at it, hides the status label and sets
    ''' its own title.
    ''' </summary>
    Private Sub Build_m_Pca1_a(ByVal tempChannel As Channel)
        Dim ChIndex As Integer = tabMain.SelectedTabIndex
        Dim MyLimitParameterType As String
        Dim MyLimitThresholdType As String

        m_Pca1_a = New List(Of String)

        Select Case tempChannel.Settings.Pca.PcaLimitParameter
            Case LimitParameterType.Flow
                MyLimitParameterType = Globals.CurrentLanguage.strBolusFlow
                MyLimitThresholdType = "mL/hr"
            Case LimitParameterType.Duration
                MyLimitParameterType = Globals.CurrentLanguage.strBolusDuration
                MyLimitThresholdType = "s"
            Case LimitParameterType.Volume
                MyLimitParameterType = Globals.CurrentLanguage.strBolusVolume
                MyLimitThresholdType = "mL"
            Case LimitParameterType.None
                MyLimitParameterType = Globals.CurrentLanguage.strNone
                MyLimitThresholdType = "NULL"
            Case Else
                MyLimitParameterType = "Null"
                MyLimitThresholdType = "Null"
        End Select

        m_Pca1_a.Add(Globals.CurrentLanguage.strTestParameter & ":," & MyLimitParameterType)
        ' Meter mode uses "," placeholders for rows 1 and 2. These split into two empty cells and
        ' keep Done at row 4.
        If tempChannel.Settings.Pca.PcaMeterMode Then
            m_Pca1_a.Add(",")
            m_Pca1_a.Add(",")
        Else
            m_Pca1_a.Add("   " & Globals.CurrentLanguage.strExpectedValue & ":," & tempChannel.Settings.Pca.PcaLimitExpectedMeasurement & " " & MyLimitThresholdType)

            ' Outside meter mode, a limit type other than Percent or Value adds no tolerance row,
            ' which moves Done up to row 3.
            Select Case tempChannel.Settings.Pca.PcaLimitType
                Case LimitThresholdType.Percent
                    ' Example: Percent with 10 and 5 shows "+10%/-5%"; Value with a Flow parameter
                    ' shows "+10/-5 mL/hr".
                    m_Pca1_a.Add(Globals.CurrentLanguage.strTestTolerance & ":,+" & tempChannel.Settings.Pca.PcaLimitUpperThreshold & "%/-" & tempChannel.Settings.Pca.PcaLimitLowerThreshold & "%")
                Case LimitThresholdType.Value
                    m_Pca1_a.Add(Globals.CurrentLanguage.strTestTolerance & ":,+" & tempChannel.Settings.Pca.PcaLimitUpperThreshold & "/-" & tempChannel.Settings.Pca.PcaLimitLowerThreshold & " " & MyLimitThresholdType)
            End Select

        End If

        m_Pca1_a.Add(",")
        m_Pca1_a.Add("," & Globals.CurrentLanguage.strDone)
        m_Pca1_a.Add(",")
        m_ActivePcaMenu = m_Pca1_a
        m_ActiveAsEditStepMenu = m_Pca1_a
        lblPcaStatus.Visible = False

        lblPcaTest.Text = Globals.CurrentLanguage.strBolusTestConfig
        lblPcaTest.Font = New Font(FontFamily.GenericSansSerif, 26, FontStyle.Bold)
    End Sub

#End Region


    ''' <summary>
    ''' Shows the shared numeric pad dialog modally and returns its text on OK, or "" otherwise.
    ''' Every field of the shared form is set on each call (text, title, masking, layout, range,
    ''' IpFlag), so nothing carries over from a previous prompt. Callers treat "" as cancel, so OK
    ''' with an empty box is ignored too.
    ''' </summary>
    Private Function ShowNumpad(ByVal Title As String, ByVal MaxVal As Single, ByVal NumPadSkin As NumPadType, Optional ByVal PassMask As Boolean = False, Optional ByVal MinVal As Single = 0, Optional ByVal IpFlag As Boolean = False) As String
        Globals.fNumpad75x75.RoundTextBox1.Text = ""

        Globals.fNumpad75x75.lblTitle.Text = Title
        If PassMask = True Then
            Globals.fNumpad75x75.RoundTextBox1.PasswordChar = "*"c
        Else
            ' ChrW(0) as PasswordChar turns masking off.
            Globals.fNumpad75x75.RoundTextBox1.PasswordChar = ChrW(0)
        End If

        ' Maps the caller's pad type onto the VALRETRO.NumPadType value the dialog uses. A value
        ' outside the three cases leaves the previous layout in place.
        Select Case NumPadSkin
            Case NumPadType.ZeroOnly
                Globals.fNumpad75x75.NumPadSkin = VALRETRO.NumPadType.ZeroOnly
            Case NumPadType.WithDecimal
                Globals.fNumpad75x75.NumPadSkin = VALRETRO.NumPadType.WithDecimal
            Case NumPadType.Full
                Globals.fNumpad75x75.NumPadSkin = VALRETRO.NumPadType.Full
        End Select

        Globals.fNumpad75x75.MaxVal = MaxVal
        Globals.fNumpad75x75.MinVal = MinVal
        Globals.fNumpad75x75.IpFlag = IpFlag

        Globals.fNumpad75x75.ShowDialog()

        If Globals.fNumpad75x75.DialogResult = DialogResult.OK Then
            Return Globals.fNumpad75x75.RoundTextBox1.Text
        End If

        Return ""
    End Function

#End Region


    ''' <summary>
    ''' Starts or stops the Pca test on the selected tab. The button's caption serves as the state:
    ''' the localized Start text means the test is not running.
    ''' </summary>
    Private Sub cmdPcaStartStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPcaStartStop.Click
        If tmrDebounce.Enabled Then Return
        tmrDebounce.Enabled = True
        Globals.sndKeyClick.Play()

        Dim ChIndex As Integer = tabMain.SelectedTabIndex
        Dim vintCurrentStep As Integer = CurrentStep(ChIndex)

        If cmdPcaStartStop.Text = Globals.CurrentLanguage.strStart Then
            ' A start is acted on only while the step status is Menu. PrimeChannel is called first
            ' when the channel is not yet primed.
            Select Case StepStatus(ChIndex)
                Case StepStatusType.Menu
                    'start the pgm
                    If Channels(ChIndex).Primed = False Then
                        PrimeChannel(ChIndex)
                    End If
                    StartPcaTest(ChIndex)

            End Select

        Else
            ' Any other caption stops the run: the channel and its graph are deactivated and the
            ' step is marked Stopped before IdleChannel runs.
            Channels(ChIndex).Active = False
            Channels(ChIndex).Graph.Active = False
            StepStatus(ChIndex) = StepStatusType.Stopped
            IdleChannel(ChIndex)

        End If
    End Sub

End Class
