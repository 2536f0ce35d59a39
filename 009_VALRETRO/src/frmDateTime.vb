' Lets the user set the device's local date and time and choose the date order and a 12- or
' 24-hour display, with a click sound on changes gated by frmMain's debounce timer. Load fills
' fixed lists for days, years, hours and minutes, binds them, and then GetDateTimeInfo loads the
' selections from the current clock and frmMain's FrameProfile. The month and year handlers rebind
' the day list so its length fits the chosen month. OK writes the chosen formats into the profile,
' builds a date-time string from the selected indices and sets the clock from it, while Cancel
' changes nothing. Translate must run before Load, because Load binds whichever month and
' hour-format lists the fields hold at that moment, and Translate replaces them with new lists.
Imports OpenNETCF.WindowsCE

Public Class frmDateTime

#Region " Declarations "
    ''' <summary>
    ''' m_Month and m_HourFormat stay empty until Translate fills them. The other lists are filled
    ''' in Load.
    ''' </summary>
    Private m_Month As New List(Of String)
    ''' <summary>
    ''' There is one day list for each month length. cboDay is pointed at one of them rather than
    ''' having its items rebuilt.
    ''' </summary>
    Private m_Day28 As New List(Of String)
    Private m_Day29 As New List(Of String)
    Private m_Day30 As New List(Of String)
    Private m_Day31 As New List(Of String)
    Private m_Year As New List(Of String)
    Private m_DateFormat As New List(Of String)
    Private m_Hours12 As New List(Of String)
    Private m_Hours24 As New List(Of String)
    Private m_Minutes As New List(Of String)
    Private m_AmPm As New List(Of String)
    Private m_HourFormat As New List(Of String)

    ''' <summary>
    ''' When True, OK shows a message that a power reset is needed. GetDateTimeInfo clears it each
    ''' time the controls are reloaded from the clock.
    ''' </summary>
    Private TimeZoneChanged As Boolean = False
