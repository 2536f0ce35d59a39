' Builds the main form's home-page grid of per-module details, opens the network-info panel from a
' settings list, builds PCA tolerance menu text, and drives the auto-sequence list and editor
' panels. Touch lists are filled row by row through GatheringItem events, which read from
' m_As1/m_As2 or from a channel's CurrentSequence, with the selected tab index choosing the
' channel. Editing works on the separate ChAs channel, which holds a JSON deep copy, so changes in
' the editor leave the tab's own sequence untouched. Most handlers share tmrDebounce: a tap that
' arrives while it is enabled is ignored, and otherwise the tap enables it.
' ReCreateTouchListRows_As must run after every sequence change so the row count matches the list
' that the GatheringItem handler indexes.
Imports VALRETRO.Globals
Imports OpenNETCF.Net
Imports Newtonsoft.Json
Imports System.IO

Partial Public Class frmMain
#Region "Home Page"
    ''' <summary>
    ''' Fills DataGrid1 with a table that has a blank label column plus one column for each of
    ''' channels 0 to 3, and seven rows of module details. This assumes Channels holds at least four
    ''' entries. A disabled channel shows "N/A" in every row.
    ''' </summary>
    Private Sub BuildSystemInfoDataGrid()
        Dim DataColumn As DataColumn
        Dim ColumnStyle As DataGridTextBoxColumn
        Dim DataColumnString As String

        DataGrid1.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
        'Clear Table Styles
        DataGrid1.TableStyles.Clear()
        'Remove row headers
        DataGrid1.RowHeadersVisible = False

        '1) Define a new tablestyles object
        Dim SystemInfoTableStyle As New DataGridTableStyle

        '2) Create the DataTable that will be the datasource to the datagrid
        Dim DataTable As New DataTable("Module Info")

        '3) Define columns for the datatable
        DataTable.Columns.Add(" ")
        ' Column names come from the localized strings. A DataTable rejects duplicate column
        ' names, so these four strings and the blank label must all differ.
        DataTable.Columns.Add(CurrentLanguage.strModule1)
        DataTable.Columns.Add(CurrentLanguage.strModule2)
        DataTable.Columns.Add(CurrentLanguage.strModule3)
        DataTable.Columns.Add(CurrentLanguage.strModule4)

        '4) Set the mapping name of the datatable to the table name of the style
        SystemInfoTableStyle.MappingName = DataTable.TableName

        '5) Define the datasource for the datagrid
        DataGrid1.DataSource = DataTable

        '6) Define columns in the table style --------
        For Each DataColumn In DataTable.Columns
            ColumnStyle = New DataGridTextBoxColumn()
            'Define the widths of the columns
            DataColumnString = DataColumn.ColumnName.ToString.ToUpper
            ' ToUpper leaves " " unchanged, so only the label column matches and gets 160 pixels.
            ' Each module column gets 158, giving 160 + 4 × 158 = 792 pixels in all.
            Select Case DataColumnString
                Case " "
                    ColumnStyle.Width = 160
                Case Else
                    ColumnStyle.Width = 158
            End Select

            'Mapping name needs to be the same as the datatable column name
            ColumnStyle.MappingName = DataColumn.ColumnName
            ' Headers reuse the column names, so the localized module strings show as column
            ' titles.
            ColumnStyle.HeaderText = DataColumn.ColumnName
            SystemInfoTableStyle.GridColumnStyles.Add(ColumnStyle)
        Next

        '7) Add the column style to the datagrids tablestyles collections
        DataGrid1.TableStyles.Add(SystemInfoTableStyle)
        '--------------------------------------------------------------------------------------------------------------------------------------------------------------

        Dim DataRow As DataRow = DataTable.NewRow
        ' Every row follows the same pattern: the localized label in cell 0, then cell i + 1 for
        ' channel i.
        DataRow(0) = CurrentLanguage.strSerialNumber
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                DataRow(i + 1) = Channels(i).ModuleInfo.SerialNumber
            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        DataRow = DataTable.NewRow
        DataRow(0) = CurrentLanguage.strFirmware
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                DataRow(i + 1) = Channels(i).ModuleInfo.FirmwareVersion
            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        DataRow = DataTable.NewRow
        DataRow(0) = CurrentLanguage.strHardwareVersion
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                Try
                    ' A numeric revision is shown as a letter counted from "A": 0 gives "A" and 2
                    ' gives "C". Text that is not numeric is shown as it stands. Any exception is
                    ' swallowed and leaves that cell empty.
                    If IsNumeric(Channels(i).ModuleInfo.HardwareRevision) = True Then
                        DataRow(i + 1) = Chr(65 + CInt(Channels(i).ModuleInfo.HardwareRevision))
                    Else
                        DataRow(i + 1) = Channels(i).ModuleInfo.HardwareRevision
                    End If
                Catch ex As Exception

                End Try

            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        DataRow = DataTable.NewRow
        DataRow(0) = CurrentLanguage.strCalibrationDate
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                DataRow(i + 1) = Channels(i).ModuleInfo.CalibrationDate
            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        DataRow = DataTable.NewRow
        DataRow(0) = CurrentLanguage.strCalibrationDue
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                DataRow(i + 1) = Channels(i).ModuleInfo.CalibrationDue
            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        DataRow = DataTable.NewRow
        DataRow(0) = CurrentLanguage.strRunTime
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                DataRow(i + 1) = Channels(i).ModuleInfo.RunTime
            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        DataRow = DataTable.NewRow
        DataRow(0) = CurrentLanguage.strCleanTime
        For i As Integer = 0 To 3
            If Channels(i).Enabled Then
                DataRow(i + 1) = Channels(i).ModuleInfo.CleanTime
            Else
                DataRow(i + 1) = "N/A"
            End If
        Next
        DataTable.Rows.Add(DataRow)

        ' Frame-level details go to plain labels rather than the grid, because they are not per
        ' channel.
        lblSoftwareVersion.Text = FrameInfo.SoftwareVersion
        lblOsVersion.Text = FrameInfo.OsRevision
        lblFrameSerialNo.Text = FrameInfo.SerialNumber
        lblHardwareVersion.Text = FrameInfo.HardwareRevision
        lblBackPlaneFirmwareRevision.Text = FrameInfo.BackPlaneFirmwareRevision
    End Sub
#End Region

#Region "Net Info"
    ''' <summary>
    ''' A tap during debounce is cleared and dropped. Otherwise the choice is stored in the
    ''' form-level Index, and the list is reset to -1 so the same item can be tapped again. Only
    ''' item 0, which opens the net-info panel, has an action.
    ''' </summary>
    Private Sub lstSettings3_SelectedIndexChanged(ByVal sender As System.Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstSettings3.SelectedIndexChanged
        If tmrDebounce.Enabled = True Then
            lstSettings3.SelectedIndex = -1
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If
        If lstSettings3.SelectedIndex <> -1 Then
            sndKeyClick.Play()
        End If
        Index = lstSettings3.SelectedIndex
        lstSettings3.SelectedIndex = -1
        Select Case Index
            Case 0
                ConfigureNetInfoPanel()
                pnlNetInfo.Visible = True
                pnlNetInfo.BringToFront()
        End Select

    End Sub
#End Region

#Region "Pca Calibration"

    ''' <summary>
    ''' Builds the PCA limit-tolerance menu as "label,value" strings, with the comma splitting the
    ''' two display columns. The unit depends on the limit parameter; Duration and unknown
    ''' parameters give a placeholder unit text. For example, Percent with an upper threshold of 10
    ''' gives "   &lt;Upper&gt;:,10%".
    ''' </summary>
    Private Sub Build_m_Pca1LimitTolerance(ByVal tempChannel As Channel)
        Dim Index As Integer = tabMain.SelectedTabIndex

        m_Pca1LimitTolerance = New List(Of String)
        Dim tempString As String

        Dim sUnitOfVolumeMeasure As String
        Select Case tempChannel.Settings.Pca.PcaLimitParameter
            Case LimitParameterType.Flow
                sUnitOfVolumeMeasure = "mL/hr"
            Case LimitParameterType.Duration
                sUnitOfVolumeMeasure = "NULL"
            Case LimitParameterType.Volume
                sUnitOfVolumeMeasure = "mL"
            Case Else
                sUnitOfVolumeMeasure = "Null"
        End Select

        ' An unknown threshold type adds no tolerance rows, so the menu then holds only the three
        ' trailing rows.
        Select Case tempChannel.Settings.Pca.PcaLimitType
            Case LimitThresholdType.Percent
                m_Pca1LimitTolerance.Add(CurrentLanguage.strTestToleranceType & "," & CurrentLanguage.strPercent)
                m_Pca1LimitTolerance.Add("   " & CurrentLanguage.strUpperTolerance & ":," & tempChannel.Settings.Pca.PcaLimitUpperThreshold & "%")
                m_Pca1LimitTolerance.Add("   " & CurrentLanguage.strLowerTolerance & ":," & tempChannel.Settings.Pca.PcaLimitLowerThreshold & "%")

            Case LimitThresholdType.Value

                m_Pca1LimitTolerance.Add(CurrentLanguage.strTestToleranceType & "," & CurrentLanguage.strValue)
                m_Pca1LimitTolerance.Add("   " & CurrentLanguage.strUpperTolerance & ":," & tempChannel.Settings.Pca.PcaLimitUpperThreshold & " " & sUnitOfVolumeMeasure)
                m_Pca1LimitTolerance.Add("   " & CurrentLanguage.strLowerTolerance & ":," & tempChannel.Settings.Pca.PcaLimitLowerThreshold & " " & sUnitOfVolumeMeasure)
            Case Else
                tempString = "NULL"
        End Select
        ' Three trailing rows always follow: a blank row, the Done entry in the value column, and
        ' another blank row.
        m_Pca1LimitTolerance.Add(",")
        m_Pca1LimitTolerance.Add("," & CurrentLanguage.strDone)
        m_Pca1LimitTolerance.Add(",")

        ' Both active-menu fields point to the same list instance, so a later change through
        ' either one is seen by the other.
        m_ActivePcaMenu = m_Pca1LimitTolerance
        m_ActiveAsEditStepMenu = m_Pca1LimitTolerance
    End Sub

    ''' <summary>
    ''' Clears the DUT info for the channel that matches the current tab.
    ''' </summary>
    Private Sub cmdDutInfoClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDutInfoClear.Click
        Dim Index As Integer = tabMain.SelectedTabIndex
        ClearDutInfoPanel(Index)
    End Sub


#End Region

#Region "Auto Sequence"
    ''' <summary>
    ''' Supplies the text for one row when the touch list asks for it. The sender's name picks the
    ''' backing list, and RowIndex must be inside that list.
    ''' </summary>
    Private Sub lstAs1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstAs1.GatheringItemEvent, lstAs2.GatheringItemEvent
        Dim sName As String

        args.Item = New EvreRex.TouchList.RowItem
        sName = CType(sender, EvreRex.TouchList.TouchList).Name

        Select Case sName
            Case lstAs1.Name
                args.Item.Data = m_As1(args.RowIndex)
            Case lstAs2.Name
                args.Item.Data = m_As2(args.RowIndex)
        End Select
    End Sub

    ''' <summary>
    ''' Menu status hides the list panel and its buttons and shows the large title. AutoSequenceList
    ''' status rebuilds the rows from the tab's channel and shows them with the loaded file name.
    ''' </summary>
    Private Sub ConfigureAsListPanel(ByVal ChannelIndex As Integer)
        Select Case StepStatus(ChannelIndex)
            Case StepStatusType.Menu
                cmdAsListStart.Visible = False
                cmdAsListEdit.Visible = False
                pnlAsList.Visible = False
                lblAutoSequences.Text = CurrentLanguage.strAutoSequences
                lblAutoSequences.Font = New Font(FontFamily.GenericSansSerif, 36, FontStyle.Bold)
                cmdAsListPrint.Visible = False

            Case StepStatusType.AutoSequenceList
                cmdAsListStart.Visible = True
                cmdAsListEdit.Visible = True
                ReCreateTouchListRows_As(lstAsList1)
                ' Whatever the current selection, the index changes at least once and then ends at
                ' -1. A previous selection is cleared; with no selection, the list passes through
                ' 0 first.
                If lstAsList1.SelectedIndex > -1 Then
                    lstAsList1.SelectedIndex = -1
                Else
                    lstAsList1.SelectedIndex = 0
                End If
                pnlAsList.Visible = True
                lstAsList1.SelectedIndex = -1
                lblAutoSequences.Text = CurrentLanguage.strAutoSequence & vbCrLf & CurrentLanguage.strView
                lblAutoSequences.BringToFront()
                cmdAsListPrint.BringToFront()
                cmdAsListEdit.BringToFront()
                cmdAsListStart.BringToFront()
                lblAutoSequences.Font = New Font(FontFamily.GenericSansSerif, 24, FontStyle.Bold)
                cmdAsListPrint.Visible = True
                lblAsListFilename.Text = Channels(ChannelIndex).LoadedAutoSequenceFilename

        End Select
    End Sub

    ''' <summary>
    ''' Item 0 of lstAs1 loads a sequence file into the tab's channel. Item 1 starts a new, empty
    ''' sequence in the editor. Any other item exits without resetting the selection. PlaySync
    ''' blocks until the click sound has finished.
    ''' </summary>
    Private Sub lstAs1_SelectedIndexChanged(ByVal sender As System.Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstAs1.SelectedIndexChanged, lstAs2.SelectedIndexChanged
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.PlaySync()

        Dim Index As Integer = tabMain.SelectedTabIndex
        Select Case CType(sender, EvreRex.TouchList.TouchList).Name
            Case lstAs1.Name
                Select Case lstAs1.SelectedIndex
                    Case 0
                        ' An empty result means no file was chosen. The selection is then reset
                        ' and the panel is left as it was.
                        Dim NewAutoSequenceName As String = ShowLoadSave(CurrentLanguage.strSelectAnAutoSequenceFile, "seq", AutoSequenceFolderPath, False)
                        If NewAutoSequenceName <> "" Then
                            Channels(Index).CurrentSequence = LoadAutoSequence(NewAutoSequenceName)
                            Dim SplitPath() As String = Split(NewAutoSequenceName, "\")
                            ' Keeps the file name up to its first dot. For example,
                            ' "\Seq\pump.v2.seq" is stored as "pump".
                            Dim SplitName() As String = Split(SplitPath(SplitPath.GetUpperBound(0)), ".")
                            Channels(Index).LoadedAutoSequenceFilename = SplitName(0)
                        Else
                            tmrDebounce.Enabled = True
                            lstAs1.SelectedIndex = -1
                            Exit Sub
                        End If
                    Case 1
                        ' No sequence may be edited while any channel is active. The check covers
                        ' every channel, not just the current tab.
                        For Each ch As Channel In Channels
                            If ch.Active Then
                                sndError.Play()
                                ShowMessage("", CurrentLanguage.strAsEditActiveError, MessageBoxType.Ok)
                                lstAs1.SelectedIndex = -1
                                Exit Sub
                            End If
                        Next
                        ' The editor starts from a fresh list on ChAs, so the tab's loaded
                        ' sequence is not touched.
                        ChAs.CurrentSequence = New List(Of AutoSequenceStep)
                        ReCreateTouchListRows_As(lstAsEdit1)
                        lstAsEdit1.SelectedIndex = 0
                        pnlAsEdit.Visible = True
                        ConfigureAsEditPanel()
                        pnlAsEdit.BringToFront()
                        txtAsEditDutManuf.Text = ""
                        txtAsEditDutModel.Text = ""
                    Case Else
                        Exit Sub
                End Select

            Case lstAs2.Name
                Select Case lstAs2.SelectedIndex
                    Case 0
                End Select
        End Select

        ' Both lists end by switching the tab to the sequence view. This includes lstAs2, whose
        ' item 0 has no action of its own.
        StepStatus(Index) = StepStatusType.AutoSequenceList
        ConfigureAsListPanel(Index)

        Select Case CType(sender, EvreRex.TouchList.TouchList).Name
            Case lstAs1.Name
                lstAs1.SelectedIndex = -1
            Case lstAs2.Name
                lstAs2.SelectedIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' Supplies one cell of a step row. The sender picks the source: lstAsList1 reads the tab's
    ''' channel and lstAsEdit1 reads ChAs. The row style's DisplayMember picks which field of step
    ''' RowIndex is shown.
    ''' </summary>
    Private Sub lstAsList1_GatheringItemEvent(ByVal sender As Object, ByVal args As EvreRex.TouchList.GatheringItemEventArgs) Handles lstAsList1.GatheringItemEvent, lstAsEdit1.GatheringItemEvent

        Dim Index As Integer = tabMain.SelectedTabIndex

        Dim Ch As New Channel
        Select Case CType(sender, EvreRex.TouchList.TouchList).Name
            Case lstAsList1.Name
                Ch = Channels(Index)
            Case lstAsEdit1.Name
                Ch = ChAs
        End Select

        args.Item = New EvreRex.TouchList.RowItem
        Select Case args.RowItemStyle.DisplayMember
            Case StepNumberItemStyle.DisplayMember, StepNumberItemStyleSelected.DisplayMember
                ' Step numbers are 1-based for display, so row 0 shows as step 1.
                args.Item.Data = CurrentLanguage.strStep & " " & args.RowIndex + 1
            Case StepTitleItemStyle.DisplayMember, StepTitleItemStyleSelected.DisplayMember
                args.Item.Data = Ch.CurrentSequence(args.RowIndex).StepTitle
            Case StepInstrItemStyle.DisplayMember
                ' Instructions longer than 50 characters are cut to the first 60. Text of 51 to 60
                ' characters is therefore shown whole, and a 75-character text shows only 60.
                If Ch.CurrentSequence(args.RowIndex).StepInstructions.Length > 50 Then
                    args.Item.Data = Strings.Left(Ch.CurrentSequence(args.RowIndex).StepInstructions, 60)
                Else
                    args.Item.Data = Ch.CurrentSequence(args.RowIndex).StepInstructions
                End If
            Case FlowFlowRateItemStyle.DisplayMember
                args.Item.Data = CurrentLanguage.strFlow & ": " & Ch.CurrentSequence(args.RowIndex).Settings.Flow.FlowFlowRate & "mL/hr"
            Case FlowVTBIItemStyle.DisplayMember
                args.Item.Data = CurrentLanguage.strVolume & ": " & Ch.CurrentSequence(args.RowIndex).Settings.Flow.FlowVolumeTBI & "mL"
            Case FlowDurationItemStyle.DisplayMember
                args.Item.Data = CurrentLanguage.strDur & ": " & Seconds2Time(Ch.CurrentSequence(args.RowIndex).Settings.Flow.FlowDuration)
            Case PcaBasalFlowRateItemStyle.DisplayMember
                args.Item.Data = CurrentLanguage.strFlow & ": " & Ch.CurrentSequence(args.RowIndex).Settings.Pca.PcaBasalFlow & "mL/hr"
            Case PcaDurationItemStyle.DisplayMember
                args.Item.Data = CurrentLanguage.strDur & ": " & Seconds2Time(Ch.CurrentSequence(args.RowIndex).Settings.Pca.PcaDuration)
            Case OccPumpTypeItemStyle.DisplayMember
                ' A pump type outside the two known values leaves tempString as Nothing, which
                ' concatenates as empty. Only the label is then shown.
                Dim tempString As String = Nothing
                Select Case Ch.CurrentSequence(args.RowIndex).Settings.Occ.OccPumpType
                    Case OccPumpTypeType.Automatic
                        tempString = CurrentLanguage.strAutoReverse
                    Case OccPumpTypeType.Manual
                        tempString = CurrentLanguage.strManual
                End Select
                args.Item.Data = CurrentLanguage.strPumpType & ": " & tempString
        End Select

    End Sub

    ''' <summary>
    ''' In the sequence view, selecting a row only plays the click. The debounce timer is still
    ''' armed.
    ''' </summary>
    Private Sub lstAsList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstAsList1.SelectedIndexChanged
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()

    End Sub

    ''' <summary>
    ''' Opens the editor on a copy of the tab's sequence. This is refused while any channel is
    ''' active.
    ''' </summary>
    Private Sub cmdAsListEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsListEdit.Click
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()

        For Each ch As Channel In Channels
            If ch.Active Then
                sndError.Play()
                ShowMessage("", CurrentLanguage.strAsEditActiveError, MessageBoxType.Ok)
                Exit Sub
            End If
        Next

        Dim Index As Integer = tabMain.SelectedTabIndex
        ' An empty sequence needs no copy; the editor gets a new empty list.
        If Channels(Index).CurrentSequence.Count = 0 Then
            ChAs.CurrentSequence = New List(Of AutoSequenceStep)
        Else

            'Copy current sequence to temp variable
            Dim JsonSerializer As New Newtonsoft.Json.JsonSerializer
            ' A serialize and deserialize round trip gives ChAs new step objects. Edits then
            ' cannot change the steps held by Channels(Index).
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(Channels(Index).CurrentSequence, Newtonsoft.Json.Formatting.Indented)
            Dim config As New Newtonsoft.Json.JsonSerializerSettings
            ChAs.CurrentSequence = JsonConvert.DeserializeObject(Of List(Of AutoSequenceStep))(json, config)
        End If

        ReCreateTouchListRows_As(lstAsEdit1)
        ' The same selection toggle as in the list view: the index changes at least once and ends
        ' at -1.
        If lstAsEdit1.SelectedIndex > -1 Then
            lstAsEdit1.SelectedIndex = -1
        Else
            lstAsEdit1.SelectedIndex = 0
        End If
        lstAsEdit1.SelectedIndex = -1

        ConfigureAsEditPanel()
        pnlAsEdit.Visible = True
        pnlAsEdit.BringToFront()

        ' The DUT manufacturer and model are read from the first step only. An empty sequence
        ' shows blank fields.
        If ChAs.CurrentSequence.Count <> 0 Then
            txtAsEditDutManuf.Text = ChAs.CurrentSequence(0).DutManuf
            txtAsEditDutModel.Text = ChAs.CurrentSequence(0).DutModel
        Else
            txtAsEditDutManuf.Text = ""
            txtAsEditDutModel.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Reads a whole file and deserializes it as a list of steps. On any failure, such as a missing
    ''' file or bad JSON, it plays the error sound, shows a message and returns the empty list
    ''' created at the start.
    ''' </summary>
    Public Function LoadAutoSequence(ByVal FileLocation As String) As List(Of AutoSequenceStep)
        Dim JsonSerializer As New JsonSerializer
        Dim config As New JsonSerializerSettings
        Dim AsList As New List(Of AutoSequenceStep)


        Dim sJsonFile As String
        Try
            Using oJsonFileReader As New StreamReader(FileLocation)
                sJsonFile = oJsonFileReader.ReadToEnd

                AsList = JsonConvert.DeserializeObject(Of List(Of AutoSequenceStep))(sJsonFile, config)
            End Using
        Catch e As Exception
            sndError.Play()
            ShowMessage(CurrentLanguage.strInvalidAutoSequence, CurrentLanguage.strErrorOpeningAutoSequence, MessageBoxType.Ok)

        End Try
        Return AsList

    End Function

#Region "As Edit Panel"
    ''' <summary>
    ''' Rebuilds one row for each step of the source channel. lstAsList1 uses the tab's channel and
    ''' lstAsEdit1 uses ChAs. Each step type has its own selected-row style, and unknown types use
    ''' the standard style for both states.
    ''' </summary>
    Private Sub ReCreateTouchListRows_As(ByVal tempTouchList As EvreRex.TouchList.TouchList)

        Dim Index As Integer = tabMain.SelectedTabIndex

        Dim tempChannel As Channel = Nothing
        Select Case tempTouchList.Name
            Case lstAsList1.Name
                tempChannel = Channels(Index)
            Case lstAsEdit1.Name
                tempChannel = ChAs
        End Select

        ' Rows may be Nothing before the list has been filled, so they are cleared only when
        ' present.
        If tempTouchList.Rows Is Nothing = False Then
            tempTouchList.Rows.Clear()
        End If

        If tempChannel.CurrentSequence.Count > 0 Then
            ' A sequence whose first step is a Cleaning step is discarded, and the tab's
            ' CurrentStep is reset to -1. This changes the channel itself, including for the list
            ' view.
            If tempChannel.CurrentSequence(0).StepType = TestType.Cleaning Then
                tempChannel.CurrentSequence = New List(Of AutoSequenceStep)
                CurrentStep(Index) = -1
            End If
        End If

        For Each [step] As AutoSequenceStep In tempChannel.CurrentSequence
            Dim TempRow As EvreRex.TouchList.Row
            Select Case [step].StepType
                Case TestType.Instructions
                    TempRow = New EvreRex.TouchList.Row(StandardRowIndex, SelectedRowInstrIndex)
                Case TestType.FlowTest
                    TempRow = New EvreRex.TouchList.Row(StandardRowIndex, SelectedRowFlowIndex)
                Case TestType.PcaTest
                    TempRow = New EvreRex.TouchList.Row(StandardRowIndex, SelectedRowPcaIndex)
                Case TestType.OccTest
                    TempRow = New EvreRex.TouchList.Row(StandardRowIndex, SelectedRowOccIndex)
                Case Else
                    TempRow = New EvreRex.TouchList.Row(StandardRowIndex, StandardRowIndex)
            End Select
            tempTouchList.Rows.Add(TempRow)
        Next

        ' An empty sequence still gets one blank row. Its cursor colours are made transparent so
        ' no highlight shows on it.
        If tempChannel.CurrentSequence.Count = 0 Then
            Dim TempRow As New EvreRex.TouchList.Row(BlankAsRowIndex, BlankAsRowIndex)
            tempTouchList.Rows.Add(TempRow)
            tempTouchList.CursorGradientBackground.Color1 = Color.Transparent
            tempTouchList.CursorGradientBackground.Color2 = Color.Transparent
            tempTouchList.CursorGradientBackground.Color3 = Color.Transparent
            tempTouchList.CursorGradientBackground.Color4 = Color.Transparent
        Else
            tempTouchList.CursorGradientBackground.Color1 = Color.LightSteelBlue
            tempTouchList.CursorGradientBackground.Color2 = Color.LightSteelBlue
            tempTouchList.CursorGradientBackground.Color3 = Color.LightSteelBlue
            tempTouchList.CursorGradientBackground.Color4 = Color.LightSteelBlue
        End If

        ' The scrollbar is enabled only for more than six steps. Shorter lists are scrolled back
        ' to the top so no rows stay hidden above.
        If tempChannel.CurrentSequence.Count > 6 Then
            tempTouchList.ScrollbarAnimation = EvreRex.TouchList.ScrollbarAnimationType.enabled
        Else
            tempTouchList.ScrollbarAnimation = EvreRex.TouchList.ScrollbarAnimationType.never
            tempTouchList.JumpToTheTop()
        End If
    End Sub


    ''' <summary>
    ''' Discards the editor's rows and hides the panel. ChAs keeps its list until the editor is next
    ''' opened or cleared.
    ''' </summary>
    Private Sub cmdAsEditCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditCancel.Click
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()

        lstAsEdit1.Rows.Clear()
        pnlAsEdit.Visible = False
    End Sub

    ''' <summary>
    ''' Replaces the ChAs sequence with an empty list and rebuilds the rows, which leaves a single
    ''' blank row.
    ''' </summary>
    Private Sub cmdAsEditClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditClear.Click
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()
        lstAsEdit1.JumpToTheTop()

        ChAs.CurrentSequence = New List(Of AutoSequenceStep)
        ReCreateTouchListRows_As(lstAsEdit1)

        ConfigureAsEditPanel()
    End Sub

    ''' <summary>
    ''' Removes the selected step and keeps the selection at the same position, or moves it to the
    ''' last row. For example, deleting index 2 of 3 steps leaves 2 rows, and since 2 is not below
    ''' 1, row 1 is selected. Deleting index 0 of 3 steps selects row 0.
    ''' </summary>
    Private Sub cmdAsEditDeleteStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsEditDeleteStep.Click
        If tmrDebounce.Enabled = True Then
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()

        Dim Index As Integer = lstAsEdit1.SelectedIndex

        ' With nothing selected, or an empty sequence where only the blank row exists, there is
        ' nothing to remove.
        If Index = -1 OrElse ChAs.CurrentSequence.Count = 0 Then
            sndError.Play()
            Exit Sub
        End If

        lstAsEdit1.JumpToTheTop()
        ChAs.CurrentSequence.RemoveAt(Index)

        ReCreateTouchListRows_As(lstAsEdit1)
        If ChAs.CurrentSequence.Count > 0 Then
            lstAsEdit1.Refresh()
        End If


        ' After deleting the only step, the list holds just the blank row, so index 0 is not below
        ' 0 and row 0 is selected.
        If Index < (lstAsEdit1.Rows.Count - 1) Then
            lstAsEdit1.SelectedIndex = Index
        Else
            lstAsEdit1.SelectedIndex = lstAsEdit1.Rows.Count - 1
        End If

        ConfigureAsEditPanel()
    End Sub

    ''' <summary>
    ''' Debounce here only stops a repeated click sound. The edit panel is reconfigured on every
    ''' selection change.
    ''' </summary>
    Private Sub lstAsEdit1_SelectedIndexChanged(ByVal sender As System.Object, ByVal args As EvreRex.TouchList.SelectedIndexChangedEventArgs) Handles lstAsEdit1.SelectedIndexChanged
        If tmrDebounce.Enabled = True Then
        Else
            tmrDebounce.Enabled = True
            sndKeyClick.Play()
        End If

        ConfigureAsEditPanel()
    End Sub

#End Region

#End Region


End Class
