' Parses one text command from the remote PC link and answers it, covering per-channel test
' settings, live readings, simulated front-panel keys, system-wide options, a version string and
' an identity block. The command is split into tokens, and each level (subsystem, command, group,
' parameter, value) is matched by prefix against a fixed keyword array, so abbreviations work and
' the earliest matching keyword in array order wins. The form-level flag boolQueryMode, which this
' method reads but only ever clears, decides whether a matched item is reported or changed.
' Handled cases jump to SendReply, unmatched input falls into BadCommand, and an exception goes to
' the Catch; the last two both answer ??. After the reply is written to the PC port, the command
' text, the receive buffer and the query flag are reset, so the next command starts fresh.
Option Explicit On
Imports System.IO.Ports
Imports System.Net.Sockets
Imports VALRETRO.Utilities
Imports VALRETRO.Channel
Imports VALRETRO.FrameProfile
Imports VALRETRO.FrameInfo
Imports VALRETRO.Setup
Imports OpenNETCF.Net
Imports OpenNETCF.WindowsCE.DateTimeHelper

Partial Public Class frmMain

#Region " Process Remote Command "
    ''' <summary>
    ''' strCommand is passed ByRef, so clearing it at the end also empties the caller's variable.
    ''' Tokens come in the order subsystem, command, group, parameter, value. For example,
    ''' CH1:CONFIGURE:FLOW:FLOWRATE 12.5 splits into CH1, CONFIGURE, FLOW, FLOWRATE and 12.5. With
    ''' the query flag clear, that sets channel 1's flow rate to 12.5 and replies with an empty
    ''' line.
    ''' </summary>
    Private Sub ProcessRemoteCommand(ByRef strCommand As String)

        ' Tokens of the split command. Index 0 is the subsystem, 1 the command (or the setting
        ' name under SYSTEM), 2 the group or reading, 3 the parameter and 4 the value. Reading an
        ' index the command did not supply throws, and the Catch turns that into a ?? reply.
        Dim strParameter() As String

        ' Position in every keyword table matters. Matching takes the first keyword the token is a
        ' prefix of and then branches on that position, so reordering an array changes both which
        ' Case runs and which keyword an abbreviation selects. Positions 0 to 3 here also serve as
        ' indexes into Channels and the per-channel arrays.
        Dim strSubSystemChCommand() As String = {"CH1", "CH2", "CH3", "CH4", "ALL", "SYSTEM", "XX"}
        ' No two entries share a first letter, so C, R and K are enough to pick CONFIGURE, READ
        ' and KEY.
        Dim strChCommand() As String = {"CONFIGURE", "READ", "KEY"}
        ' F, P, O and M each select a single entry. M gives MODE because no earlier entry starts
        ' with M.
        Dim strFlowPcaOccCommand() As String = {"FLOW", "PCA", "OCCLUSION", "MODE"}

        ' Prefix collisions are settled by order. P gives PARAMETER, U gives UPPERTOLERANCE, L
        ' gives LOWERTOLERANCE, B gives BACKPRESSURE and D gives DURATION. A longer token only
        ' matches a keyword it begins, so TOL reaches TOLERANCETYPE.
        Dim strFlowParameter() As String = {"FLOWRATE", "VTBI", "DURATION", "PARAMETER", "TOLERANCETYPE", "UPPERTOLERANCE", "LOWERTOLERANCE", "BACKPRESSURE", "STARTCONDITION", "ENDCONDITION"}
        ' B picks BASALFLOWRATE before BACKPRESSURE, so back pressure needs at least BAC. L picks
        ' LOWERTOLERANCE because it comes before LOCKOUTTIME and LOADINGDOSE, which need LOC and
        ' LOA. P reaches PARAMETER.
        Dim strPcaParameter() As String = {"BASALFLOWRATE", "DURATION", "PARAMETER", "EXPECTEDVALUE", "TOLERANCETYPE", "UPPERTOLERANCE", "LOWERTOLERANCE", "LOCKOUTTIME", "LOADINGDOSE", "BACKPRESSURE", "STARTCONDITION"}
        ' P gives PUMPTYPE before PARAMETER, so the parameter needs at least PA. U and L reach the
        ' two pressure limits.
        Dim strOccParameter() As String = {"PUMPTYPE", "PARAMETER", "UPPERLIMIT", "LOWERLIMIT"}
        ' P gives PRESSURE, PE gives PERCENTERROR, PEA gives PEAKSECONDS and PEAKP gives
        ' PEAKPRESSURE. A gives AVGFLOW before ALARMSECONDS, which needs AL. M gives MAXINST and
        ' MI gives MININST.
        Dim strReadParameter() As String = {"SECONDS", "PRESSURE", "VOLUME", "AVGFLOW", "INSTFLOW", "PERCENTERROR", "PEAKSECONDS", "PEAKPRESSURE", "ALARMSECONDS", "MAXINST", "MININST", "BOLUS"}
        ' AVG alone gives AVGFLOW. AVGV, AVGD and AVGI reach the other averages, and C gives
        ' COUNT. A numeric token in the same position is treated as a bolus number instead.
        Dim strBolusParameter() As String = {"AVGFLOW", "AVGVOLUME", "AVGDURATION", "AVGINTERVAL", "COUNT"}
        ' Each entry starts with a different letter, so P, A, S, T and N are enough under SYSTEM.
        Dim strSystemParameter() As String = {"PRESSUREUNIT", "AUDIOVOLUME", "SAMPLINGWINDOW", "TIMEANDDATE", "NETWORK"}
        ' T gives TIME and D gives DATE.
        Dim strTimeDateParameter() As String = {"TIME", "DATE"}
        ' S gives SELECT because it comes before START and STOP, so those need STA and STO. A
        ' gives ALARM.
        Dim strKeyParameter() As String = {"SELECT", "START", "STOP", "ALARM"}
        Dim strNetworkParameter() As String = {"IP", "NETWORKNAME"}

        ' Used only to walk channels 0 to 3 when building the *IDN reply.
        Dim Count As Integer

        ' X is both the subsystem table index and, for CH1 to CH4, the channel index. Channels(X),
        ' StepStatus(X) and the other per-channel arrays therefore depend on CH1 sitting at
        ' position 0.
        Dim X As Integer
        ' Counter over the channel command table. AUDIOVOLUME reuses it to hold the chosen volume
        ' index.
        Dim i As Integer
        ' Counter over the group and reading tables. It also walks the command table under ALL.
        Dim J As Integer
        ' Counter over the flow, bolus, key and system tables.
        Dim k As Integer
        ' Counter over the PCA and time/date tables. The numeric bolus path reuses it as the
        ' zero-based bolus position.
        Dim l As Integer
        ' Counter over the occlusion and network tables.
        Dim m As Integer
        Dim u As Integer

        ' Position of the newest DataBucket entry for READ. It is -1 when the bucket is empty.
        Dim ArrayUpperBound As Integer
        ' Upper bound for the current range check, chosen from the limit parameter. It is local
        ' and starts at 0, so it stays 0 when no Case assigns it.
        Dim fltValue As Single
        ' Reply text. After a successful set it is empty, so only the line ending is sent.
        Dim strValue As String
        ' Comma-separated fields of a module reply, used by the ALARM path for a channel that is
        ' not on screen.
        Dim strTemp() As String

        ' ASCII bytes of the reply plus CR LF, and the byte count FT_Write reports back.
        Dim bytWritePc() As Byte
        Dim Written As Integer

        ' Any exception raised while parsing, converting or acting on the command lands in the
        ' Catch, which answers ?? instead of the normal reply. This includes CSng or CInt on
        ' non-numeric text, an index past the last token, and Date.Parse failures.
        Try
            ' The version text is built before any parsing so the V command can reply with it
            ' directly. Handled commands overwrite strValue before reaching SendReply.
            strValue = "OS: " & FrameInfo.OsRevision & _
            ", Software: " & FrameInfo.SoftwareVersion & _
            ", Module: " & FrameInfo.ModuleFirmware & _
            ", Back Plane: " & FrameInfo.BackPlaneFirmwareRevision & _
            ", Hardware: " & FrameInfo.HardwareRevision & _
            ", S/N: " & FrameInfo.SerialNumber

            ' The comparison runs after ToUpper, so v and V both ask for the version. Any other
            ' text, including V followed by arguments, is parsed as a full command.
            If strCommand.ToUpper = "V" Then
                'V only asks for the version string
            Else
                'break up the RemoteCommand into parts
                strParameter = strCommand.Split(":, ".ToCharArray)

                'identify the SubSystem
                For X = 0 To UBound(strSubSystemChCommand)
                    ' The command has already been split on colon, comma and space. InStr(keyword,
                    ' token) = 1 means the token is a leading part of the keyword, so CH2 and C
                    ' both match entries. A short token such as CH prefixes CH1 to CH4, so the
                    ' loop keeps trying each matching entry in turn until one of them jumps out.
                    If InStr(strSubSystemChCommand(X), strParameter(0)) = 1 Then
                        Select Case X
                            ' The table position is the channel index, so CH3 addresses
                            ' Channels(2).
                            Case 0 To 3 'CH1-CH4
                                ' Any command to a disabled channel, queries included, gets a text
                                ' reply instead of ??, before the rest of the command is examined.
                                If Channels(X).Enabled = False Then
                                    strValue = "Channel Disabled"
                                    GoTo SendReply
                                End If

                                'identify the Command   (Configure, Read, Key)
                                For i = 0 To UBound(strChCommand)
                                    ' strParameter(1) picks CONFIGURE, READ or KEY. An
                                    ' unrecognised word leaves this loop without a reply, and the
                                    ' command eventually reaches BadCommand.
                                    If InStr(strChCommand(i), strParameter(1)) = 1 Then
                                        Select Case i
                                            ' CONFIGURE addresses one channel's stored settings.
                                            ' In query mode the setting is reported. Otherwise
                                            ' strParameter(4) holds the new value.
                                            Case 0 'CONFIGURE
                                                ' = "FLOW", "PCA", "OCCLUSION", "MODE"
                                                For J = 0 To UBound(strFlowPcaOccCommand)
                                                    ' strParameter(2) picks the test type whose settings
                                                    ' are addressed, or MODE to switch the channel's
                                                    ' screen.
                                                    If InStr(strFlowPcaOccCommand(J), strParameter(2)) = 1 Then
                                                        Select Case J
                                                            ' Flow test settings live in
                                                            ' Channels(X).Settings.Flow. Every set below is
                                                            ' refused while the channel is Active, and it
                                                            ' redraws the flow screen only if that screen is the
                                                            ' one being shown.
                                                            Case 0 ' FLOW
                                                                '                              > FLOW TEST <
                                                                'strFlowParameter = {"FLOWRATE", "VTBI", "DURATION", "PARAMETER", "TOLERANCETYPE", "UPPERTOLERANCE", "LOWERTOLERANCE", "BACKPRESSURE", "STARTCONDITION", "ENDCONDITION"}
                                                                For k = 0 To UBound(strFlowParameter)
                                                                    ' strParameter(3) names the setting. For example,
                                                                    ' CH1:C:F:F 12 resolves to CONFIGURE, FLOW and
                                                                    ' FLOWRATE and sets the rate to 12.
                                                                    If InStr(strFlowParameter(k), strParameter(3)) = 1 Then
                                                                        Select Case k
                                                                            Case 0 'FLOWRATE
                                                                                ' A query replies with the stored rate formatted by
                                                                                ' FlowFormat and needs no value token.
                                                                                If boolQueryMode Then
                                                                                    strValue = Format(Channels(X).Settings.Flow.FlowFlowRate, FlowFormat)
                                                                                Else
                                                                                    ' Settings of a running channel cannot be changed,
                                                                                    ' and the reply is ??.
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The accepted range is 0 to FlowLimit inclusive.
                                                                                    ' Text that CSng cannot convert, or a missing value
                                                                                    ' token, throws and is answered ?? by the Catch.
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > FlowLimit Then GoTo BadCommand
                                                                                    ' Stored as a Single, without rounding.
                                                                                    Channels(X).Settings.Flow.FlowFlowRate = CSng(strParameter(4))
                                                                                    ' Success is signalled by an empty reply, so the PC
                                                                                    ' receives only the line ending.
                                                                                    strValue = ""

                                                                                    ' Only one channel's tab is visible, so the
                                                                                    ' on-screen list is rebuilt only when that tab
                                                                                    ' belongs to this channel and it is on the flow
                                                                                    ' menu. Otherwise only the stored setting changes.
                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        ' The flow menu data is rebuilt from the channel's
                                                                                        ' settings before the rows are recreated and the
                                                                                        ' list reloaded, so the list shows the new value.
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        ' The Back, Start/Stop and Save Test buttons are
                                                                                        ' re-enabled after the redraw, whatever state they
                                                                                        ' were in before.
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                ' Query or set, each flow setting leaves through
                                                                                ' SendReply, so the outer loops are never resumed
                                                                                ' after a match here.
                                                                                GoTo SendReply
                                                                            Case 1 'VTBI
                                                                                If boolQueryMode Then
                                                                                    ' Replies with FlowVolumeTBI formatted by
                                                                                    ' VolumeFormat.
                                                                                    strValue = Format(Channels(X).Settings.Flow.FlowVolumeTBI, VolumeFormat)
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' Bounded by VolumeLimit rather than FlowLimit. Zero
                                                                                    ' is accepted.
                                                                                    If CSng(strParameter(4)) > VolumeLimit Then GoTo BadCommand
                                                                                    Channels(X).Settings.Flow.FlowVolumeTBI = CSng(strParameter(4))
                                                                                    strValue = ""

                                                                                    ' Same redraw as for the flow rate. It is skipped
                                                                                    ' when another tab or another menu is showing.
                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 2 'DURATION
                                                                                If boolQueryMode Then
                                                                                    ' The stored integer is returned without a format
                                                                                    ' string and converted to text implicitly.
                                                                                    strValue = Channels(X).Settings.Flow.FlowDuration
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' The bound is compared on the Single value before
                                                                                    ' rounding. So 431999.4 passes here and is then
                                                                                    ' stored as 431999 by CInt.
                                                                                    If CSng(strParameter(4)) > 431999 Then GoTo BadCommand
                                                                                    ' CInt rounds half to even, so 10.5 stores 10 and
                                                                                    ' 11.5 stores 12.
                                                                                    Channels(X).Settings.Flow.FlowDuration = CInt(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 3 'PARAMETER
                                                                                If boolQueryMode Then
                                                                                    ' Maps the stored limit parameter to the readable
                                                                                    ' name sent back to the PC.
                                                                                    Select Case Channels(X).Settings.Flow.FlowLimitParameter
                                                                                        Case LimitParameterType.AverageFlow
                                                                                            strValue = "Average Flow"
                                                                                        Case LimitParameterType.InstantFlow
                                                                                            strValue = "Instant Flow"
                                                                                        Case LimitParameterType.Volume
                                                                                            strValue = "Volume"
                                                                                        Case LimitParameterType.None
                                                                                            strValue = "None"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The value is tested as an abbreviation of AVGFLOW,
                                                                                    ' INSTFLOW, VOLUME and NONE in that order, so A, I,
                                                                                    ' V or N is enough. Choosing a flow parameter clamps
                                                                                    ' both tolerance limits down to FlowLimit and turns
                                                                                    ' meter mode off. For example, an upper limit above
                                                                                    ' FlowLimit becomes exactly FlowLimit.
                                                                                    If InStr("AVGFLOW", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowLimitParameter = LimitParameterType.AverageFlow
                                                                                        ' The clamp uses FlowLimit whatever the tolerance
                                                                                        ' type is, so a percent limit above FlowLimit is
                                                                                        ' also cut.
                                                                                        If Channels(X).Settings.Flow.FlowLimitUpper > FlowLimit Then Channels(X).Settings.Flow.FlowLimitUpper = FlowLimit
                                                                                        If Channels(X).Settings.Flow.FlowLimitLower > FlowLimit Then Channels(X).Settings.Flow.FlowLimitLower = FlowLimit
                                                                                        Channels(X).Settings.Flow.FlowMeterMode = False
                                                                                    ElseIf InStr("INSTFLOW", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowLimitParameter = LimitParameterType.InstantFlow
                                                                                        If Channels(X).Settings.Flow.FlowLimitUpper > FlowLimit Then Channels(X).Settings.Flow.FlowLimitUpper = FlowLimit
                                                                                        If Channels(X).Settings.Flow.FlowLimitLower > FlowLimit Then Channels(X).Settings.Flow.FlowLimitLower = FlowLimit
                                                                                        Channels(X).Settings.Flow.FlowMeterMode = False
                                                                                    ElseIf InStr("VOLUME", strParameter(4)) = 1 Then
                                                                                        ' A volume parameter clamps both limits to
                                                                                        ' VolumeLimit instead of FlowLimit.
                                                                                        Channels(X).Settings.Flow.FlowLimitParameter = LimitParameterType.Volume
                                                                                        If Channels(X).Settings.Flow.FlowLimitUpper > VolumeLimit Then Channels(X).Settings.Flow.FlowLimitUpper = VolumeLimit
                                                                                        If Channels(X).Settings.Flow.FlowLimitLower > VolumeLimit Then Channels(X).Settings.Flow.FlowLimitLower = VolumeLimit
                                                                                        Channels(X).Settings.Flow.FlowMeterMode = False
                                                                                    ElseIf InStr("NONE", strParameter(4)) = 1 Then
                                                                                        ' NONE switches the channel to meter mode and leaves
                                                                                        ' both limits as they were.
                                                                                        Channels(X).Settings.Flow.FlowLimitParameter = LimitParameterType.None
                                                                                        Channels(X).Settings.Flow.FlowMeterMode = True
                                                                                    Else
                                                                                        ' An unrecognised value reaches ?? before any
                                                                                        ' setting has been touched.
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    ' Redraw after the parameter change, so the list
                                                                                    ' shows the new parameter and any clamped limits.
                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 4 'TOLERANCETYPE
                                                                                If boolQueryMode Then
                                                                                    ' Reports Percent or Value for the stored tolerance
                                                                                    ' type.
                                                                                    Select Case Channels(X).Settings.Flow.FlowLimitType
                                                                                        Case LimitThresholdType.Percent
                                                                                            strValue = "Percent"
                                                                                        Case LimitThresholdType.Value
                                                                                            strValue = "Value"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' P or PERCENT clamps both limits to PercentLimit,
                                                                                    ' so switching to percent cannot leave a limit above
                                                                                    ' the percentage bound.
                                                                                    If InStr("PERCENT", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowLimitType = LimitThresholdType.Percent
                                                                                        If Channels(X).Settings.Flow.FlowLimitUpper > PercentLimit Then Channels(X).Settings.Flow.FlowLimitUpper = PercentLimit
                                                                                        If Channels(X).Settings.Flow.FlowLimitLower > PercentLimit Then Channels(X).Settings.Flow.FlowLimitLower = PercentLimit
                                                                                    ElseIf InStr("VALUE", strParameter(4)) = 1 Then
                                                                                        ' V or VALUE picks the bound from the limit
                                                                                        ' parameter: FlowLimit for either flow parameter and
                                                                                        ' VolumeLimit for volume.
                                                                                        Channels(X).Settings.Flow.FlowLimitType = LimitThresholdType.Value
                                                                                        Select Case Channels(X).Settings.Flow.FlowLimitParameter
                                                                                            Case LimitParameterType.AverageFlow, LimitParameterType.InstantFlow
                                                                                                fltValue = FlowLimit
                                                                                            Case LimitParameterType.Volume
                                                                                                fltValue = VolumeLimit
                                                                                        End Select
                                                                                        ' The None guard matters here. With parameter None
                                                                                        ' the Select above assigns nothing and fltValue
                                                                                        ' stays 0, so without the guard both limits would be
                                                                                        ' cut to 0.
                                                                                        If Channels(X).Settings.Flow.FlowLimitParameter <> LimitParameterType.None AndAlso Channels(X).Settings.Flow.FlowLimitUpper > fltValue Then Channels(X).Settings.Flow.FlowLimitUpper = fltValue
                                                                                        If Channels(X).Settings.Flow.FlowLimitParameter <> LimitParameterType.None AndAlso Channels(X).Settings.Flow.FlowLimitLower > fltValue Then Channels(X).Settings.Flow.FlowLimitLower = fltValue
                                                                                    Else
                                                                                        ' Neither PERCENT nor VALUE was matched, so nothing
                                                                                        ' is stored.
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 5 'UPPERTOLERANCE
                                                                                If boolQueryMode Then
                                                                                    ' Reported as the stored number, with no format
                                                                                    ' applied.
                                                                                    strValue = Channels(X).Settings.Flow.FlowLimitUpper
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The bound follows the limit parameter, as in
                                                                                    ' TOLERANCETYPE.
                                                                                    Select Case Channels(X).Settings.Flow.FlowLimitParameter
                                                                                        Case LimitParameterType.AverageFlow, LimitParameterType.InstantFlow
                                                                                            fltValue = FlowLimit
                                                                                        Case LimitParameterType.Volume
                                                                                            fltValue = VolumeLimit
                                                                                    End Select
                                                                                    ' A percent tolerance replaces the bound with 100
                                                                                    ' whatever the parameter is. With parameter None and
                                                                                    ' a value tolerance no Case assigns fltValue, so
                                                                                    ' only 0 passes.
                                                                                    If Channels(X).Settings.Flow.FlowLimitType = LimitThresholdType.Percent Then fltValue = 100
                                                                                    ' Negative values are refused. Non-numeric text
                                                                                    ' throws in CSng and is answered ?? by the Catch.
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' CInt rounds to a whole number, half to even, after
                                                                                    ' the bound check on the unrounded text. So 4.5
                                                                                    ' stores 4, 5.5 stores 6, and 99.6 under a percent
                                                                                    ' bound stores 100.
                                                                                    Channels(X).Settings.Flow.FlowLimitUpper = CInt(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            ' Uses the same bound rules as the upper tolerance.
                                                                            ' The upper and lower values are not compared with
                                                                            ' each other on this path.
                                                                            Case 6 'LOWERTOLERANCE
                                                                                If boolQueryMode Then
                                                                                    strValue = Channels(X).Settings.Flow.FlowLimitLower
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    Select Case Channels(X).Settings.Flow.FlowLimitParameter
                                                                                        Case LimitParameterType.AverageFlow, LimitParameterType.InstantFlow
                                                                                            fltValue = FlowLimit
                                                                                        Case LimitParameterType.Volume
                                                                                            fltValue = VolumeLimit
                                                                                    End Select
                                                                                    If Channels(X).Settings.Flow.FlowLimitType = LimitThresholdType.Percent Then fltValue = 100
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' Rounded with CInt like the upper tolerance, so 0.4
                                                                                    ' stores 0.
                                                                                    Channels(X).Settings.Flow.FlowLimitLower = CInt(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 7 'BACKPRESSURE
                                                                                If boolQueryMode Then
                                                                                    ' Pressures are stored in the unit whose multiplier
                                                                                    ' is 1.0, the PSI entry of the PRESSUREUNIT setting,
                                                                                    ' and converted to the current display unit for the
                                                                                    ' reply. For example, a stored 2 in kPa reads 2 ×
                                                                                    ' 6.8947573 ≈ 13.79 with PressureFormat ##0.00.
                                                                                    strValue = Format(Channels(X).Settings.Flow.FlowBackPressure * PressureMultiplier, PressureFormat)
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The fixed bounds are in stored units and are
                                                                                    ' scaled into the display unit before comparing them
                                                                                    ' with the incoming value.
                                                                                    If CSng(strParameter(4)) < -3.867F * PressureMultiplier Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > 11.602F * PressureMultiplier Then GoTo BadCommand
                                                                                    ' Dividing by the multiplier converts the
                                                                                    ' display-unit value back to stored units. In kPa
                                                                                    ' the upper bound is 11.602 × 6.8947573 ≈ 79.99, so
                                                                                    ' 50 is accepted and stores about 7.252.
                                                                                    Channels(X).Settings.Flow.FlowBackPressure = CSng(strParameter(4)) / PressureMultiplier
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 8 'STARTCONDITION
                                                                                If boolQueryMode Then
                                                                                    ' Reports Automatic or Manual for the start
                                                                                    ' condition.
                                                                                    Select Case Channels(X).Settings.Flow.FlowStartCondition
                                                                                        Case StartConditionType.Automatic
                                                                                            strValue = "Automatic"
                                                                                        Case StartConditionType.Manual
                                                                                            strValue = "Manual"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' AUTOMATIC and MANUAL differ in their first letter,
                                                                                    ' so A or M is enough.
                                                                                    If InStr("AUTOMATIC", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowStartCondition = StartConditionType.Automatic
                                                                                    ElseIf InStr("MANUAL", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowStartCondition = StartConditionType.Manual
                                                                                    Else
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 9 'ENDCONDITION
                                                                                If boolQueryMode Then
                                                                                    ' Reports one of the four end conditions by name.
                                                                                    Select Case Channels(X).Settings.Flow.FlowEndCondition
                                                                                        Case EndConditionType.Duration
                                                                                            strValue = "Duration"
                                                                                        Case EndConditionType.Volume
                                                                                            strValue = "Volume"
                                                                                        Case EndConditionType.DurationAndVolume
                                                                                            strValue = "Duration and Volume"
                                                                                        Case EndConditionType.DurationOrVolume
                                                                                            strValue = "Duration or Volume"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' Order decides the abbreviations. D or DURATION
                                                                                    ' gives Duration, V gives Volume, DURATIONA is
                                                                                    ' needed for DurationAndVolume and DURATIONO for
                                                                                    ' DurationOrVolume.
                                                                                    If InStr("DURATION", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowEndCondition = EndConditionType.Duration
                                                                                    ElseIf InStr("VOLUME", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowEndCondition = EndConditionType.Volume
                                                                                    ElseIf InStr("DURATIONANDVOLUME", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowEndCondition = EndConditionType.DurationAndVolume
                                                                                    ElseIf InStr("DURATIONORVOLUME", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Flow.FlowEndCondition = EndConditionType.DurationOrVolume
                                                                                    Else
                                                                                        ' Any other word is ??, and the stored end condition
                                                                                        ' is left unchanged.
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Flow Then
                                                                                        Build_m_Flow1(Channels(X))
                                                                                        ReCreateTouchListRows_Flow()
                                                                                        lstFlow1.ReloadData()
                                                                                        cmdFlowBack.Enabled = True
                                                                                        cmdFlowStartStop.Enabled = True
                                                                                        cmdFlowSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                        End Select
                                                                    End If
                                                                Next
                                                            ' PCA test settings live in Settings.Pca. The same
                                                            ' Active refusal applies, and the redraw uses the
                                                            ' PCA menu, list and buttons instead of the flow
                                                            ' ones.
                                                            Case 1 'PCA
                                                                '                             > PCA TEST <
                                                                'strPcaParameter = {"BASALFLOWRATE", "DURATION", "PARAMETER", "EXPECTEDVALUE", "TOLERANCETYPE", "UPPERTOLERANCE", "LOWERTOLERANCE", "LOCKOUTTIME", "LOADINGDOSE", "BACKPRESSURE", "STARTCONDITION"}
                                                                For l = 0 To UBound(strPcaParameter)
                                                                    ' strParameter(3) is matched against
                                                                    ' strPcaParameter. For example, CH2:C:P:BAC 1.5
                                                                    ' reaches BACKPRESSURE, while BA stops at
                                                                    ' BASALFLOWRATE.
                                                                    If InStr(strPcaParameter(l), strParameter(3)) = 1 Then
                                                                        Select Case l
                                                                            Case 0 ' BASALFLOWRATE
                                                                                If boolQueryMode Then
                                                                                    ' The basal flow is reported with FlowFormat, like
                                                                                    ' the flow test's rate.
                                                                                    strValue = Format(Channels(X).Settings.Pca.PcaBasalFlow, FlowFormat)
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' The basal flow shares the flow rate's range of 0
                                                                                    ' to FlowLimit.
                                                                                    If CSng(strParameter(4)) > FlowLimit Then GoTo BadCommand
                                                                                    Channels(X).Settings.Pca.PcaBasalFlow = CSng(strParameter(4))
                                                                                    strValue = ""

                                                                                    ' The PCA screen is redrawn only if this channel's
                                                                                    ' tab is showing and its menu is PCA.
                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 1 ' DURATION
                                                                                If boolQueryMode Then
                                                                                    ' Returned unformatted, as with the flow duration.
                                                                                    strValue = Channels(X).Settings.Pca.PcaDuration
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' Same bound and CInt rounding as the flow duration.
                                                                                    ' The check runs before rounding.
                                                                                    If CSng(strParameter(4)) > 431999 Then GoTo BadCommand
                                                                                    Channels(X).Settings.Pca.PcaDuration = CInt(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 2 ' PARAMETER
                                                                                If boolQueryMode Then
                                                                                    ' PCA limit parameters are Flow, Volume or None. The
                                                                                    ' measured ones are reported as Bolus Flow and Bolus
                                                                                    ' Volume.
                                                                                    Select Case Channels(X).Settings.Pca.PcaLimitParameter
                                                                                        Case LimitParameterType.Flow
                                                                                            strValue = "Bolus Flow"
                                                                                        Case LimitParameterType.Volume
                                                                                            strValue = "Bolus Volume"
                                                                                        Case LimitParameterType.None
                                                                                            strValue = "None"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' VOLUME is tested before FLOW, and the two start
                                                                                    ' differently, so V or F is enough. Choosing a
                                                                                    ' measured parameter clamps only the expected value,
                                                                                    ' not the tolerance thresholds, and turns meter mode
                                                                                    ' off.
                                                                                    If InStr("VOLUME", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Pca.PcaLimitParameter = LimitParameterType.Volume
                                                                                        If Channels(X).Settings.Pca.PcaLimitExpectedMeasurement > VolumeLimit Then Channels(X).Settings.Pca.PcaLimitExpectedMeasurement = VolumeLimit
                                                                                        Channels(X).Settings.Pca.PcaMeterMode = False
                                                                                    ElseIf InStr("FLOW", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Pca.PcaLimitParameter = LimitParameterType.Flow
                                                                                        Channels(X).Settings.Pca.PcaMeterMode = False
                                                                                        ' An expected value above FlowLimit is cut to
                                                                                        ' FlowLimit when switching to the flow parameter.
                                                                                        If Channels(X).Settings.Pca.PcaLimitExpectedMeasurement > FlowLimit Then Channels(X).Settings.Pca.PcaLimitExpectedMeasurement = FlowLimit
                                                                                    ElseIf InStr("NONE", strParameter(4)) = 1 Then
                                                                                        ' NONE turns meter mode on and leaves the expected
                                                                                        ' value as it was.
                                                                                        Channels(X).Settings.Pca.PcaLimitParameter = LimitParameterType.None
                                                                                        Channels(X).Settings.Pca.PcaMeterMode = True
                                                                                    Else
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 3 ' EXPECTEDVALUE
                                                                                If boolQueryMode Then
                                                                                    ' The expected value is returned as stored, with no
                                                                                    ' format applied.
                                                                                    strValue = Channels(X).Settings.Pca.PcaLimitExpectedMeasurement
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The bound follows the PCA limit parameter. With
                                                                                    ' parameter None neither Case assigns, so fltValue
                                                                                    ' stays 0.
                                                                                    Select Case Channels(X).Settings.Pca.PcaLimitParameter
                                                                                        Case LimitParameterType.Flow
                                                                                            fltValue = FlowLimit
                                                                                        Case LimitParameterType.Volume
                                                                                            fltValue = VolumeLimit
                                                                                    End Select
                                                                                    ' There is no percent override here, unlike the
                                                                                    ' tolerances, so with parameter None only 0 passes.
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' Stored as a Single, without rounding.
                                                                                    Channels(X).Settings.Pca.PcaLimitExpectedMeasurement = CSng(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 4 ' TOLERANCETYPE
                                                                                If boolQueryMode Then
                                                                                    ' Reports Percent or Value for the PCA tolerance
                                                                                    ' type.
                                                                                    Select Case Channels(X).Settings.Pca.PcaLimitType
                                                                                        Case LimitThresholdType.Percent
                                                                                            strValue = "Percent"
                                                                                        Case LimitThresholdType.Value
                                                                                            strValue = "Value"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If InStr("PERCENT", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Pca.PcaLimitType = LimitThresholdType.Percent
                                                                                        ' Switching to percent clamps both thresholds to
                                                                                        ' PercentLimit, as in the flow test.
                                                                                        If Channels(X).Settings.Pca.PcaLimitUpperThreshold > PercentLimit Then Channels(X).Settings.Pca.PcaLimitUpperThreshold = PercentLimit
                                                                                        If Channels(X).Settings.Pca.PcaLimitLowerThreshold > PercentLimit Then Channels(X).Settings.Pca.PcaLimitLowerThreshold = PercentLimit
                                                                                    ElseIf InStr("VALUE", strParameter(4)) = 1 Then
                                                                                        ' A value tolerance takes its bound from the limit
                                                                                        ' parameter, FlowLimit or VolumeLimit.
                                                                                        Channels(X).Settings.Pca.PcaLimitType = LimitThresholdType.Value
                                                                                        Select Case Channels(X).Settings.Pca.PcaLimitParameter
                                                                                            Case LimitParameterType.Flow
                                                                                                fltValue = FlowLimit
                                                                                            Case LimitParameterType.Volume
                                                                                                fltValue = VolumeLimit
                                                                                        End Select
                                                                                        ' The None guard stops both thresholds from being
                                                                                        ' cut to the untouched bound of 0.
                                                                                        If Channels(X).Settings.Pca.PcaLimitParameter <> LimitParameterType.None AndAlso Channels(X).Settings.Pca.PcaLimitUpperThreshold > fltValue Then Channels(X).Settings.Pca.PcaLimitUpperThreshold = fltValue
                                                                                        If Channels(X).Settings.Pca.PcaLimitParameter <> LimitParameterType.None AndAlso Channels(X).Settings.Pca.PcaLimitLowerThreshold > fltValue Then Channels(X).Settings.Pca.PcaLimitLowerThreshold = fltValue
                                                                                    Else
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 5 ' UPPERTOLERANCE
                                                                                If boolQueryMode Then
                                                                                    strValue = Channels(X).Settings.Pca.PcaLimitUpperThreshold
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The bound comes from the limit parameter, and a
                                                                                    ' percent tolerance replaces it with 100 just below.
                                                                                    Select Case Channels(X).Settings.Pca.PcaLimitParameter
                                                                                        Case LimitParameterType.Flow
                                                                                            fltValue = FlowLimit
                                                                                        Case LimitParameterType.Volume
                                                                                            fltValue = VolumeLimit
                                                                                    End Select
                                                                                    If Channels(X).Settings.Pca.PcaLimitType = LimitThresholdType.Percent Then fltValue = 100
                                                                                    ' Negative values are refused, and non-numeric text
                                                                                    ' is answered ?? by the Catch.
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' Unlike the flow tolerance, the PCA threshold keeps
                                                                                    ' the Single as given, so 4.5 stays 4.5.
                                                                                    Channels(X).Settings.Pca.PcaLimitUpperThreshold = CSng(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 6 ' LOWERTOLERANCE
                                                                                If boolQueryMode Then
                                                                                    strValue = Channels(X).Settings.Pca.PcaLimitLowerThreshold
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    Select Case Channels(X).Settings.Pca.PcaLimitParameter
                                                                                        Case LimitParameterType.Flow
                                                                                            fltValue = FlowLimit
                                                                                        Case LimitParameterType.Volume
                                                                                            fltValue = VolumeLimit
                                                                                    End Select
                                                                                    ' Same bound rules as the PCA upper threshold, and
                                                                                    ' again the two thresholds are not compared with
                                                                                    ' each other.
                                                                                    If Channels(X).Settings.Pca.PcaLimitType = LimitThresholdType.Percent Then fltValue = 100
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' Stored as a Single, so fractional thresholds are
                                                                                    ' kept.
                                                                                    Channels(X).Settings.Pca.PcaLimitLowerThreshold = CSng(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 7 ' LOCKOUTTIME
                                                                                If boolQueryMode Then
                                                                                    ' Reported as stored, with no format applied.
                                                                                    strValue = Channels(X).Settings.Pca.PcaLockoutTime
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' Accepted from 0 to 999 inclusive.
                                                                                    If CSng(strParameter(4)) > 999 Then GoTo BadCommand
                                                                                    ' CLng rounds half to even, so 2.5 stores 2 and 3.5
                                                                                    ' stores 4.
                                                                                    Channels(X).Settings.Pca.PcaLockoutTime = CLng(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 8 ' LOADINGDOSE
                                                                                If boolQueryMode Then
                                                                                    ' The loading dose is reported unformatted, although
                                                                                    ' its bound below is a volume.
                                                                                    strValue = Channels(X).Settings.Pca.PcaLoadingDose
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' Bounded by VolumeLimit, 0 included, and stored as
                                                                                    ' a Single.
                                                                                    If CSng(strParameter(4)) > VolumeLimit Then GoTo BadCommand
                                                                                    Channels(X).Settings.Pca.PcaLoadingDose = CSng(strParameter(4))
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 9 ' BACKPRESSURE
                                                                                If boolQueryMode Then
                                                                                    ' Same conversion as the flow back pressure. The
                                                                                    ' stored value is multiplied into the display unit
                                                                                    ' and formatted with PressureFormat.
                                                                                    strValue = Format(Channels(X).Settings.Pca.PcaBackPressure * PressureMultiplier, PressureFormat)
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' The same scaled fixed bounds as the flow back
                                                                                    ' pressure. For example, in PSI the range is -3.867
                                                                                    ' to 11.602.
                                                                                    If CSng(strParameter(4)) < -3.867F * PressureMultiplier Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > 11.602F * PressureMultiplier Then GoTo BadCommand
                                                                                    ' Converted back to stored units by dividing by the
                                                                                    ' multiplier.
                                                                                    Channels(X).Settings.Pca.PcaBackPressure = CSng(strParameter(4)) / PressureMultiplier
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 10 'STARTCONDITION
                                                                                If boolQueryMode Then
                                                                                    Select Case Channels(X).Settings.Pca.PcaStartCondition
                                                                                        Case StartConditionType.Automatic
                                                                                            strValue = "Automatic"
                                                                                        Case StartConditionType.Manual
                                                                                            strValue = "Manual"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' A or M is enough to set the PCA start condition.
                                                                                    If InStr("AUTOMATIC", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Pca.PcaStartCondition = StartConditionType.Automatic
                                                                                    ElseIf InStr("MANUAL", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Pca.PcaStartCondition = StartConditionType.Manual
                                                                                    Else
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.PCA Then
                                                                                        Build_m_Pca1(Channels(X))
                                                                                        ReCreateTouchListRows_Pca()
                                                                                        lstPca1.ReloadData()
                                                                                        cmdPcaBack.Enabled = True
                                                                                        cmdPcaStartStop.Enabled = True
                                                                                        cmdPcaSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                        End Select
                                                                    End If
                                                                Next
                                                            ' Occlusion test settings live in Settings.Occ, with
                                                            ' the same Active refusal and a redraw of the
                                                            ' occlusion menu when it is on screen.
                                                            Case 2 'OCCLUSION
                                                                '                                 > OCCLUSION <
                                                                'strOccParameter = {"PUMPTYPE", "PARAMETER", "UPPERLIMIT", "LOWERLIMIT"}
                                                                For m = 0 To UBound(strOccParameter)
                                                                    ' strParameter(3) is matched against
                                                                    ' strOccParameter. P gives PUMPTYPE, PA gives
                                                                    ' PARAMETER, U gives UPPERLIMIT and L gives
                                                                    ' LOWERLIMIT.
                                                                    If InStr(strOccParameter(m), strParameter(3)) = 1 Then
                                                                        Select Case m
                                                                            Case 0 ' PUMPTYPE
                                                                                If boolQueryMode Then
                                                                                    ' A query can report AutoReverse or Manual.
                                                                                    Select Case Channels(X).Settings.Occ.OccPumpType
                                                                                        Case OccPumpTypeType.Automatic
                                                                                            strValue = "AutoReverse"
                                                                                        Case OccPumpTypeType.Manual
                                                                                            strValue = "Manual"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' Only MANUAL, or any prefix of it, is accepted as a
                                                                                    ' new pump type. Any other value gets ??.
                                                                                    If InStr("MANUAL", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Occ.OccPumpType = OccPumpTypeType.Manual
                                                                                    Else
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    ' The occlusion screen is redrawn only if this
                                                                                    ' channel's tab is showing and its menu is
                                                                                    ' Occlusion.
                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Occlusion Then
                                                                                        Build_m_Occ1(Channels(X))
                                                                                        ReCreateTouchListRows_Occ()
                                                                                        lstOcc1.ReloadData()
                                                                                        cmdOccBack.Enabled = True
                                                                                        cmdOccStartStop.Enabled = True
                                                                                        cmdOccSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 1 ' PARAMETER
                                                                                If boolQueryMode Then
                                                                                    Select Case Channels(X).Settings.Occ.OccLimitParameter
                                                                                        Case LimitParameterType.Pressure
                                                                                            strValue = "Pressure"
                                                                                        Case LimitParameterType.None
                                                                                            strValue = "None"
                                                                                    End Select
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' PRESSURE turns meter mode off and NONE turns it
                                                                                    ' on. P or N is enough.
                                                                                    If InStr("PRESSURE", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Occ.OccLimitParameter = LimitParameterType.Pressure
                                                                                        Channels(X).Settings.Occ.OccMeterMode = False
                                                                                    ElseIf InStr("NONE", strParameter(4)) = 1 Then
                                                                                        Channels(X).Settings.Occ.OccLimitParameter = LimitParameterType.None
                                                                                        Channels(X).Settings.Occ.OccMeterMode = True
                                                                                    Else
                                                                                        GoTo BadCommand
                                                                                    End If
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Occlusion Then
                                                                                        Build_m_Occ1(Channels(X))
                                                                                        ReCreateTouchListRows_Occ()
                                                                                        lstOcc1.ReloadData()
                                                                                        cmdOccBack.Enabled = True
                                                                                        cmdOccStartStop.Enabled = True
                                                                                        cmdOccSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 2 ' UPPERLIMIT
                                                                                If boolQueryMode Then
                                                                                    ' Reported as stored, without the multiplier or
                                                                                    ' PressureFormat applied.
                                                                                    strValue = Channels(X).Settings.Occ.OccUpperLimit
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' Both Cases give the same bound: 50 stored units
                                                                                    ' scaled into the display unit and rounded to
                                                                                    ' PressureRoundingDecimals. In mmHg that is 50 ×
                                                                                    ' 51.902817 = 2595.14085, rounded to 2595.14. Any
                                                                                    ' other parameter value leaves fltValue at 0.
                                                                                    Select Case Channels(X).Settings.Occ.OccLimitParameter
                                                                                        Case LimitParameterType.Pressure
                                                                                            fltValue = Math.Round(50 * PressureMultiplier, PressureRoundingDecimals)
                                                                                        Case LimitParameterType.None
                                                                                            fltValue = Math.Round(50 * PressureMultiplier, PressureRoundingDecimals)
                                                                                    End Select
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    ' The check uses the display-unit value as received,
                                                                                    ' before conversion.
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' Dividing by the multiplier stores the limit in the
                                                                                    ' same units as the back pressures.
                                                                                    Channels(X).Settings.Occ.OccUpperLimit = CSng(strParameter(4)) / PressureMultiplier
                                                                                    ' Keeps the lower limit at or below the upper by
                                                                                    ' pulling the lower down. With the lower at 30 and
                                                                                    ' the upper set to 20 (in PSI), both end at 20.
                                                                                    If Channels(X).Settings.Occ.OccUpperLimit < Channels(X).Settings.Occ.OccLowerLimit Then Channels(X).Settings.Occ.OccLowerLimit = Channels(X).Settings.Occ.OccUpperLimit
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Occlusion Then
                                                                                        Build_m_Occ1(Channels(X))
                                                                                        ReCreateTouchListRows_Occ()
                                                                                        lstOcc1.ReloadData()
                                                                                        cmdOccBack.Enabled = True
                                                                                        cmdOccStartStop.Enabled = True
                                                                                        cmdOccSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 3 ' LOWERLIMIT
                                                                                If boolQueryMode Then
                                                                                    strValue = Channels(X).Settings.Occ.OccLowerLimit
                                                                                Else
                                                                                    If Channels(X).Active Then GoTo BadCommand
                                                                                    ' Same bound of 50 stored units in the display unit
                                                                                    ' as for the upper limit.
                                                                                    Select Case Channels(X).Settings.Occ.OccLimitParameter
                                                                                        Case LimitParameterType.Pressure
                                                                                            fltValue = Math.Round(50 * PressureMultiplier, PressureRoundingDecimals)
                                                                                        Case LimitParameterType.None
                                                                                            fltValue = Math.Round(50 * PressureMultiplier, PressureRoundingDecimals)
                                                                                    End Select
                                                                                    If CSng(strParameter(4)) < 0 Then GoTo BadCommand
                                                                                    If CSng(strParameter(4)) > fltValue Then GoTo BadCommand
                                                                                    ' Stored in internal units, like the upper limit.
                                                                                    Channels(X).Settings.Occ.OccLowerLimit = CSng(strParameter(4)) / PressureMultiplier
                                                                                    ' The mirror rule: raising the lower limit above the
                                                                                    ' upper lifts the upper to match, so the pair stays
                                                                                    ' ordered.
                                                                                    If Channels(X).Settings.Occ.OccLowerLimit > Channels(X).Settings.Occ.OccUpperLimit Then Channels(X).Settings.Occ.OccUpperLimit = Channels(X).Settings.Occ.OccLowerLimit
                                                                                    strValue = ""

                                                                                    If X = tabMain.SelectedTabIndex AndAlso Channels(X).CurrentMenu = MenuType.Occlusion Then
                                                                                        Build_m_Occ1(Channels(X))
                                                                                        ReCreateTouchListRows_Occ()
                                                                                        lstOcc1.ReloadData()
                                                                                        cmdOccBack.Enabled = True
                                                                                        cmdOccStartStop.Enabled = True
                                                                                        cmdOccSaveTest.Enabled = True
                                                                                    End If
                                                                                End If
                                                                                GoTo SendReply
                                                                        End Select
                                                                    End If
                                                                Next
                                                            ' MODE switches which test screen the channel uses.
                                                            ' A query returns the enum name of the current menu.
                                                            Case 3 ' MODE
                                                                If boolQueryMode Then
                                                                    strValue = Channels(X).CurrentMenu.ToString
                                                                Else
                                                                    ' Only a channel at its menu or in the done-wait
                                                                    ' state may switch. Otherwise a text message is
                                                                    ' returned instead of ??. And evaluates both
                                                                    ' comparisons, which has no side effect here.
                                                                    If (StepStatus(X) <> StepStatusType.Menu) And (StepStatus(X) <> StepStatusType.DoneWait) Then
                                                                        strValue = "Cannot change modes while Channel is running"
                                                                        GoTo SendReply
                                                                    End If
                                                                    ' The target mode comes from strParameter(3), not
                                                                    ' (4). For example, CH1:C:M:P selects PCA, because P
                                                                    ' prefixes only PCA in this chain, while M prefixes
                                                                    ' MAINMENU.
                                                                    If InStr("FLOW", strParameter(3)) = 1 Then
                                                                        Channels(X).CurrentMenu = MenuType.Flow
                                                                        ' StepStatus is put back to Menu, one of the two
                                                                        ' states from which a later START is accepted.
                                                                        StepStatus(X) = StepStatusType.Menu
                                                                        ' Panels are swapped only for the visible tab. For
                                                                        ' other channels only CurrentMenu and StepStatus
                                                                        ' change.
                                                                        If X = tabMain.SelectedTabIndex Then
                                                                            ' The panel is configured for this channel before it
                                                                            ' is made visible and brought to the front.
                                                                            ConfigureFlowPanel(X)
                                                                            pnlFlowTest.Visible = True
                                                                            pnlFlowTest.BringToFront()
                                                                        End If
                                                                    ElseIf InStr("PCA", strParameter(3)) = 1 Then
                                                                        Channels(X).CurrentMenu = MenuType.PCA
                                                                        StepStatus(X) = StepStatusType.Menu
                                                                        If X = tabMain.SelectedTabIndex Then
                                                                            ConfigurePcaPanel(X)
                                                                            pnlPcaTest.Visible = True
                                                                            pnlPcaTest.BringToFront()
                                                                        End If
                                                                    ElseIf InStr("OCCLUSION", strParameter(3)) = 1 Then
                                                                        Channels(X).CurrentMenu = MenuType.Occlusion
                                                                        StepStatus(X) = StepStatusType.Menu
                                                                        If X = tabMain.SelectedTabIndex Then
                                                                            ConfigureOccPanel(X)
                                                                            pnlOccTest.Visible = True
                                                                            pnlOccTest.BringToFront()
                                                                        End If
                                                                    ElseIf InStr("MAINMENU", strParameter(3)) = 1 Then
                                                                        ' MAINMENU returns the channel to its command panel.
                                                                        Channels(X).CurrentMenu = MenuType.MainMenu
                                                                        StepStatus(X) = StepStatusType.Menu
                                                                        If X = tabMain.SelectedTabIndex Then
                                                                            ConfigureCommandPanel(X)
                                                                            pnlCommand.Visible = True
                                                                            pnlCommand.BringToFront()
                                                                        End If
                                                                    Else
                                                                        ' An unknown mode word is ??, and neither the menu
                                                                        ' nor the step status has changed at this point.
                                                                        GoTo BadCommand
                                                                    End If
                                                                    strValue = ""
                                                                End If
                                                                ' Query and set both reply from here. A successful
                                                                ' switch sends an empty line.
                                                                GoTo SendReply
                                                        End Select
                                                    End If
                                                Next
                                            ' Readings are query-only, so a READ in set mode gets
                                            ' ??.
                                            Case 1 'READ
                                                If boolQueryMode = False Then GoTo BadCommand

                                                ' Count - 1 is -1 for an empty bucket. The check
                                                ' that follows keeps that index from ever being
                                                ' used.
                                                ArrayUpperBound = Channels(X).DataBucket.Count - 1  'Get the most recent measurement
                                                If ArrayUpperBound = -1 Then
                                                    ' An empty bucket gets a text reply before the
                                                    ' reading name is even examined, so an unknown name
                                                    ' here does not give ??.
                                                    strValue = "No Data Available"
                                                    GoTo SendReply
                                                End If

                                                '                                 > READ <
                                                'strReadParameter = {"SECONDS", "PRESSURE", "VOLUME", "AVGFLOW", "INSTFLOW", "PERCENTERROR", "PEAKSECONDS", "PEAKPRESSURE", "ALARMSECONDS", "MAXINST", "MININST", "BOLUS"}
                                                For J = 0 To UBound(strReadParameter)
                                                    ' strParameter(2) names the reading. Several
                                                    ' readings are limited to particular menus, and
                                                    ' asking in the wrong menu gives ??.
                                                    If InStr(strReadParameter(J), strParameter(2)) = 1 Then
                                                        Select Case J
                                                            Case 0 'SECONDS
                                                                ' Seconds of the newest entry, converted to text
                                                                ' without a format.
                                                                strValue = Channels(X).DataBucket(ArrayUpperBound).Seconds
                                                                GoTo SendReply
                                                            Case 1 'PRESSURE
                                                                ' Pressure is available only in the flow and
                                                                ' occlusion menus. It is converted from stored units
                                                                ' like the back pressure.
                                                                If Channels(X).CurrentMenu <> MenuType.Flow AndAlso _
                                                                Channels(X).CurrentMenu <> MenuType.Occlusion Then GoTo BadCommand
                                                                strValue = Format(Channels(X).DataBucket(ArrayUpperBound).Pressure * PressureMultiplier, PressureFormat)
                                                                GoTo SendReply
                                                            Case 2 'VOLUME
                                                                ' Volume is available in every menu and formatted
                                                                ' with VolumeFormat.
                                                                strValue = Format(Channels(X).DataBucket(ArrayUpperBound).Volume, VolumeFormat)
                                                                GoTo SendReply
                                                            Case 3 'AVGFLOW
                                                                ' Average flow is available only in the flow and PCA
                                                                ' menus.
                                                                If Channels(X).CurrentMenu <> MenuType.Flow AndAlso _
                                                                Channels(X).CurrentMenu <> MenuType.PCA Then GoTo BadCommand
                                                                strValue = Format(Channels(X).DataBucket(ArrayUpperBound).AvgFlow, FlowFormat)
                                                                GoTo SendReply
                                                            Case 4 'INSTFLOW
                                                                ' Instantaneous flow has the same menu limits as
                                                                ' average flow.
                                                                If Channels(X).CurrentMenu <> MenuType.Flow AndAlso _
                                                                Channels(X).CurrentMenu <> MenuType.PCA Then GoTo BadCommand
                                                                strValue = Format(Channels(X).DataBucket(ArrayUpperBound).InstFlow, FlowFormat)
                                                                GoTo SendReply
                                                            Case 5 'PERCENTERROR
                                                                ' Percent error has the same menu limits and uses
                                                                ' PercentErrorFormat.
                                                                If Channels(X).CurrentMenu <> MenuType.Flow AndAlso _
                                                                Channels(X).CurrentMenu <> MenuType.PCA Then GoTo BadCommand
                                                                strValue = Format(Channels(X).DataBucket(ArrayUpperBound).PercentError, PercentErrorFormat)
                                                                ' When the formatted text comes out as Infinity, the
                                                                ' reply is -- instead.
                                                                If strValue = "Infinity" Then strValue = "--"
                                                                GoTo SendReply
                                                            Case 6 'PEAKSECONDS
                                                                ' Occlusion only. Peak seconds come from the current
                                                                ' step of the channel's sequence, not from the data
                                                                ' bucket.
                                                                If Channels(X).CurrentMenu <> MenuType.Occlusion Then GoTo BadCommand
                                                                strValue = Channels(X).CurrentSequence(CurrentStep(X)).OccMaxSeconds
                                                                GoTo SendReply
                                                            Case 7 'PEAKPRESSURE
                                                                If Channels(X).CurrentMenu <> MenuType.Occlusion Then GoTo BadCommand
                                                                ' Occlusion only. The peak pressure is kept per
                                                                ' channel in OccMaxPressure and converted to the
                                                                ' display unit.
                                                                strValue = Format(OccMaxPressure(X) * PressureMultiplier, PressureFormat)
                                                                GoTo SendReply
                                                            Case 8 'ALARMSECONDS
                                                                ' Occlusion only. Alarm seconds come from the newest
                                                                ' bucket entry.
                                                                If Channels(X).CurrentMenu <> MenuType.Occlusion Then GoTo BadCommand
                                                                strValue = Channels(X).DataBucket(ArrayUpperBound).AlarmSeconds
                                                                GoTo SendReply
                                                            Case 9 'MAXINST
                                                                ' Flow only. The maximum instantaneous flow is
                                                                ' returned unformatted.
                                                                If Channels(X).CurrentMenu <> MenuType.Flow Then GoTo BadCommand
                                                                strValue = Channels(X).DataBucket(ArrayUpperBound).MaxInstFlow
                                                                GoTo SendReply
                                                            Case 10 'MININST
                                                                ' Flow only. The minimum instantaneous flow is
                                                                ' returned unformatted.
                                                                If Channels(X).CurrentMenu <> MenuType.Flow Then GoTo BadCommand
                                                                strValue = Channels(X).DataBucket(ArrayUpperBound).MinInstFlow
                                                                GoTo SendReply
                                                            ' BOLUS takes a fourth token: either a statistic
                                                            ' name, or a 1-based bolus number followed by a
                                                            ' field name in strParameter(4). It is not limited
                                                            ' to any menu.
                                                            Case 11 'BOLUS
                                                                'strBolusParameter = {"AVGFLOW", "AVGVOLUME", "AVGDURATION", "AVGINTERVAL", "COUNT"}
                                                                For k = 0 To UBound(strBolusParameter)
                                                                    ' Statistic names are tried first. After each name
                                                                    ' fails, a numeric token is handled as a bolus
                                                                    ' number within the same pass, which happens on the
                                                                    ' first pass because digits prefix none of the
                                                                    ' names.
                                                                    If InStr(strBolusParameter(k), strParameter(3)) = 1 Then
                                                                        Select Case k
                                                                            Case 0 'Average Flow
                                                                                ' Each statistic answers with text when no bolus has
                                                                                ' been counted. That also keeps the divisions below
                                                                                ' from using a zero count.
                                                                                If BolusCount(X) = 0 Then
                                                                                    strValue = "No bolus detected"
                                                                                    GoTo SendReply
                                                                                End If
                                                                                ' The per-channel average of average flows,
                                                                                ' formatted with FlowFormat.
                                                                                strValue = Format(BolusAvgAvgFlow(X), FlowFormat)
                                                                                GoTo SendReply
                                                                            Case 1 'Average Volume
                                                                                If BolusCount(X) = 0 Then
                                                                                    strValue = "No bolus detected"
                                                                                    GoTo SendReply
                                                                                End If
                                                                                ' Mean volume per bolus. For example, a total of
                                                                                ' 12.0 over 3 boluses gives 4.0 in VolumeFormat.
                                                                                strValue = Format(BolusTotalVolume(X) / BolusCount(X), VolumeFormat)
                                                                                GoTo SendReply
                                                                            Case 2 'Average Duration
                                                                                If BolusCount(X) = 0 Then
                                                                                    strValue = "No bolus detected"
                                                                                    GoTo SendReply
                                                                                End If
                                                                                ' Total time over count, then divided by 1000, with
                                                                                ' two decimals. For example, 9000 over 3 gives 3.00.
                                                                                strValue = Format(BolusTotalTime(X) / BolusCount(X) / 1000, "0.00")
                                                                                GoTo SendReply
                                                                            Case 3 'Average Interval
                                                                                If BolusCount(X) = 0 Then
                                                                                    strValue = "No bolus detected"
                                                                                    GoTo SendReply
                                                                                End If
                                                                                ' n boluses have n - 1 gaps, hence the divisor. For
                                                                                ' example, 3 boluses with a total interval of 20000
                                                                                ' give 20000 / 2 / 1000 = 10.00. The test uses the
                                                                                ' length of Channels(X).Bolus, while the divisor
                                                                                ' uses BolusCount(X).
                                                                                If Channels(X).Bolus.Count > 1 Then
                                                                                    strValue = Format(BolusTotalInterval(X) / (BolusCount(X) - 1) / 1000, "0.00")
                                                                                Else
                                                                                    strValue = "0"
                                                                                End If
                                                                                GoTo SendReply
                                                                            Case 4 'Total Count
                                                                                If BolusCount(X) = 0 Then
                                                                                    strValue = "No bolus detected"
                                                                                    GoTo SendReply
                                                                                End If
                                                                                ' The count is converted to text implicitly.
                                                                                strValue = BolusCount(X)
                                                                                GoTo SendReply
                                                                        End Select
                                                                    End If
                                                                    ' A number in place of a statistic name selects one
                                                                    ' bolus, and strParameter(4) then names its field.
                                                                    If IsNumeric(strParameter(3)) Then
                                                                        ' An index above the number of recorded boluses gets
                                                                        ' a text reply, so 3 with two recorded gives Bolus
                                                                        ' index unavailable. An index of 0 or below passes
                                                                        ' this check, the list access then raises, and the
                                                                        ' Catch answers ??.
                                                                        If CSng(strParameter(3)) > Channels(X).Bolus.Count Then
                                                                            strValue = "Bolus index unavailable"
                                                                            GoTo SendReply
                                                                        End If
                                                                        ' Converts to a 0-based position, so bolus 1 is
                                                                        ' Bolus(0). CInt rounds, so 1.6 reads bolus 2.
                                                                        l = CInt(strParameter(3)) - 1
                                                                        If InStr("AVGFLOW", strParameter(4)) = 1 Then
                                                                            strValue = Format(Channels(X).Bolus(l).AvgFlow, FlowFormat)
                                                                            GoTo SendReply
                                                                        ElseIf InStr("VOLUME", strParameter(4)) = 1 Then
                                                                            strValue = Format(Channels(X).Bolus(l).Volume, VolumeFormat)
                                                                            GoTo SendReply
                                                                        ElseIf InStr("DURATION", strParameter(4)) = 1 Then
                                                                            strValue = Channels(X).Bolus(l).Duration
                                                                            GoTo SendReply
                                                                        ElseIf InStr("INTERVAL", strParameter(4)) = 1 Then
                                                                            strValue = Channels(X).Bolus(l).Interval
                                                                            GoTo SendReply
                                                                        Else : GoTo BadCommand
                                                                        End If
                                                                    End If
                                                                Next
                                                        End Select
                                                    End If
                                                Next
                                            ' Simulated front-panel keys for one channel. All four
                                            ' are set-only, so a query gets ??.
                                            Case 2 'KEY
                                                '                                 > KEY <
                                                'strKeyParameter = {"SELECT", "START", "STOP", "ALARM"}
                                                For k = 0 To UBound(strKeyParameter)
                                                    ' strParameter(2) names the key. For example,
                                                    ' CH1:K:STA presses START, while CH1:K:S presses
                                                    ' SELECT.
                                                    If InStr(strKeyParameter(k), strParameter(2)) = 1 Then
                                                        Select Case k
                                                            Case 0 '"SELECT"
                                                                If boolQueryMode = True Then GoTo BadCommand
                                                                ' Makes this channel's tab the visible one, which
                                                                ' the STOP key and the screen redraws above depend
                                                                ' on.
                                                                tabMain.SelectedTabIndex = X
                                                                strValue = ""
                                                                GoTo SendReply
                                                            Case 1 '"START"
                                                                If boolQueryMode = True Then GoTo BadCommand
                                                                ' An unprimed channel answers with a text message
                                                                ' instead of starting.
                                                                If Channels(X).Primed = False Then
                                                                    strValue = "Channel must be Primed first"
                                                                    GoTo SendReply
                                                                End If
                                                                ' The start routine is chosen by the channel's
                                                                ' current menu. A channel on the main menu gets ??.
                                                                Select Case Channels(X).CurrentMenu
                                                                    Case MenuType.Flow
                                                                        Select Case StepStatus(X)
                                                                            ' A test starts only from the menu or done-wait
                                                                            ' state. The listed running states and Case Else
                                                                            ' both give ??.
                                                                            Case StepStatusType.DoneWait, StepStatusType.Menu
                                                                                StartFlowTest(X)
                                                                            Case StepStatusType.Configuring, StepStatusType.Running, StepStatusType.Stopped, StepStatusType.Completed
                                                                                GoTo BadCommand
                                                                            Case Else
                                                                                GoTo BadCommand
                                                                        End Select
                                                                    Case MenuType.PCA
                                                                        Select Case StepStatus(X)
                                                                            Case StepStatusType.DoneWait, StepStatusType.Menu
                                                                                StartPcaTest(X)
                                                                            Case StepStatusType.Configuring, StepStatusType.Running, StepStatusType.Stopped, StepStatusType.Completed
                                                                                GoTo BadCommand
                                                                            Case Else
                                                                                GoTo BadCommand
                                                                        End Select
                                                                    Case MenuType.Occlusion
                                                                        Select Case StepStatus(X)
                                                                            Case StepStatusType.DoneWait, StepStatusType.Menu
                                                                                StartOccTest(X)
                                                                            Case StepStatusType.Configuring, StepStatusType.Running, StepStatusType.Stopped, StepStatusType.Completed
                                                                                GoTo BadCommand
                                                                            Case Else
                                                                                GoTo BadCommand
                                                                        End Select
                                                                    Case Else
                                                                        GoTo BadCommand
                                                                End Select
                                                                ' After a test starts, the reply is an empty line.
                                                                ' Failures have already jumped to BadCommand or
                                                                ' SendReply.
                                                                strValue = ""
                                                                GoTo SendReply
                                                            Case 2 '"STOP"
                                                                If boolQueryMode = True Then GoTo BadCommand
                                                                ' STOP works only on the channel whose tab is
                                                                ' visible. Any other channel gets ??.
                                                                If tabMain.SelectedTabIndex <> X Then GoTo BadCommand
                                                                Select Case Channels(X).CurrentMenu
                                                                    Case MenuType.Flow, MenuType.Occlusion, MenuType.PCA
                                                                        ' Any of the three test menus can be stopped. The
                                                                        ' main menu gets ??.
                                                                        StopTest(X)
                                                                        strValue = ""
                                                                        GoTo SendReply
                                                                    Case Else
                                                                        GoTo BadCommand
                                                                End Select
                                                            Case 3 '"ALARM"
                                                                If boolQueryMode = True Then GoTo BadCommand
                                                                ' ALARM applies only to a running occlusion test.
                                                                Select Case Channels(X).CurrentMenu
                                                                    Case MenuType.Occlusion
                                                                        If StepStatus(X) <> StepStatusType.Running Then GoTo BadCommand
                                                                        If X = tabMain.SelectedTabIndex Then
                                                                            ' On the visible tab, the alarm button's click
                                                                            ' handler is run directly with a new Object and
                                                                            ' empty EventArgs, as if the button had been
                                                                            ' pressed.
                                                                            cmdOccAlarm_Click(New Object, New EventArgs)
                                                                        Else
                                                                            ' For a hidden channel the alarm is handled here:
                                                                            ' the occlusion is flagged, and then the module is
                                                                            ' talked to directly.
                                                                            OcclusionDetected(X) = True
                                                                            ' Sends R to the module and splits its reply on
                                                                            ' commas. The first field, integer-divided by 1000,
                                                                            ' becomes the alarm second, so 45230 gives 45.
                                                                            ' Non-numeric text throws and is answered ?? by the
                                                                            ' Catch.
                                                                            strTemp = Split(ModuleWrite(X, "R" + vbCr, 0, 50), ",")
                                                                            OccAlarmSeconds(X) = CInt(strTemp(0)) \ 1000
                                                                            ' Then sends MODE:FLOWHI and another R. Their
                                                                            ' replies are not used.
                                                                            ModuleWrite(X, "MODE:FLOWHI" + vbCr, 0, 50)
                                                                            ModuleWrite(X, "R" + vbCr, 0, 50)
                                                                        End If
                                                                        strValue = ""
                                                                        GoTo SendReply
                                                                    Case Else
                                                                        GoTo BadCommand
                                                                End Select
                                                        End Select
                                                    End If
                                                Next
                                        End Select
                                    End If
                                Next
                            ' ALL accepts only KEY SELECT. CONFIGURE, READ, START and STOP give
                            ' ??, and ALARM has no Case, so it also ends in ??.
                            Case 4  'ALL
                                For J = 0 To UBound(strChCommand)
                                    If InStr(strChCommand(J), strParameter(1)) = 1 Then
                                        Select Case J
                                            Case 0 'CONFIGURE
                                                GoTo BadCommand
                                            Case 1 'READ
                                                GoTo BadCommand
                                            Case 2 'KEY
                                                '                             > KEY <
                                                'strKeyParameter = {"SELECT", "START", "STOP", "ALARM"}
                                                For k = 0 To UBound(strKeyParameter)
                                                    If InStr(strKeyParameter(k), strParameter(2)) = 1 Then
                                                        Select Case k
                                                            Case 0 '"SELECT"
                                                                If boolQueryMode = True Then GoTo BadCommand
                                                                tabMain.SelectedTabIndex = X
                                                                strValue = ""
                                                                GoTo SendReply
                                                            Case 1, 2
                                                                GoTo BadCommand
                                                        End Select
                                                    End If
                                                Next
                                        End Select
                                    End If
                                Next
                            ' Frame-wide settings. The setting name is strParameter(1) and its
                            ' value strParameter(2), one level shallower than channel commands;
                            ' for example, SYSTEM:P:KPA.
                            Case 5  'SYSTEM
                                '                             > SYSTEM <
                                'strSystemParameter = {"PRESSUREUNIT", "AUDIOVOLUME", "SAMPLINGWINDOW", "TIMEANDDATE", "NETWORK"}
                                For k = 0 To UBound(strSystemParameter)
                                    If InStr(strSystemParameter(k), strParameter(1)) = 1 Then
                                        Select Case k
                                            Case 0 'PRESSUREUNIT
                                                ' Refused with ?? whenever any channel is active,
                                                ' even for a query.
                                                For Each objChannel As Channel In Channels
                                                    If objChannel.Active Then GoTo BadCommand
                                                Next
                                                If boolQueryMode Then
                                                    ' Replies with the enum name of the stored pressure
                                                    ' unit.
                                                    strValue = FrameProfile.PressureUnit.ToString
                                                Else
                                                    ' Each unit sets four globals together: the
                                                    ' multiplier from stored units, the label, the
                                                    ' display format and the rounding digits used by the
                                                    ' occlusion bounds. M gives MMHG because it is
                                                    ' tested first, so mBar needs MB.
                                                    If InStr("MMHG", strParameter(2)) = 1 Then
                                                        FrameProfile.PressureUnit = PressureUnitType.mmHG
                                                        ' In mmHg, a stored 1.5 is shown as 1.5 × 51.902817
                                                        ' ≈ 77.85.
                                                        PressureMultiplier = 51.902817F
                                                        PressureUnit = "mmHg"
                                                        PressureFormat = "##0.00"
                                                        PressureRoundingDecimals = 2
                                                    ElseIf InStr("PSI", strParameter(2)) = 1 Then
                                                        FrameProfile.PressureUnit = PressureUnitType.PSI
                                                        ' PSI is the identity conversion, so stored values
                                                        ' are shown as they are, with three decimals.
                                                        PressureMultiplier = 1.0F
                                                        PressureUnit = "PSI"
                                                        PressureFormat = "#0.000"
                                                        PressureRoundingDecimals = 3
                                                    ElseIf InStr("KPA", strParameter(2)) = 1 Then
                                                        FrameProfile.PressureUnit = PressureUnitType.kPa
                                                        ' In kPa, a stored 10 is shown as 68.95.
                                                        PressureMultiplier = 6.8947573F
                                                        PressureUnit = "kPa"
                                                        PressureFormat = "##0.00"
                                                        PressureRoundingDecimals = 2
                                                    ElseIf InStr("MBAR", strParameter(2)) = 1 Then
                                                        FrameProfile.PressureUnit = PressureUnitType.mBar
                                                        ' In mBar, a stored 10 is shown as 689.48.
                                                        PressureMultiplier = 68.94757F
                                                        PressureUnit = "mBar"
                                                        PressureFormat = "#0.00"
                                                        PressureRoundingDecimals = 2
                                                    Else
                                                        GoTo BadCommand
                                                    End If
                                                    ' The profile is written to FrameProfileFilePath
                                                    ' only after a unit was accepted. A rejected unit
                                                    ' has already jumped to BadCommand.
                                                    SaveData(FrameProfile, FrameProfileFilePath)
                                                    strValue = ""
                                                End If
                                                ' The system setup list is rebuilt on both the query
                                                ' and the set path.
                                                Build_m_SystemSetup()
                                                ReCreateTouchListRows_SystemSetup()
                                                lstSystemSetup.ReloadData()
                                                GoTo SendReply
                                            Case 1 'AUDIOVOLUME
                                                If boolQueryMode Then
                                                    ' The stored volume index selects the text reported
                                                    ' back.
                                                    strValue = AudioVolumeText(FrameProfile.AudioVolumeIndex)
                                                    GoTo SendReply
                                                End If
                                                ' H, M, L and S are enough. SILENT maps to index 4,
                                                ' so no name produces index 3.
                                                If InStr("HIGH", strParameter(2)) = 1 Then
                                                    i = 0
                                                ElseIf InStr("MEDIUM", strParameter(2)) = 1 Then
                                                    i = 1
                                                ElseIf InStr("LOW", strParameter(2)) = 1 Then
                                                    i = 2
                                                ElseIf InStr("SILENT", strParameter(2)) = 1 Then
                                                    i = 4
                                                Else
                                                    GoTo BadCommand
                                                End If

                                                ' Index 3 and any other value are refused. In
                                                ' practice only 0, 1, 2 or 4 arrive here.
                                                Select Case i
                                                    Case 0 To 2, 4
                                                        ' Starts an external I2C utility with arguments
                                                        ' ending in this index's AudioVolumeValue entry,
                                                        ' without waiting for it. Then the index is stored,
                                                        ' the key-click sound plays synchronously, and the
                                                        ' profile is saved.
                                                        Process.Start("AM335X_I2C.exe", "out 2 a 22 " & AudioVolumeValue(i))
                                                        FrameProfile.AudioVolumeIndex = i
                                                        sndKeyClick.PlaySync()
                                                        SaveData(FrameProfile, FrameProfileFilePath)
                                                    Case 3
                                                        GoTo BadCommand
                                                    Case Else
                                                        GoTo BadCommand
                                                End Select
                                                ' The setup list is rebuilt after a volume change so
                                                ' the new level is shown.
                                                strValue = ""
                                                Build_m_SystemSetup()
                                                ReCreateTouchListRows_SystemSetup()
                                                lstSystemSetup.ReloadData()
                                                GoTo SendReply
                                            Case 2 'SAMPLINGWINDOW
                                                If boolQueryMode Then
                                                    ' The query returns the averaging window even while
                                                    ' a channel is running.
                                                    strValue = FrameProfile.FlowAveragingWindow
                                                    GoTo SendReply
                                                End If
                                                ' A set is refused with a text message, not ??,
                                                ' while any channel is active.
                                                For Each objChannel As Channel In Channels
                                                    If objChannel.Active Then
                                                        strValue = "Cannot change Sampling Window while a Channel is running"
                                                        GoTo SendReply
                                                    End If
                                                Next
                                                ' The accepted range is 1 to 10. CInt rounds half to
                                                ' even, so 10.4 and 10.5 become 10 and are accepted,
                                                ' while 10.6 becomes 11 and is refused.
                                                If IsNumeric(strParameter(2)) Then
                                                    If CInt(strParameter(2)) > 0 AndAlso CInt(strParameter(2)) < 11 Then
                                                        FrameProfile.FlowAveragingWindow = CInt(strParameter(2))
                                                        strValue = ""
                                                        Build_m_SystemSetup()
                                                        ReCreateTouchListRows_SystemSetup()
                                                        lstSystemSetup.ReloadData()
                                                        GoTo SendReply
                                                    End If
                                                End If
                                                ' Non-numeric or out-of-range values get ??.
                                                GoTo BadCommand
                                            Case 3 'TIMEANDDATE
                                                '                                 > TIMEANDDATE <
                                                'strTimeDateParameter = {"TIME", "DATE"}
                                                For l = 0 To UBound(strTimeDateParameter)
                                                    ' T selects TIME and D selects DATE. TimeDate is
                                                    ' read once from LocalTime and supplies the parts of
                                                    ' the clock that the command does not change.
                                                    If InStr(strTimeDateParameter(l), strParameter(2)) = 1 Then
                                                        Dim TimeDate As Date
                                                        TimeDate = LocalTime
                                                        Select Case l
                                                            Case 0 'TIME
                                                                If boolQueryMode Then
                                                                    Dim strFormat As String = ""
                                                                    ' The time reply uses a 12-hour or 24-hour pattern,
                                                                    ' according to the profile.
                                                                    Select Case FrameProfile.HoursDisplay
                                                                        Case HoursDisplayType.Twelve : strFormat = "h:mm tt"
                                                                        Case HoursDisplayType.Twentyfour : strFormat = "HH:mm"
                                                                    End Select
                                                                    ' The query formats DateTime.Now, not the TimeDate
                                                                    ' read above.
                                                                    strValue = Format(DateTime.Now, strFormat)
                                                                    GoTo SendReply
                                                                End If
                                                                ' A time set needs exactly five tokens, because the
                                                                ' colon splits hour from minute. For example,
                                                                ' SYSTEM:T:TIME 14:05 gives SYSTEM, T, TIME, 14 and
                                                                ' 05.
                                                                If UBound(strParameter) <> 4 Then GoTo BadCommand
                                                                ' The hour must be 0 to 23 and the minute 0 to 59.
                                                                ' Non-numeric text throws in CInt and is answered ??
                                                                ' by the Catch.
                                                                If CInt(strParameter(3)) > 23 OrElse CInt(strParameter(3)) < 0 Then GoTo BadCommand
                                                                If CInt(strParameter(4)) > 59 OrElse CInt(strParameter(4)) < 0 Then GoTo BadCommand
                                                                Dim strTime As String
                                                                ' Keeps the current month, day and year and replaces
                                                                ' the time. Seconds become zero because none are
                                                                ' given.
                                                                strTime = TimeDate.Month & "/" & TimeDate.Day & "/" & TimeDate.Year & " " & strParameter(3) & ":" & strParameter(4)
                                                                ' Date.Parse reads the month/day/year text by the
                                                                ' current culture's rules.
                                                                LocalTime = Date.Parse(strTime)
                                                                ' The clock timer's tick handler runs at once, so
                                                                ' the new time is handled without waiting for the
                                                                ' next tick.
                                                                tmrDateTime_Tick(New Object, New EventArgs)
                                                                strValue = ""
                                                                GoTo SendReply
                                                            Case 1 'DATE
                                                                If boolQueryMode Then
                                                                    ' Replies with the current date at midnight,
                                                                    ' converted to text implicitly.
                                                                    strValue = TimeDate.Date
                                                                    GoTo SendReply
                                                                End If
                                                                Dim strDate As String
                                                                ' The date token cannot contain a colon, comma or
                                                                ' space, because those split tokens. The current
                                                                ' hour and minute are appended, and the seconds are
                                                                ' dropped.
                                                                strDate = strParameter(3) & " " & TimeDate.Hour & ":" & TimeDate.Minute
                                                                ' Date.Parse throws on text it cannot read, and the
                                                                ' Catch replies ??.
                                                                LocalTime = Date.Parse(strDate)
                                                                tmrDateTime_Tick(New Object, New EventArgs)
                                                                strValue = ""
                                                                GoTo SendReply
                                                        End Select
                                                    End If
                                                Next
                                            Case 4 'NETWORK
                                                ' Network details are query-only, so a set gets ??.
                                                If boolQueryMode = False Then GoTo BadCommand
                                                '                                 > NETWORK <
                                                'strNetworkParameter = {"IP", "NETWORKNAME"}
                                                For m = 0 To UBound(strNetworkParameter)
                                                    If InStr(strNetworkParameter(m), strParameter(2)) = 1 Then
                                                        ' Adapter information is refreshed first, so the
                                                        ' labels read below are current.
                                                        RefreshAdapterInfo()
                                                        Select Case m
                                                            Case 0 'IP
                                                                strValue = lblNetInfoIpAddress.Text
                                                                GoTo SendReply
                                                            Case 1 'NETWORKNAME
                                                                strValue = lblNetInfoNetworkName.Text
                                                                GoTo SendReply
                                                            ' m is only 0 or 1 here, so this Case is not reached
                                                            ' from the table above.
                                                            Case Else
                                                                GoTo SendReply
                                                        End Select
                                                    End If
                                                Next
                                        End Select
                                    End If
                                Next
                            ' XX only resets u. No reply is chosen here, so the command continues
                            ' to the *IDN test and then to BadCommand.
                            Case 6  'XX
                                u = 0
                        End Select
                    End If
                Next

                ' *IDN is checked after the table loop against the upper-cased first token, so
                ' *idn? also matches. The argument order is reversed from the tables: the token
                ' must begin with *IDN, so abbreviations do not work here.
                If InStr(strParameter(0).ToUpper, "*IDN") = 1 Then
                    ' Identification is query-only.
                    If boolQueryMode = False Then GoTo BadCommand
                    ' The identity block holds fixed maker and model lines, then frame versions
                    ' and the serial number, each ending in CR LF. SendReply adds one more CR LF.
                    strValue = "SyraLor" & Chr(13) & Chr(10) & "IPA-3400" & Chr(13) & Chr(10) & _
                        "OS Version: " & FrameInfo.OsRevision & Chr(13) & Chr(10) & _
                        "Software Version: " & FrameInfo.SoftwareVersion & Chr(13) & Chr(10) & _
                        "Hardware Version: " & FrameInfo.HardwareRevision & Chr(13) & Chr(10) & _
                        "Serial Number: " & FrameInfo.SerialNumber & Chr(13) & Chr(10) & _
                        "Backplane Firmware: " & FrameInfo.BackPlaneFirmwareRevision & Chr(13) & Chr(10)
                    ' Channels 0 to 3 are listed when enabled, each under its own Module heading.
                    For Count = 0 To 3
                        If Channels(Count).Enabled = True Then
                            ' + binds tighter than &, so Count 0 prints Module 1.
                            strValue = strValue & "Module " & Count + 1 & Chr(13) & Chr(10)
                            strValue = strValue & "Serial Number: " & Channels(Count).ModuleInfo.SerialNumber & Chr(13) & Chr(10)
                            strValue = strValue & "Firmware: " & Channels(Count).ModuleInfo.FirmwareVersion & Chr(13) & Chr(10)
                            strValue = strValue & "Hardware Version: " & Channels(Count).ModuleInfo.HardwareRevision & Chr(13) & Chr(10)
                            strValue = strValue & "Calibration Date: " & Channels(Count).ModuleInfo.CalibrationDate & Chr(13) & Chr(10)
                            strValue = strValue & "Calibration Due: " & Channels(Count).ModuleInfo.CalibrationDue & Chr(13) & Chr(10)
                            strValue = strValue & "Run Time: " & Channels(Count).ModuleInfo.RunTime & Chr(13) & Chr(10)
                            strValue = strValue & "Clean Time: " & Channels(Count).ModuleInfo.CleanTime & Chr(13) & Chr(10)
                        End If
                    Next
                    GoTo SendReply
                End If
' Reached by GoTo from a rejected command, and by falling out of the tables when nothing replied.
BadCommand:
                strValue = "??"    'Error
            End If
SendReply:
            ' Every normal reply meets here and is sent as ASCII plus CR LF. Characters outside
            ' ASCII are encoded as question marks.
            bytWritePc = System.Text.Encoding.ASCII.GetBytes(strValue + vbCrLf)

            'Q Mode this is done by THE BU_READ sub
            FT_Write(hComPc, bytWritePc, bytWritePc.Length, Written)
        Catch ex As Exception
            ' A failed command still gets an answer, ?? with CR LF, on the same port.
            Dim bytWritePc2() As Byte = System.Text.Encoding.ASCII.GetBytes("??" + vbCrLf)
            Dim Written2 As Integer
            FT_Write(hComPc, bytWritePc2, bytWritePc2.Length, Written2)
        End Try

        ' Cleanup runs after both the normal and the error path, outside the Try. The caller's
        ' command variable (ByRef), the shared receive buffer and the query flag are reset, so the
        ' next command is read from an empty buffer in set mode.
        strCommand = ""
        strReceiveBuffer = ""
        boolQueryMode = False
    End Sub

#End Region

End Class