#End Region

    Private Sub frmDateTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_AmPm.Add("AM")
        m_AmPm.Add("PM")

        m_DateFormat.Add("MM/DD/YYYY")
        m_DateFormat.Add("DD/MM/YYYY")

        Dim i As Integer

        ' The integers are converted to text as they are added to these string lists, so days read
        ' "1", not "01".
        For i = 1 To 28
            m_Day28.Add(i)
        Next
        For i = 1 To 29
            m_Day29.Add(i)
        Next
        For i = 1 To 30
            m_Day30.Add(i)
        Next
        For i = 1 To 31
            m_Day31.Add(i)
        Next
        ' Index = year - 2000. GetDateTimeInfo, cmdOk and the leap-year test all rely on this
        ' offset.
        For i = 0 To 99
            m_Year.Add(2000 + i)
        Next
        For i = 1 To 12
            m_Hours12.Add(i)
        Next
        For i = 0 To 23
            m_Hours24.Add(i)
        Next
        For i = 0 To 59
            ' Minutes are zero-padded ("05"), and because the list starts at "00", the index
            ' equals the minute.
            m_Minutes.Add(Format(i, "00"))
        Next

        ' cboDay and cboHours are not bound here. The month and year handlers bind cboDay, and
        ' GetDateTimeInfo binds cboHours.
        cboMonth.DataSource = m_Month
        cboYear.DataSource = m_Year
        cboDateFormat.DataSource = m_DateFormat
        cboMinutes.DataSource = m_Minutes
        cboAmPm.DataSource = m_AmPm
        cboHourFormat.DataSource = m_HourFormat

        Dim fnt As New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)

        cboMonth.Font = fnt : cboMonth.FontInList = fnt
        cboDay.Font = fnt : cboDay.FontInList = fnt
        cboYear.Font = fnt : cboYear.FontInList = fnt
        cboHours.Font = fnt : cboHours.FontInList = fnt
        cboMinutes.Font = fnt : cboMinutes.FontInList = fnt
        cboAmPm.Font = fnt : cboAmPm.FontInList = fnt
        cboDateFormat.Font = fnt : cboDateFormat.FontInList = fnt
        cboHourFormat.Font = fnt : cboHourFormat.FontInList = fnt

        cboMonth.MaxHeight = 300
        cboDay.MaxHeight = 300
        cboYear.MaxHeight = 300
        cboHours.MaxHeight = 300
        cboMinutes.MaxHeight = 300

        cboDay.ScrollBarWidth = 10

        ' Initialize custom TimeZoneInformation
        Dim objCurrentTimeZone As New TimeZoneInformation
        Dim objTimeZoneCollection As New TimeZoneCollection
        ' Fill the Time Zone Collection
        objTimeZoneCollection.Initialize()

        ' Runs after the lists are bound, so every index it sets refers to a populated list.
        GetDateTimeInfo()
        Me.Focus()

        frmMain.ConfigureBC(Me)
    End Sub

    Private Sub cboMonth_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMonth.SelectedItemChanged
        ' The click plays only when the debounce timer is idle. Starting the timer suppresses
        ' further clicks until it is disabled again.
        If frmMain.tmrDebounce.Enabled = False Then
            frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
        End If

        ' Indices are zero-based from January. The 31-day months are Jan, Mar, May, Jul, Aug, Oct
        ' and Dec, and the 30-day months are Apr, Jun, Sep and Nov.
        Select Case cboMonth.SelectedIndex
            Case 0, 2, 4, 6, 7, 9, 11
                cboDay.DataSource = m_Day31
            Case 3, 5, 8, 10
                cboDay.DataSource = m_Day30
            Case 1
                ' The year index is year - 2000, so 2024 gives index 24, and 24 Mod 4 = 0 selects
                ' 29 days. Over 2000 to 2099 this matches the calendar's leap years, 2000
                ' included.
                If cboYear.SelectedIndex Mod 4 = 0 Then
                    cboDay.DataSource = m_Day29
                Else
                    cboDay.DataSource = m_Day28
                End If
        End Select
    End Sub

    Private Sub cboYear_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYear.SelectedItemChanged
        ' While the debounce timer runs, only the click sound is skipped. The February day list
        ' is still swapped.
        If frmMain.tmrDebounce.Enabled = False Then
            frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
        End If

        ' Only February's day list depends on the year. For any other month the current list is
        ' left bound.
        If cboYear.SelectedIndex Mod 4 = 0 Then
            If cboMonth.SelectedIndex = 1 Then
                cboDay.DataSource = m_Day29
            End If
        Else
            If cboMonth.SelectedIndex = 1 Then
                cboDay.DataSource = m_Day28
            End If
        End If
    End Sub

    Public Sub GetDateTimeInfo()
        Dim dtm As DateTime = DateTimeHelper.LocalTime

        ' Year and month are set before day so that their handlers have already bound a day list
        ' of the right length. Each index is the value minus its list's first entry. The year must
        ' lie in 2000 to 2099.
        cboYear.SelectedIndex = dtm.Year - 2000
        cboMonth.SelectedIndex = dtm.Month - 1
        cboDay.SelectedIndex = dtm.Day - 1

        ' With MM/DD the month sits at the left (21) and the day at 215. With DD/MM the day moves
        ' to 21 and the month's right edge is placed at 285.
        If frmMain.FrameProfile.DateFormat = VALRETRO.FrameProfile.DateFormatType.MMDDYYYY Then
            cboDateFormat.SelectedIndex = 0
            cboMonth.Left = 21
            cboDay.Left = 215
        Else
            cboDateFormat.SelectedIndex = 1
            cboMonth.Left = 285 - cboMonth.Width
            cboDay.Left = 21
        End If

        Select Case frmMain.FrameProfile.HoursDisplay
            Case VALRETRO.FrameProfile.HoursDisplayType.Twelve
                cboHours.DataSource = m_Hours12
                ' For example, 15:00 gives index 2 ("3") with PM, 0:00 gives index 11 ("12") with
                ' AM, 12:00 gives index 11 with PM, and 9:00 gives index 8 with AM.
                If dtm.Hour > 12 Then
                    cboHours.SelectedIndex = (dtm.Hour - 12) - 1
                    cboAmPm.SelectedIndex = 1
                Else
                    If dtm.Hour = 0 Then
                        cboHours.SelectedIndex = 11
                        cboAmPm.SelectedIndex = 0
                    Else
                        cboHours.SelectedIndex = (dtm.Hour) - 1
                        If dtm.Hour = 12 Then
                            cboAmPm.SelectedIndex = 1
                        Else
                            cboAmPm.SelectedIndex = 0
                        End If
                    End If
                End If

            Case VALRETRO.FrameProfile.HoursDisplayType.Twentyfour
                cboHours.DataSource = m_Hours24
                ' The 24-hour list starts at 0, so the index is the hour itself.
                cboHours.SelectedIndex = dtm.Hour

        End Select

        cboMinutes.SelectedIndex = dtm.Minute

        Select Case frmMain.FrameProfile.HoursDisplay
            Case VALRETRO.FrameProfile.HoursDisplayType.Twelve
                ' Index 0 is 12-hour and 1 is 24-hour, matching the order in which Translate fills
                ' m_HourFormat.
                cboHourFormat.SelectedIndex = 0
            Case VALRETRO.FrameProfile.HoursDisplayType.Twentyfour
                cboHourFormat.SelectedIndex = 1
        End Select

        TimeZoneChanged = False
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        sndKeyClick.Play()
        Dim dtm As String
        Dim tm As String

        Dim dtmFormat As String = "mm/d/yyyy"
        Dim tmFormat As String = "h:mm tt"

        Select Case cboDateFormat.SelectedIndex
            Case 0
                ' The profile's formats change only here, when OK is pressed, and not while the
                ' combo boxes are being moved.
                frmMain.FrameProfile.DateFormat = VALRETRO.FrameProfile.DateFormatType.MMDDYYYY
                dtmFormat = "M/d/yyyy"
            Case 1
                frmMain.FrameProfile.DateFormat = VALRETRO.FrameProfile.DateFormatType.DDMMYYYY
                dtmFormat = "d/M/yyyy"
        End Select

        Select Case cboHourFormat.SelectedIndex
            Case 0
                frmMain.FrameProfile.HoursDisplay = VALRETRO.FrameProfile.HoursDisplayType.Twelve
                tmFormat = "h:mm tt"
            Case 1
                frmMain.FrameProfile.HoursDisplay = VALRETRO.FrameProfile.HoursDisplayType.Twentyfour
                tmFormat = "HH:mm"
        End Select

        ' The time pattern comes first, for example "HH:mm d/M/yyyy" or "h:mm tt M/d/yyyy".
        frmMain.FrameProfile.DateTimeFormat = tmFormat & " " & dtmFormat

        ' The string is always month/day/year, whatever the display order, because it is parsed
        ' with the invariant culture. For example, indices 2, 4 and 25 give "3/5/2025".
        dtm = (cboMonth.SelectedIndex + 1) & "/" & (cboDay.SelectedIndex + 1) & "/" & (cboYear.SelectedIndex + 2000)

        tm = ""
        Select Case cboHourFormat.SelectedIndex
            Case 0 '12hour
                ' The minutes come from the index, so they are not padded. Hour index 2, minute
                ' index 5 and PM give "3:5 PM".
                tm = (cboHours.SelectedIndex + 1) & ":" & cboMinutes.SelectedIndex & " " & m_AmPm(cboAmPm.SelectedIndex)
            Case 1 '24hour
                ' In 24-hour mode the hour index is the hour, so index 13 and minute 7 give
                ' "13:7".
                tm = cboHours.SelectedIndex & ":" & cboMinutes.SelectedIndex
        End Select

        ' The system clock is set only from the parsed selection. No other field of the current
        ' time is kept.
        DateTimeHelper.LocalTime = DateTime.Parse(dtm & " " & tm, System.Globalization.CultureInfo.InvariantCulture)
        If TimeZoneChanged Then
            frmMain.ShowMessage("Time Zone Changed", "Time Zone Change will require the power to be reset in order to take effect.", VALRETRO.frmMain.MessageBoxType.Ok)
        End If
        ' The caller distinguishes OK from Cancel through DialogResult. Hiding leaves the controls
        ' as they were for the next showing.
        MyBase.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cboDateFormat_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateFormat.SelectedItemChanged
        ' Unlike the month and year handlers, this one skips the whole handler while the timer
        ' runs, so the controls are not moved in that case.
        If frmMain.tmrDebounce.Enabled = True Then
            Return
        End If
        frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()

        Select Case cboDateFormat.SelectedIndex
            Case 0
                cboMonth.Left = 21
                cboDay.Left = 215
            Case 1
                cboMonth.Left = 285 - cboMonth.Width
                cboDay.Left = 21
        End Select
    End Sub

    Private Sub cboHourFormat_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHourFormat.SelectedItemChanged
        If frmMain.tmrDebounce.Enabled = False Then
            frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
        End If

        ' The hour comes from the current clock and not from cboHours, so switching the format
        ' resets the hour to the clock's hour.
        Dim dtm As DateTime = DateTimeHelper.LocalTime

        Select Case cboHourFormat.SelectedIndex
            Case 0
                ' AM/PM is shown only in 12-hour mode, and cmdOk reads it only in that mode.
                cboAmPm.Visible = True
                cboHours.DataSource = m_Hours12
                If dtm.Hour > 12 Then
                    cboHours.SelectedIndex = (dtm.Hour - 12) - 1
                    cboAmPm.SelectedIndex = 1
                Else
                    If dtm.Hour = 0 Then
                        cboHours.SelectedIndex = 11
                        cboAmPm.SelectedIndex = 0
                    Else
                        cboHours.SelectedIndex = (dtm.Hour) - 1
                        If dtm.Hour = 12 Then
                            cboAmPm.SelectedIndex = 1
                        Else
                            cboAmPm.SelectedIndex = 0
                        End If
                    End If
                End If
            Case 1
                cboAmPm.Visible = False
                cboHours.DataSource = m_Hours24
                cboHours.SelectedIndex = dtm.Hour
        End Select

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        sndKeyClick.Play()
        ' Neither the clock nor the profile is touched. The caller sees Cancel.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub cboAmPm_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAmPm.SelectedItemChanged
        ' The day, hour, minute and AM/PM handlers only play the click. Their values are read from
        ' the indices when OK is pressed.
        If frmMain.tmrDebounce.Enabled = True Then
            Return
        End If
        frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
    End Sub

    Private Sub cboDay_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDay.SelectedItemChanged
        If frmMain.tmrDebounce.Enabled = True Then
            Return
        End If
        frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
    End Sub

    Private Sub cboHours_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHours.SelectedItemChanged
        If frmMain.tmrDebounce.Enabled = True Then
            Return
        End If
        frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
    End Sub

    Private Sub cboMinutes_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMinutes.SelectedItemChanged
        If frmMain.tmrDebounce.Enabled = True Then
            Return
        End If
        frmMain.tmrDebounce.Enabled = True : sndKeyClick.Play()
    End Sub

    ''' <summary>
    ''' Fills the title, the button captions, the month names and the hour-format labels from
    ''' CurrentLanguage.
    ''' </summary>
    Public Sub Translate()
        lblTitle.Text = CurrentLanguage.strEnterTimeAndDate
        ' This creates a new list instead of clearing the old one. A combo box already bound to
        ' the old list keeps showing it.
        m_Month = New List(Of String)
        m_Month.Add(CurrentLanguage.strJanuary)
        m_Month.Add(CurrentLanguage.strFebruary)
        m_Month.Add(CurrentLanguage.strMarch)
        m_Month.Add(CurrentLanguage.strApril)
        m_Month.Add(CurrentLanguage.strMay)
        m_Month.Add(CurrentLanguage.strJune)
        m_Month.Add(CurrentLanguage.strJuly)
        m_Month.Add(CurrentLanguage.strAugust)
        m_Month.Add(CurrentLanguage.strSeptember)
        m_Month.Add(CurrentLanguage.strOctober)
        m_Month.Add(CurrentLanguage.strNovember)
        m_Month.Add(CurrentLanguage.strDecember)

        cmdOk.Text = CurrentLanguage.strOk
        cmdCancel.Text = CurrentLanguage.strCancel

        m_HourFormat = New List(Of String)
        m_HourFormat.Add(CurrentLanguage.str12Hour)
        m_HourFormat.Add(CurrentLanguage.str24Hour)

    End Sub
End Class
