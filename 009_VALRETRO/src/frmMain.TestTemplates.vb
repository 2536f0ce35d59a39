' Code behind the main form's test-template, message, keyboard and device-profile screens. The
' save button copies the selected channel's settings into a template file and into the shared
' FrameProfile, which is then saved again. LoadFrameProfile reads that profile back at load time,
' sets the pressure units, formats and layout, and seeds all four Channels from it. The modal
' helpers ShowKeyboard, ShowLoadSave and ShowMessage are the single entry points for text entry,
' file picking and alerts. The menu builders swap the List(Of String) instances that the touch
' lists display, and button states follow by reference equality.
Imports EvreRex
Imports EvreRex.Common.Utility
Imports Newtonsoft.Json
Imports System.IO

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' One handler serves the PCA, occlusion and flow save buttons; the channel's CurrentMenu, not
	''' the sender, decides which test section is saved.
	''' </summary>
	Private Sub cmdFlowSaveTest_Click(sender As Object, e As EventArgs) Handles _
		cmdPcaSaveTest.Click, cmdOccSaveTest.Click, cmdFlowSaveTest.Click
		Dim RawFilename As String
		Dim FileNameStringArray() As String

		Dim NewTestTemplate As TestTemplate
		Dim thisChannelIndex As Integer

		' Debounce guard: a second tap while the timer runs is ignored, and the first tap arms the
		' timer and gives click feedback.
		If tmrDebounce.Enabled Then
			Return
		Else
			tmrDebounce.Enabled = True
			sndKeyClick.Play()
		End If

		' Tab index doubles as channel index (0 to 3), so the save only makes sense from a channel
		' tab.
		thisChannelIndex = tabMain.SelectedTabIndex

		RawFilename = ShowLoadSave(CurrentLanguage.strEnterFilename, ".tst",
															 "\Configuration", True)

		' An empty string means the load/save dialog was cancelled; nothing is written, but the
		' list refresh below still runs.
		If RawFilename <> "" Then

			NewTestTemplate = New TestTemplate
			' The template gets its own copy of the channel settings, so later edits to the
			' channel do not change the saved object before it is written.
			NewTestTemplate.Settings = New Settings(Channels(thisChannelIndex).Settings)

			' Strips folder and extension to get the bare name shown on the channel, e.g.
			' "\Configuration\Leak.tst" gives "Leak"; a name with extra dots such as "a.b.tst"
			' keeps only "a".
			FileNameStringArray = Split(RawFilename, "\")

			Dim FileNameArray() = Split(FileNameStringArray(UBound(FileNameStringArray)), ".")

			' If the menu is none of these three, StepType is not set here and no per-channel name
			' or profile section is updated, but the template file is still written.
			Select Case Channels(thisChannelIndex).CurrentMenu
				Case MenuType.Flow
					NewTestTemplate.StepType = TestType.FlowTest
					Channels(thisChannelIndex).FlowTestTemplateFilename = FileNameArray(0)
					ConfigureFlowPanel(thisChannelIndex)
					' Only the section for the active test type is copied into the matching ChN
					' settings of the profile, so the other test types keep their stored values.
					Select Case thisChannelIndex
						Case 0
							FrameProfile.Ch1Settings.Flow = New FlowTest(Channels(thisChannelIndex).Settings.Flow)
						Case 1
							FrameProfile.Ch2Settings.Flow = New FlowTest(Channels(thisChannelIndex).Settings.Flow)
						Case 2
							FrameProfile.Ch3Settings.Flow = New FlowTest(Channels(thisChannelIndex).Settings.Flow)
						Case 3
							FrameProfile.Ch4Settings.Flow = New FlowTest(Channels(thisChannelIndex).Settings.Flow)
					End Select
				Case MenuType.PCA
					NewTestTemplate.StepType = TestType.PcaTest
					Channels(thisChannelIndex).PcaTestTemplateFilename = FileNameArray(0)
					ConfigurePcaPanel(thisChannelIndex)
					Select Case thisChannelIndex
						Case 0
							FrameProfile.Ch1Settings.Pca = New PcaTest(Channels(thisChannelIndex).Settings.Pca)
						Case 1
							FrameProfile.Ch2Settings.Pca = New PcaTest(Channels(thisChannelIndex).Settings.Pca)
						Case 2
							FrameProfile.Ch3Settings.Pca = New PcaTest(Channels(thisChannelIndex).Settings.Pca)
						Case 3
							FrameProfile.Ch4Settings.Pca = New PcaTest(Channels(thisChannelIndex).Settings.Pca)
					End Select
				Case MenuType.Occlusion
					NewTestTemplate.StepType = TestType.OccTest
					Channels(thisChannelIndex).OccTestTemplateFilename = FileNameArray(0)
					ConfigureOccPanel(thisChannelIndex)
					Select Case thisChannelIndex
						Case 0
							FrameProfile.Ch1Settings.Occ = New OccTest(Channels(thisChannelIndex).Settings.Occ)
						Case 1
							FrameProfile.Ch2Settings.Occ = New OccTest(Channels(thisChannelIndex).Settings.Occ)
						Case 2
							FrameProfile.Ch3Settings.Occ = New OccTest(Channels(thisChannelIndex).Settings.Occ)
						Case 3
							FrameProfile.Ch4Settings.Occ = New OccTest(Channels(thisChannelIndex).Settings.Occ)
					End Select
			End Select

			' The template file is written first, then the whole FrameProfile, so the saved test
			' also becomes this channel's startup default.
			SaveData(NewTestTemplate, RawFilename)
			SaveData(FrameProfile, Globals.FrameProfileFilePath)
		End If
		lstPca1.Refresh()

	End Sub

	''' <summary>
	''' Shows the on-screen keypad preloaded with TxtBox. OK (1) returns the edited text, Cancel (2)
	''' returns TxtBox unchanged, and any other result returns an empty string.
	''' </summary>
	Public Function ShowKeyboard(Title As String, Optional TxtBox As String = "",
															 Optional EnableBackSlash As Boolean = False) As String

		Dim UserInput As String = ""
		Dim userResponse As DialogResult
		fKeypad55x45.lblTitle.Text = Title
		fKeypad55x45.RoundTextBox1.Text = TxtBox
		fKeypad55x45.EnableBackSlash = EnableBackSlash
		userResponse = fKeypad55x45.ShowDialog()
		If userResponse = 1 Then
			UserInput = fKeypad55x45.RoundTextBox1.Text
		ElseIf userResponse = 2 Then
			UserInput = TxtBox
		End If

		Return UserInput
	End Function

	''' <summary>
	''' Opens the file browser rooted at a fixed disk folder, starting in StartPath, and returns
	''' FullFilename on OK or an empty string otherwise.
	''' </summary>
	Public Function ShowLoadSave(Title As String, FileType As String, StartPath As String,
															 SaveMode As Boolean) As String

		fLoadSave.SaveMode = SaveMode
		fLoadSave.lblLoadSaveTitle.Text = Title
		fLoadSave.FileType = FileType
		fLoadSave.RootPath = "\Hard Disk\IPA-3400"
		fLoadSave.lblPath.Text = StartPath
		fLoadSave.StartPath = StartPath
		fLoadSave.LastPath = StartPath
		fLoadSave.HDStartPath = StartPath
		fLoadSave.ShowDialog()
		' Re-arming the debounce timer after the modal dialog closes stops the touch that
		' dismissed it from also pressing a control on this form.
		tmrDebounce.Enabled = True

		If fLoadSave.DialogResult = Windows.Forms.DialogResult.OK Then
			Return fLoadSave.FullFilename
		Else
			Return ""
		End If
	End Function

	''' <summary>
	''' Shows the shared message box with localized buttons and returns ClickedButtonIndex. The
	''' index follows the button order here, so for YesNo 0 is Yes and 1 is No, and for NowLater 0
	''' is Now.
	''' </summary>
	Public Function ShowMessage(Title As String, Message As String, MessageType As MessageBoxType) As Integer
		Dim fntLBP As Drawing.Font
		Dim MsgArray() As String, MsgLines As Integer, strPadding As String
		Dim msgstr() As String

		Select Case MessageType
			Case MessageBoxType.YesNo
				msgstr = New String() {CurrentLanguage.strYes, CurrentLanguage.strNo}
			Case MessageBoxType.Ok
				msgstr = New String() {CurrentLanguage.strOk}
			Case MessageBoxType.NowLater
				msgstr = New String() {CurrentLanguage.strNow, CurrentLanguage.strLater}
		End Select

		msgError.TitleFont = New Font(FontFamily.GenericSansSerif, 14, FontStyle.Regular)
		msgError.Title = Title

		fntLBP = New Drawing.Font(FontFamily.GenericSansSerif, 18, FontStyle.Regular)

		' The message is wrapped to 500 pixels in the 18 pt font before counting lines, so the
		' count matches what is drawn.
		Message = ResizeStringMsgBox(Message, 500, fntLBP)
		MsgArray = Split(Message, Chr(13) & Chr(10))
		' UBound gives line count minus one, e.g. 3 wrapped lines give 2, so the loop adds (7-2)\2
		' = 2 blank lines to roughly centre the text vertically; at 7 or more lines no padding is
		' added.
		MsgLines = UBound(MsgArray)

		For iLoop = 1 To (7 - MsgLines) \ 2
			strPadding &= Chr(13) & Chr(10) & " "
		Next
		Message = strPadding & Message
		msgError.Text = Message
		msgError.Font = fntLBP
		msgError.Buttons = msgstr

		' Re-entrancy guard: a message raised while another is open is not shown and returns
		' Nothing, which is 0 for an Integer. The box has already been reconfigured with the new
		' text by this point.
		If MessageShowing Then Return Nothing
		MessageShowing = True
		msgError.ShowDialog(Me)
		MessageShowing = False
		' PlaySync blocks until the click sound ends, so the caller resumes only after the
		' feedback finishes.
		sndKeyClick.PlaySync()

		Me.Refresh()
		Return msgError.ClickedButtonIndex
	End Function

	''' <summary>
	''' Launches three external programs with fixed arguments, then closes this form and ends the
	''' application.
	''' </summary>
	Private Sub cmdIgnoreThisButton_Click(sender As Object, e As EventArgs) Handles cmdIgnoreThisButton.Click

		Process.Start("cerdisp", "-c")
		Process.Start("explorer.exe", "")
		Process.Start("conmanclient2.exe", "")
		Me.Close()
		Application.Exit()
	End Sub

	''' <summary>
	''' Builds the flow test summary menu from a channel's flow settings. Each row is one string
	''' with a comma separating the label part from the value part. The finished list becomes both
	''' the active flow menu and the edit-step menu.
	''' </summary>
	Private Sub Build_m_Flow1_a(ByVal tempChannel As Channel)

		m_Flow1_a = New List(Of String)
		Dim LimitNameString, LimitUnitString As String

		' Picks the display name and unit suffix for the limit parameter; unknown values fall back
		' to placeholder text.
		Select Case tempChannel.Settings.Flow.FlowLimitParameter
			Case LimitParameterType.AverageFlow
				LimitNameString = CurrentLanguage.strAverageFlow
				LimitUnitString = " mL/hr"
			Case LimitParameterType.InstantFlow
				LimitNameString = CurrentLanguage.strInstantFlow
				LimitUnitString = " mL/hr"
			Case LimitParameterType.Volume
				LimitNameString = CurrentLanguage.strVolume
				LimitUnitString = " mL"
			Case LimitParameterType.None
				LimitNameString = CurrentLanguage.strNone
				LimitUnitString = "NULL"
			Case Else
				LimitNameString = "Null"
				LimitUnitString = "Null"
		End Select
		m_Flow1_a.Add(CurrentLanguage.strTestParameter & ":," & LimitNameString)
		' In flow-meter mode there is no tolerance, so a blank row keeps the following rows at the
		' same positions.
		If tempChannel.Settings.Flow.FlowMeterMode = True Then
			m_Flow1_a.Add(",")
		Else
			Select Case tempChannel.Settings.Flow.FlowLimitType
				' Percent limits print a percent sign on both sides, e.g. upper 5 and lower 3 give
				' "+5% / -3%". Value limits append the unit only after the lower value, e.g. "+2 /
				' -2 mL/hr".
				Case LimitThresholdType.Percent
					m_Flow1_a.Add(CurrentLanguage.strTestTolerance & ":,+" & tempChannel.Settings.Flow.FlowLimitUpper &
												"% / -" & tempChannel.Settings.Flow.FlowLimitLower & "%")
				Case LimitThresholdType.Value
					m_Flow1_a.Add(CurrentLanguage.strTestTolerance & ":,+" & tempChannel.Settings.Flow.FlowLimitUpper &
												" / -" & tempChannel.Settings.Flow.FlowLimitLower & LimitUnitString)
			End Select
		End If

		' Blank, Done and blank rows end the menu; the Done row is the third from the end.
		m_Flow1_a.Add(",")
		m_Flow1_a.Add("," & CurrentLanguage.strDone)
		m_Flow1_a.Add(",")
		m_ActiveFlowMenu = m_Flow1_a
		m_ActiveAsEditStepMenu = m_Flow1_a
		lblFlowStatus.Visible = False
		lblFlowTest.Text = CurrentLanguage.strFlowTestTolerance
		lblFlowTest.Font = New Font(FontFamily.GenericSansSerif, 22, FontStyle.Bold)

	End Sub


	''' <summary>
	''' Sets each enabled channel tab's title and colour from its step status and menu, then
	''' restores a plain white title on the selected channel tab.
	''' </summary>
	Private Sub ConfigureTabs()

		Dim thisCurrentStep As Integer

		For thisTab = 0 To 3
			If Channels(thisTab).Enabled = False Then
				Continue For
			End If
			' DoneWait titles end the loop iteration early. Running falls through to the
			' menu-based title below, keeping the colour it had. Any other status leaves the tab
			' as it is.
			Select Case StepStatus(thisTab)
				Case StepStatusType.DoneWait
					If Channels(thisTab).CurrentMenu = MenuType.Instructions Then
						tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strInstructions
						Continue For
					End If
					thisCurrentStep = CurrentStep(thisTab)
					' Whether the current step of the running sequence completed decides Complete
					' in green or Stopped in red.
					If Channels(thisTab).CurrentSequence(thisCurrentStep).StepComplete Then
						tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strComplete
						tabMain.TabPages(thisTab).TitleColor = Color.Green
					Else
						tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strStopped
						tabMain.TabPages(thisTab).TitleColor = Color.Red
					End If
					Continue For
				Case StepStatusType.Running
				Case Else
					Continue For
			End Select
			Select Case Channels(thisTab).CurrentMenu
				Case MenuType.Flow
					tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strFlowTest
				Case MenuType.PCA
					tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strPcaTest
				Case MenuType.Occlusion
					tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strOcclTest
				Case MenuType.Cleaning
					tabMain.TabPages(thisTab).Title = CurrentLanguage.strChannel & " " & (thisTab + 1) & " " & CurrentLanguage.strClean
			End Select
		Next

		' Indexes 4 and above are non-channel tabs; only a selected, enabled channel tab is reset,
		' which overrides any status title set in the loop.
		If tabMain.SelectedTabIndex < 4 AndAlso Channels(tabMain.SelectedTabIndex).Enabled Then
			tabMain.TabPages(tabMain.SelectedTabIndex).Title = CurrentLanguage.strChannel & " " & (tabMain.SelectedTabIndex + 1)
			tabMain.TabPages(tabMain.SelectedTabIndex).TitleColor = Color.White
		End If
	End Sub

	''' <summary>
	''' Toggles the occlusion list between the top-level m_Occ1 menu and one of its submenus, for
	''' either the main occlusion list or the edit-step list. The caller's list name decides which
	''' active-menu field is read and replaced.
	''' </summary>
	Private Sub SwapOccMenus(ByVal tempTouchList As TouchList.TouchList)
		Dim ch As Integer
		Dim CurrentMenu As List(Of String)

		Dim AnimationDir As TouchList.AnimationDirection

		' If the list name matches neither case, this fresh empty list is never m_Occ1, so the
		' code takes the return branch below.
		CurrentMenu = New List(Of String)

		Select Case tempTouchList.Name
			Case lstOcc1.Name
				CurrentMenu = m_ActiveOccMenu
			Case lstAsEditSettings1.Name
				CurrentMenu = m_ActiveAsEditStepMenu
		End Select


		ch = tabMain.SelectedTabIndex
		' Reference comparison: the top-level menu is recognised by identity with m_Occ1, not by
		' content.
		If ReferenceEquals(CurrentMenu, m_Occ1) Then
			' The shared Index value picks the submenu: 0 pump type, 1 start condition, 2 test
			' parameter; other values leave the menus unchanged but still animate right.
			Select Case Index
				Case 0
					Select Case tempTouchList.Name
						Case lstOcc1.Name
							m_ActiveOccMenu = m_Occ1PumpType
						Case lstAsEditSettings1.Name
							m_ActiveAsEditStepMenu = m_Occ1PumpType
					End Select

				Case 1
					Select Case tempTouchList.Name
						Case lstOcc1.Name
							m_ActiveOccMenu = m_Occ1StartCondition
						Case lstAsEditSettings1.Name
							m_ActiveAsEditStepMenu = m_Occ1StartCondition
					End Select

				Case 2
					Select Case tempTouchList.Name
						Case lstOcc1.Name
							m_ActiveOccMenu = m_Occ1TestParameter
						Case lstAsEditSettings1.Name
							m_ActiveAsEditStepMenu = m_Occ1TestParameter
					End Select
			End Select
			AnimationDir = TouchList.AnimationDirection.Right
		Else
			' Returning to the top level rebuilds m_Occ1 from the current settings, from the
			' selected channel or from ChAs for the edit list, so edits made in a submenu show up.
			Select Case tempTouchList.Name
				Case lstOcc1.Name
					Build_m_Occ1(Channels(ch))
				Case lstAsEditSettings1.Name
					Build_m_Occ1(ChAs)
					m_ActiveAsEditStepMenu = m_Occ1
			End Select
			AnimationDir = TouchList.AnimationDirection.Left
		End If

		' Rows are regenerated from the now-active menu before ReloadData animates the list in the
		' chosen direction.
		Select Case tempTouchList.Name
			Case lstOcc1.Name
				ReCreateTouchListRows_Occ()
			Case lstAsEditSettings1.Name
				ReCreateTouchListRows_AsStepEdit()
		End Select
		tempTouchList.ReloadData(AnimationDir, tempTouchList.Rows)

		' Back, Start/Stop and Save are enabled only while the main occlusion list shows its
		' top-level menu, so a test cannot be started or saved from inside a submenu.
		If ReferenceEquals(m_ActiveOccMenu, m_Occ1) Then
			cmdOccBack.Enabled = True
			cmdOccStartStop.Enabled = True
			cmdOccSaveTest.Enabled = True
		Else
			cmdOccBack.Enabled = False
			cmdOccStartStop.Enabled = False
			cmdOccSaveTest.Enabled = False
		End If

	End Sub

	''' <summary>
	''' Loads FrameProfile from its JSON file and applies it to the UI, audio and all four channels;
	''' must run before the channels' Settings are used.
	''' </summary>
	Private Sub LoadFrameProfile()

		Dim DateFormatString, HoursFormatString As String
		Dim JsonInStr As String
		Dim serializer As New JsonSerializer
		Dim Settings As New JsonSerializerSettings

		Try
			Using sr As System.IO.StreamReader = New System.IO.StreamReader(Globals.FrameProfileFilePath)
				JsonInStr = sr.ReadToEnd()
				FrameProfile = JsonConvert.DeserializeObject(Of FrameProfile)(JsonInStr, Settings)
			End Using
		Catch ex As Exception
			sndError.Play()

			ShowMessage("Invalid profile", "Error opening saved profile, loading defaults", MessageBoxType.Ok)

			FrameProfile = New FrameProfile

			SaveData(FrameProfile, Globals.FrameProfileFilePath)

		End Try


		' Sets the multiplier, label, number format and rounding for the chosen pressure unit. PSI
		' uses a multiplier of 1, and the other units use a fixed factor. An unmatched value
		' leaves the previous globals in place.
		Select Case FrameProfile.PressureUnit
			Case FrameProfile.PressureUnitType.mmHG
				PressureMultiplier = 51.902817
				PressureUnit = "mmHg"
				PressureFormat = "##0.00"
				PressureRoundingDecimals = 2
			Case FrameProfile.PressureUnitType.PSI
				PressureMultiplier = 1
				PressureUnit = "PSI"
				PressureFormat = "#0.000"
				PressureRoundingDecimals = 3
			Case FrameProfile.PressureUnitType.mBar
				PressureMultiplier = 68.94757
				PressureUnit = "mBar"
				PressureFormat = "#0.00"
				PressureRoundingDecimals = 2
			Case FrameProfile.PressureUnitType.kPa
				PressureMultiplier = 6.8947573
				PressureUnit = "kPa"
				PressureFormat = "##0.00"
				PressureRoundingDecimals = 2
		End Select


		OccYAxisPressure.Description = CurrentLanguage.strPressure & " (" & PressureUnit & ")"

		lblFlowPressUnits.Text = PressureUnit
		lblOccPressUnit.Text = PressureUnit
		lblOccPeakPressUnit.Text = PressureUnit
		lblOccDonePressureUnit.Text = PressureUnit

		' Passes the profile's volume level, mapped through AudioVolumeValue, to an external
		' helper program as a command-line argument.
		Process.Start("AM335X_I2C.exe", "out 2 a 22 " & AudioVolumeValue(FrameProfile.AudioVolumeIndex))

		' Fallback formats used when the profile holds an unrecognised date or hours value.
		DateFormatString = "mm/d/yyyy"
		HoursFormatString = "h:mm tt"
		Select Case FrameProfile.DateFormat
			Case FrameProfile.DateFormatType.MMDDYYYY
				DateFormatString = "M/d/yyyy"
			Case FrameProfile.DateFormatType.DDMMYYYY
				DateFormatString = "d/M/yyyy"
		End Select

		Select Case FrameProfile.HoursDisplay
			Case FrameProfile.HoursDisplayType.Twelve
				HoursFormatString = "h:mm tt"
			Case FrameProfile.HoursDisplayType.Twentyfour
				HoursFormatString = "HH:mm"
		End Select
		' Time comes before date, e.g. Twelve with DDMMYYYY gives "h:mm tt d/M/yyyy".
		FrameProfile.DateTimeFormat = HoursFormatString & " " & DateFormatString

		' Each channel gets a copy built from the profile, so changing a channel does not change
		' FrameProfile until it is saved.
		Channels(0).Settings = New Settings(FrameProfile.Ch1Settings)
		Channels(1).Settings = New Settings(FrameProfile.Ch2Settings)
		Channels(2).Settings = New Settings(FrameProfile.Ch3Settings)
		Channels(3).Settings = New Settings(FrameProfile.Ch4Settings)

		InitInstantFlowAveraging(FrameProfile.FlowAveragingWindow)

		' Density mode shows the weight rows and moves the time rows up 41 pixels to make room for
		' them; otherwise the weight rows are hidden and the time rows sit lower.
		If FrameProfile.DensityMode Then
			lblFlowDataTime.Top = 40
			lblFlowSeconds.Top = 40
			lblFlowDataWeight.Visible = True
			lblFlowDataWeightMeas.Visible = True
			lblFlowDataWeightUnit.Visible = True

			lblFlowDoneTime.Top = 79
			lblFlowDoneSeconds.Top = 79
			lblFlowDoneWeight.Visible = True
			lblFlowDoneWeightMeas.Visible = True
			lblFlowDoneWeightUnit.Visible = True

		Else
			lblFlowDataTime.Top = 81
			lblFlowSeconds.Top = 81
			lblFlowDataWeight.Visible = False
			lblFlowDataWeightMeas.Visible = False
			lblFlowDataWeightUnit.Visible = False

			lblFlowDoneTime.Top = 120
			lblFlowDoneSeconds.Top = 120
			lblFlowDoneWeight.Visible = False
			lblFlowDoneWeightMeas.Visible = False
			lblFlowDoneWeightUnit.Visible = False
		End If

	End Sub


	''' <summary>
	''' Edits the device-under-test fields on the selected channel. Cancel keeps the old text, but
	''' any dialog result other than OK or Cancel clears the field.
	''' </summary>
	Private Sub txtDutPumpId_Click(sender As Object, e As EventArgs) Handles txtDutPumpId.Click
		txtDutPumpId.Text = ShowKeyboard(CurrentLanguage.strEnterPumpAssetId, txtDutPumpId.Text, False)
		Channels(tabMain.SelectedTabIndex).DutInfo.PumpId = txtDutPumpId.Text
	End Sub

	Private Sub txtDutManuf_Click(sender As Object, e As EventArgs) Handles txtDutManuf.Click
		txtDutManuf.Text = ShowKeyboard(CurrentLanguage.strEnterPumpManufacturer, txtDutManuf.Text, False)
		Channels(tabMain.SelectedTabIndex).DutInfo.Manufacturer = txtDutManuf.Text
	End Sub

	Private Sub txtDutModel_Click(sender As Object, e As EventArgs) Handles txtDutModel.Click
		txtDutModel.Text = ShowKeyboard(CurrentLanguage.strEnterPumpModel, txtDutModel.Text, False)
		Channels(tabMain.SelectedTabIndex).DutInfo.Model = txtDutModel.Text
	End Sub

	Private Sub txtDutSerial_Click(sender As Object, e As EventArgs) Handles txtDutSerial.Click
		txtDutSerial.Text = ShowKeyboard(CurrentLanguage.strEnterPumpSerialNumber, txtDutSerial.Text, False)
		Channels(tabMain.SelectedTabIndex).DutInfo.Serial = txtDutSerial.Text
	End Sub

	Private Sub txtDutTechnician_Click(sender As Object, e As EventArgs) Handles txtDutTechnician.Click
		txtDutTechnician.Text = ShowKeyboard(CurrentLanguage.strEnterTechnicianName, txtDutTechnician.Text, False)
		Channels(tabMain.SelectedTabIndex).DutInfo.Technician = txtDutTechnician.Text
	End Sub

	''' <summary>
	''' Reads and deserializes a test template from a JSON file. If reading or parsing throws, it
	''' plays the error sound, shows a localized error and returns Nothing, so callers must check
	''' for Nothing.
	''' </summary>
	Public Function LoadTestTemplate(OutputFileName As String) As TestTemplate
		Dim Serializer As New JsonSerializer
		Dim Settings As New JsonSerializerSettings
		Dim JsonInStr As String, NewTestTemplate As TestTemplate

		Try
			Using thisStream As System.IO.StreamReader = New System.IO.StreamReader(OutputFileName)
				'Load data from Json file
				JsonInStr = thisStream.ReadToEnd()
				NewTestTemplate = JsonConvert.DeserializeObject(Of TestTemplate)(JsonInStr, Settings)
			End Using

			Return NewTestTemplate

		Catch ex As Exception
			sndError.Play()
			ShowMessage(CurrentLanguage.strInvalidTestFile,
									CurrentLanguage.strErrorOpeningFile,
									MessageBoxType.Ok)
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' Fills the device-info panel from the given channel, but only if it is the selected tab,
	''' because the panel's controls are shared by all channels.
	''' </summary>
	Private Sub ConfigureDutInfoPanel(ChannelIndex As Integer)
		Dim intSingleTest As Boolean = True

		If ChannelIndex <> tabMain.SelectedTabIndex Then
			Return
		End If

		txtDutManuf.Text = Channels(ChannelIndex).DutInfo.Manufacturer
		txtDutModel.Text = Channels(ChannelIndex).DutInfo.Model
		txtDutPumpId.Text = Channels(ChannelIndex).DutInfo.PumpId
		txtDutSerial.Text = Channels(ChannelIndex).DutInfo.Serial
		txtDutTechnician.Text = Channels(ChannelIndex).DutInfo.Technician
		intSingleTest = Channels(ChannelIndex).SingleTest

		' Single-test mode shows only Back, while sequence mode shows only Next to continue to the
		' following step.
		If intSingleTest = False Then
			cmdDutInfoNext.Visible = True
			cmdDutInfoBack.Visible = False
		ElseIf intSingleTest = True Then
			cmdDutInfoNext.Visible = False
			cmdDutInfoBack.Visible = True
		End If

	End Sub

	''' <summary>
	''' Resets the channel's device info to a new empty DutInfo; the panel redraw only takes effect
	''' when that channel is on screen.
	''' </summary>
	Private Sub ClearDutInfoPanel(ChannelIndex As Integer)
		Channels(ChannelIndex).DutInfo = New DutInfo
		ConfigureDutInfoPanel(ChannelIndex)
	End Sub
End Class
