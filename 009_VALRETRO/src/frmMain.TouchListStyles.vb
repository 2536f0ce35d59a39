' Builds the row styles for the form's touch lists, feeds rows to four command lists, and keeps a
' date and time label current. BuildTouchLists sets up item styles (bounds, font, colour and the
' data member each shows), groups them into row styles, and appends those row styles to the lists,
' with the same style objects added to several lists. For the assembly, edit and results lists it
' also records the position each row style was added at in index fields, so other code can choose
' a row's look by number. Those numbers hold only while the add order below stays as written. The
' gathering handlers build each command row on demand from the matching m_Cmd collection, indexed
' by row.
Option Strict Off
Option Explicit On

Imports edtFTPnet
Imports EvreRex
Imports EvreRex.TouchList
Imports EvreRex.MessageBox
Imports EvreRex.Keyboard

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "TouchList Variable Declarations"
    ''' <summary>
    ''' Each call appends to ItemStyles and RowStyles without clearing them, so calling it a second
    ''' time adds every style again. The index fields set below assume each list's RowStyles was
    ''' empty on entry.
    ''' </summary>
    Private Sub BuildTouchLists()
        'Command Row Style
        With CommandItemStyleText
            .Alignment = EvreRex.Common.Layout.Alignment.Left
            .BorderDashStyle = Drawing2D.DashStyle.Solid
            ' The 350 by 50 text box sits in a 55-high row, which leaves 5 pixels below the text.
            .Bounds = New Rectangle(0, 0, 350, 50)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 29, FontStyle.Regular)
            .ForeColor = Color.White
            .Name = "CommandItemStyleText"
        End With
        CommandRowStyle.ItemStyles.Add(CommandItemStyleText)
        CommandRowStyle.Name = "Command"
        CommandRowStyle.RowHeight = 55

        ' The selected command style differs from the normal one in width (366 against 350), font
        ' size (36 against 29) and a SteelBlue background. Alignment and BorderDashStyle are left
        ' unset here.
        With CommandSelectedItemStyleText
            .Bounds = New Rectangle(0, 0, 366, 50)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 36, FontStyle.Regular)
            .ForeColor = Color.White
            .BackColor = Color.SteelBlue
            .Name = "CommandSelectedItemStyleText"
        End With
        CommandSelectedRowStyle.ItemStyles.Add(CommandSelectedItemStyleText)
        CommandSelectedRowStyle.Name = "SelectedCommand"
        CommandSelectedRowStyle.RowHeight = 55
        ' Each command list gets the normal style first and the selected style second, so in an
        ' empty list they land at positions 0 and 1.
        lstCmd1.RowStyles.Add(CommandRowStyle)
        lstCmd1.RowStyles.Add(CommandSelectedRowStyle)
        lstCmd2.RowStyles.Add(CommandRowStyle)
        lstCmd2.RowStyles.Add(CommandSelectedRowStyle)
        lstCmd3.RowStyles.Add(CommandRowStyle)
        lstCmd3.RowStyles.Add(CommandSelectedRowStyle)
        lstCmd4.RowStyles.Add(CommandRowStyle)
        lstCmd4.RowStyles.Add(CommandSelectedRowStyle)


        'Flow Style
        With FlowItemStyleText1
            .Alignment = EvreRex.Common.Layout.Alignment.Left
            .BorderDashStyle = Drawing2D.DashStyle.Solid
            ' The setting name runs from x 0 to 300 in a 40-high row, and the 35-high box leaves 5
            ' pixels spare.
            .Bounds = New Rectangle(0, 0, 300, 35)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 18, FontStyle.Regular)
            .ForeColor = Color.White
            .Name = "Setting"
        End With
        With FlowItemStyleText2
            .Alignment = EvreRex.Common.Layout.Alignment.RightInset
            ' The value box starts at 143 and is 375 wide, so it ends at 518 and overlaps the name
            ' box from 143 to 300. The value is drawn with RightInset alignment against that right
            ' edge.
            .Bounds = New Rectangle(143, 0, 375, 35)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 18, FontStyle.Regular)
            .ForeColor = Color.White
            .Name = "Value"
        End With
        FlowRowStyle.ItemStyles.Add(FlowItemStyleText1)
        FlowRowStyle.ItemStyles.Add(FlowItemStyleText2)
        FlowRowStyle.Name = "Flow Row"
        FlowRowStyle.RowHeight = 40


        'Flow Selected Style
        With FlowSelectedItemStyleText1
            .Alignment = EvreRex.Common.Layout.Alignment.Left
            .Bounds = New Rectangle(0, 0, 300, 35)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 18, FontStyle.Regular)
            .ForeColor = Color.White
            .Name = "Setting"
        End With
        With FlowSelectedItemStyleText2
            .Alignment = EvreRex.Common.Layout.Alignment.RightInset
            ' The selected value box moves to x 243 and is 275 wide, so it still ends at 518, the
            ' same right edge as the normal row. Only the start of its box changes.
            .Bounds = New Rectangle(243, 0, 275, 35)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 18, FontStyle.Regular)
            .ForeColor = Color.White
            .Name = "Value"
        End With
        FlowSelectedRowStyle.ItemStyles.Add(FlowSelectedItemStyleText1)
        FlowSelectedRowStyle.ItemStyles.Add(FlowSelectedItemStyleText2)
        FlowSelectedRowStyle.Name = "Selected Flow Row"
        FlowSelectedRowStyle.RowHeight = 40
        ' The two flow styles are reused by lstFlow1, lstPca1 and lstOcc1, and further down by the
        ' system setup, system maintenance and assembly edit settings lists.
        lstFlow1.RowStyles.Add(FlowRowStyle)
        lstFlow1.RowStyles.Add(FlowSelectedRowStyle)

        lstPca1.RowStyles.Add(FlowRowStyle)
        lstPca1.RowStyles.Add(FlowSelectedRowStyle)

        lstOcc1.RowStyles.Add(FlowRowStyle)
        lstOcc1.RowStyles.Add(FlowSelectedRowStyle)


        'Settings row style
        With SettingsItemStyleText
            .Alignment = EvreRex.Common.Layout.Alignment.Left
            .BorderDashStyle = Drawing2D.DashStyle.Solid
            .Bounds = New Rectangle(0, 0, 490, 50)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 30, FontStyle.Regular)
            .ForeColor = Color.White
            .Name = "SettingsItemStyleText"
        End With
        SettingsRowStyle.ItemStyles.Add(SettingsItemStyleText)
        SettingsRowStyle.Name = "Settings"
        SettingsRowStyle.RowHeight = 55

        'Settings Selected Style
        With SettingsSelectedItemStyleText
            ' The selected settings style keeps the normal style's 490 by 50 box and 30-point font
            ' and changes only the text colour from white to black. No background colour is set
            ' here.
            .Bounds = New Rectangle(0, 0, 490, 50)
            .DisplayMember = ""
            .Font = New Font("Tahoma", 30, FontStyle.Regular)
            .ForeColor = Color.Black
            .Name = "SettingsSelectedItemStyleText"
        End With
        SettingsSelectedRowStyle.ItemStyles.Add(SettingsSelectedItemStyleText)
        SettingsSelectedRowStyle.Name = "SelectedSettings"
        SettingsSelectedRowStyle.RowHeight = 55
        lstSettings1.RowStyles.Add(SettingsRowStyle)
        lstSettings1.RowStyles.Add(SettingsSelectedRowStyle)
        lstSettings2.RowStyles.Add(SettingsRowStyle)
        lstSettings2.RowStyles.Add(SettingsSelectedRowStyle)
        lstSettings3.RowStyles.Add(SettingsRowStyle)
        lstSettings3.RowStyles.Add(SettingsSelectedRowStyle)

        ' System setup and maintenance use the two-column flow styles rather than the
        ' single-column settings styles.
        lstSystemSetup.RowStyles.Add(FlowRowStyle)
        lstSystemSetup.RowStyles.Add(FlowSelectedRowStyle)

        lstSystemMaintenance.RowStyles.Add(FlowRowStyle)
        lstSystemMaintenance.RowStyles.Add(FlowSelectedRowStyle)

        lstAs1.RowStyles.Add(SettingsRowStyle)
        lstAs1.RowStyles.Add(SettingsSelectedRowStyle)
        lstAs2.RowStyles.Add(SettingsRowStyle)
        lstAs2.RowStyles.Add(SettingsSelectedRowStyle)


        'As List Row Style
        Dim f24 As New Font("Tahoma", 18, FontStyle.Regular)

        With StepNumberItemStyle
            .Bounds = New Rectangle(2, 5, 110, 35)
            .DisplayMember = "StepNumber"
            .Font = f24
            .ForeColor = Color.White
            .Name = "StepNumber"
        End With
        ' Each selected variant copies its bounds, member, font and name from the unselected style
        ' configured just before it and changes only the colour to black. For that reason the
        ' unselected style must be set up first.
        With StepNumberItemStyleSelected
            .Bounds = StepNumberItemStyle.Bounds
            .DisplayMember = StepNumberItemStyle.DisplayMember
            .Font = StepNumberItemStyle.Font
            .ForeColor = Color.Black
            .Name = StepNumberItemStyle.Name
        End With

        With StepTitleItemStyle
            .Bounds = New Rectangle(117, 5, 569, 34)
            .DisplayMember = "StepTitle"
            .Font = f24
            .ForeColor = Color.White
            .Name = "StepTitle"
        End With
        With StepTitleItemStyleSelected
            .Bounds = StepTitleItemStyle.Bounds
            .DisplayMember = StepTitleItemStyle.DisplayMember
            .Font = StepTitleItemStyle.Font
            .ForeColor = Color.Black
            .Name = StepTitleItemStyle.Name
        End With

        With StepInstrItemStyle
            ' This item sits on a second line at y 40 and spans x 5 to 685, under the number and
            ' title at y 5. It can only show in the 80-high selected rows.
            .Bounds = New Rectangle(5, 40, 680, 35)
            .DisplayMember = "StepInstr"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "StepInstr"
        End With


        With FlowFlowRateItemStyle
            ' The three flow fields form columns at 5 to 225, 230 to 450 and 455 to 675, each 220
            ' wide with 5-pixel gaps between them.
            .Bounds = New Rectangle(5, 40, 220, 35)
            .DisplayMember = "FlowFlowRate"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "FlowFlowRate"
        End With
        With FlowVTBIItemStyle
            .Bounds = New Rectangle(230, 40, 220, 35)
            .DisplayMember = "FlowVTBI"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "FlowVTBI"
        End With
        With FlowDurationItemStyle
            .Bounds = New Rectangle(455, 40, 220, 35)
            .DisplayMember = "FlowDuration"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "FlowDuration"
        End With

        ' The PCA detail line uses the first and third of those columns and leaves the middle one
        ' empty.
        With PcaBasalFlowRateItemStyle
            .Bounds = New Rectangle(5, 40, 220, 35)
            .DisplayMember = "PcaBasalFlow"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "PcaBasalFlow"
        End With
        With PcaDurationItemStyle
            .Bounds = New Rectangle(455, 40, 220, 35)
            .DisplayMember = "PcaDuration"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "PcaDuration"
        End With

        With OccPumpTypeItemStyle
            .Bounds = New Rectangle(5, 40, 280, 35)
            .DisplayMember = "OccPumpType"
            .Font = f24
            .ForeColor = Color.Black
            .Name = "OccPumpType"
        End With

        BlankRowItemStyle.Alignment = EvreRex.Common.Layout.Alignment.Center
        ' The width is read from lstAsList1 when this runs and stored in a Rectangle, so a later
        ' resize of the list does not widen the blank row item.
        BlankRowItemStyle.Bounds = New Rectangle(0, 15, lstAsList1.Width, 30)
        BlankRowItemStyle.DisplayMember = ""
        BlankRowItemStyle.Name = "BlankRowItemStyle"
        BlankRowItemStyle.Font = f24
        BlankRowItemStyle.ForeColor = Color.White

        ' The standard row shows only the number and the title at y 5, and its 40-pixel height
        ' leaves no room for the second line.
        StandardAsRowStyle.ItemStyles.Add(StepNumberItemStyle)
        StandardAsRowStyle.ItemStyles.Add(StepTitleItemStyle)
        StandardAsRowStyle.Name = "StandardRow"
        StandardAsRowStyle.RowHeight = 40

        ' Each selected row is 80 high, so the second line at y 40 fits. The kind of selected row
        ' chosen decides whether that line shows the instruction, the flow fields, the PCA fields
        ' or the pump type.
        SelectedAsInstrRowStyle.ItemStyles.Add(StepNumberItemStyleSelected)
        SelectedAsInstrRowStyle.ItemStyles.Add(StepTitleItemStyleSelected)
        SelectedAsInstrRowStyle.ItemStyles.Add(StepInstrItemStyle)
        SelectedAsInstrRowStyle.Name = "SelectedRowInstr"
        SelectedAsInstrRowStyle.RowHeight = 80

        SelectedAsFlowRowStyle.ItemStyles.Add(StepNumberItemStyleSelected)
        SelectedAsFlowRowStyle.ItemStyles.Add(StepTitleItemStyleSelected)
        SelectedAsFlowRowStyle.ItemStyles.Add(FlowFlowRateItemStyle)
        SelectedAsFlowRowStyle.ItemStyles.Add(FlowVTBIItemStyle)
        SelectedAsFlowRowStyle.ItemStyles.Add(FlowDurationItemStyle)
        SelectedAsFlowRowStyle.Name = "SelectedRowFlow"
        SelectedAsFlowRowStyle.RowHeight = 80

        SelectedAsPcaRowStyle.ItemStyles.Add(StepNumberItemStyleSelected)
        SelectedAsPcaRowStyle.ItemStyles.Add(StepTitleItemStyleSelected)
        SelectedAsPcaRowStyle.ItemStyles.Add(PcaBasalFlowRateItemStyle)
        SelectedAsPcaRowStyle.ItemStyles.Add(PcaDurationItemStyle)
        SelectedAsPcaRowStyle.Name = "SelectedRowPca"
        SelectedAsPcaRowStyle.RowHeight = 80


        SelectedAsOccRowStyle.ItemStyles.Add(StepNumberItemStyleSelected)
        SelectedAsOccRowStyle.ItemStyles.Add(StepTitleItemStyleSelected)
        SelectedAsOccRowStyle.ItemStyles.Add(OccPumpTypeItemStyle)
        SelectedAsOccRowStyle.Name = "SelectedRowOcc"
        SelectedAsOccRowStyle.RowHeight = 80

        BlankAsRowStyle.ItemStyles.Add(BlankRowItemStyle)
        BlankAsRowStyle.Name = "BlankRow"
        BlankAsRowStyle.RowHeight = 40
        ' Every style goes into both lstAsList1 and lstAsEdit1 before its index field is set, so
        ' both lists share the numbering 0 to 5. A style inserted between these pairs would shift
        ' every later index.
        lstAsList1.RowStyles.Add(StandardAsRowStyle)
        lstAsEdit1.RowStyles.Add(StandardAsRowStyle)
        StandardRowIndex = 0
        lstAsList1.RowStyles.Add(SelectedAsInstrRowStyle)
        lstAsEdit1.RowStyles.Add(SelectedAsInstrRowStyle)
        SelectedRowInstrIndex = 1
        lstAsList1.RowStyles.Add(SelectedAsFlowRowStyle)
        lstAsEdit1.RowStyles.Add(SelectedAsFlowRowStyle)
        SelectedRowFlowIndex = 2
        lstAsList1.RowStyles.Add(SelectedAsPcaRowStyle)
        lstAsEdit1.RowStyles.Add(SelectedAsPcaRowStyle)
        SelectedRowPcaIndex = 3
        lstAsList1.RowStyles.Add(SelectedAsOccRowStyle)
        lstAsEdit1.RowStyles.Add(SelectedAsOccRowStyle)
        SelectedRowOccIndex = 4
        lstAsList1.RowStyles.Add(BlankAsRowStyle)
        lstAsEdit1.RowStyles.Add(BlankAsRowStyle)
        BlankAsRowIndex = 5
        ' The assembly edit settings list uses the two-column flow styles.
        lstAsEditSettings1.RowStyles.Add(FlowRowStyle)
        lstAsEditSettings1.RowStyles.Add(FlowSelectedRowStyle)

        'As Results Row Styles
        With AsResultsStepTitleItemStyle
            .Bounds = New Rectangle(117, 5, 444, 34)
            .DisplayMember = "ResultsStepTitle"
            .Font = f24
            .ForeColor = Color.White
            .Name = "ResultsStepTitle"
        End With

        With AsResultsCompleteItemStyle
            ' The four status items share the box from x 536 to 686, all right-aligned. The row
            ' style chosen therefore decides which status word and colour appear in that spot.
            .Bounds = New Rectangle(536, 5, 150, 35)
            .DisplayMember = "Incomplete"
            .Font = f24
            .ForeColor = Color.Lime
            .Name = "Complete"
            .Alignment = EvreRex.Common.Layout.Alignment.Right
        End With

        With AsResultsIncompleteItemStyle
            .Bounds = New Rectangle(536, 5, 150, 35)
            .DisplayMember = "Incomplete"
            .Font = f24
            .ForeColor = Color.LightGray
            .Name = "Incomplete"
            .Alignment = EvreRex.Common.Layout.Alignment.Right
        End With

        With AsResultsPassedItemStyle
            .Bounds = New Rectangle(536, 5, 150, 35)
            .DisplayMember = "Passed"
            .Font = f24
            .ForeColor = Color.Lime
            .Name = "Passed"
            .Alignment = EvreRex.Common.Layout.Alignment.Right
        End With

        With AsResultsFailedItemStyle
            .Bounds = New Rectangle(536, 5, 150, 35)
            .DisplayMember = "Failed"
            .Font = f24
            .ForeColor = Color.Red
            .Name = "Failed"
            .Alignment = EvreRex.Common.Layout.Alignment.Right
        End With

        ' The four results row styles share the step number item and the results title item and
        ' differ only in their status item. All four are 40 high.
        AsResultsCompleteRowStyle.ItemStyles.Add(StepNumberItemStyle)
        AsResultsCompleteRowStyle.ItemStyles.Add(AsResultsStepTitleItemStyle)
        AsResultsCompleteRowStyle.ItemStyles.Add(AsResultsCompleteItemStyle)
        AsResultsCompleteRowStyle.Name = "CompleteRow"
        AsResultsCompleteRowStyle.RowHeight = 40

        AsResultsIncompleteRowStyle.ItemStyles.Add(StepNumberItemStyle)
        AsResultsIncompleteRowStyle.ItemStyles.Add(AsResultsStepTitleItemStyle)
        AsResultsIncompleteRowStyle.ItemStyles.Add(AsResultsIncompleteItemStyle)
        AsResultsIncompleteRowStyle.Name = "IncompleteRow"
        AsResultsIncompleteRowStyle.RowHeight = 40

        AsResultsPassedRowStyle.ItemStyles.Add(StepNumberItemStyle)
        AsResultsPassedRowStyle.ItemStyles.Add(AsResultsStepTitleItemStyle)
        AsResultsPassedRowStyle.ItemStyles.Add(AsResultsPassedItemStyle)
        AsResultsPassedRowStyle.Name = "PassedRow"
        AsResultsPassedRowStyle.RowHeight = 40

        AsResultsFailedRowStyle.ItemStyles.Add(StepNumberItemStyle)
        AsResultsFailedRowStyle.ItemStyles.Add(AsResultsStepTitleItemStyle)
        AsResultsFailedRowStyle.ItemStyles.Add(AsResultsFailedItemStyle)
        AsResultsFailedRowStyle.Name = "FailedRow"
        AsResultsFailedRowStyle.RowHeight = 40
        ' The index fields follow the add order: complete 0, incomplete 1, passed 2 and failed 3.
        lstAsResults1.RowStyles.Add(AsResultsCompleteRowStyle)
        CompleteRowIndex = 0
        lstAsResults1.RowStyles.Add(AsResultsIncompleteRowStyle)
        IncompleteRowIndex = 1
        lstAsResults1.RowStyles.Add(AsResultsPassedRowStyle)
        PassedRowIndex = 2
        lstAsResults1.RowStyles.Add(AsResultsFailedRowStyle)
        FailedRowIndex = 3

        'Updates list
        lstSysUpdates1.RowStyles.Add(SettingsRowStyle)
        lstSysUpdates1.RowStyles.Add(SettingsSelectedRowStyle)
        lstSysUpdates2.RowStyles.Add(SettingsRowStyle)
        lstSysUpdates2.RowStyles.Add(SettingsSelectedRowStyle)
    End Sub


#End Region

#Region "TouchList Gathering Events"
    ''' <summary>
    ''' The list raises this event whenever it needs a row. The handler creates a new RowItem and
    ''' attaches the m_Cmd1 element at RowIndex as its data, so m_Cmd1 must hold an element for
    ''' every row index the list requests.
    ''' </summary>
    Private Sub lstCmd1_GatheringItemEvent( _
       ByVal sender As System.Object, _
       ByVal args As EvreRex.TouchList.GatheringItemEventArgs) _
       Handles lstCmd1.GatheringItemEvent
        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Cmd1(args.RowIndex)
    End Sub
    ''' <summary>
    ''' Works the same way as the lstCmd1 handler, but reads from m_Cmd2. The lstCmd3 and lstCmd4
    ''' handlers below follow the same pattern with m_Cmd3 and m_Cmd4.
    ''' </summary>
    Private Sub lstCmd2_GatheringItemEvent( _
       ByVal sender As System.Object, _
       ByVal args As EvreRex.TouchList.GatheringItemEventArgs) _
       Handles lstCmd2.GatheringItemEvent
        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Cmd2(args.RowIndex)
    End Sub
    Private Sub lstCmd3_GatheringItemEvent( _
       ByVal sender As System.Object, _
       ByVal args As EvreRex.TouchList.GatheringItemEventArgs) _
       Handles lstCmd3.GatheringItemEvent
        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Cmd3(args.RowIndex)
    End Sub
    Private Sub lstCmd4_GatheringItemEvent( _
       ByVal sender As System.Object, _
       ByVal args As EvreRex.TouchList.GatheringItemEventArgs) _
       Handles lstCmd4.GatheringItemEvent
        args.Item = New EvreRex.TouchList.RowItem()
        args.Item.Data = m_Cmd4(args.RowIndex)
    End Sub

#End Region

    Private Sub tmrDateTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDateTime.Tick

        ' The display format comes from FrameProfile on every tick, so a change to DateTimeFormat
        ' shows on the next tick without restarting the timer. The time is the device clock that
        ' Set Time and Date sets.
        lblDateTime.Text = Format(OpenNETCF.WindowsCE.DateTimeHelper.LocalTime, Me.FrameProfile.DateTimeFormat)

    End Sub

End Class
