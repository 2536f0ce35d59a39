' Handles taps on the system maintenance touch list and provides a dialog helper for durations. A
' shared debounce timer drops repeated taps, and the tapped row is copied into the form's Index
' field before the list is cleared. Depending on the row, the code sends a serial-number command
' through ModuleWrite, saves a new access code, shows the debug panel, flips a registry security
' flag and rebuilds the list, or deletes stored network credentials. SetTestDuration splits a
' duration in seconds across the fDuration dialog and returns the edited value.
Imports System.Windows.Forms
Imports System.Threading
Imports System.IO.Ports
Imports System.Drawing

Imports GARSALIX.Components.PDF4NET
Imports GARSALIX.Components.PDF4NET.Graphics
Imports GARSALIX.Components.PDF4NET.Graphics.Fonts
Imports GARSALIX.Components.PDF4NET.PDFFile
Imports GARSALIX.Components.PDF4NET.Operators.PageDescriptions.Special
Imports System.Drawing.Printing
Imports System.Data
Imports OpenNETCF.Net.NetworkInformation
Imports OpenNETCF.Net
Imports EvreRex.Common
Imports EvreRex.TouchList
Imports EvreRex.MessageBox.MessageBox
Imports EvreRex.ToolBar
Imports Microsoft.Win32

Imports VALRETRO.Globals
Imports VALRETRO.SharedFunctions
Imports VALRETRO.frmMain
Imports VALRETRO.LanguagePack
Imports EvreRex.Common.StringFunctions
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' This is the Win32 handle value of the predefined HKEY_LOCAL_MACHINE root key.
    ''' </summary>
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002

#End Region

#Region "System Maintenance"
    Private Sub lstSystemMaintenance_SelectedIndexChanged(ByVal sender As Object, ByVal args As SelectedIndexChangedEventArgs) Handles lstSystemMaintenance.SelectedIndexChanged

        ' A tap that comes while the debounce timer is enabled is thrown away. Its selection is
        ' cleared, so no row stays highlighted.
        If tmrDebounce.Enabled = True Then
            lstSystemMaintenance.SelectedIndex = -1
            Exit Sub
        Else
            tmrDebounce.Enabled = True
        End If

        sndKeyClick.Play()
        ' The row is read before the selection is cleared. Setting SelectedIndex to -1 lets the
        ' same row be tapped again.
        Index = lstSystemMaintenance.SelectedIndex
        lstSystemMaintenance.SelectedIndex = -1


        Select Case Index

            Case 0  'Change Serial Number

                Dim kb As String
                Dim tb As String

                kb = ShowNumpad(CurrentLanguage.strEnterNewSerialNumber, 9999, NumPadType.ZeroOnly, False, 0, False)

                ' An empty string from the numpad means nothing was entered, so no command is
                ' sent.
                If kb = "" Then Exit Select

                ' Sends the text "cal:sn", the entered number and CRLF.
                tb = ModuleWrite(4, "cal:sn " & kb & vbCrLf, 0, 50)

            Case 1  'Change Access Code

                Dim kbAC As String

                kbAC = ShowNumpad(CurrentLanguage.strEnterNewAccessCode, 9999, NumPadType.ZeroOnly, False, 0, False)

                If kbAC = "" Then Exit Select

                ' The new code is kept in memory for this session and also written to the
                ' registry, so it is still there after a restart.
                AccessCode = kbAC

                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SyraLor", "AccessCode", AccessCode)

            Case 2  'Show the communications debug panel
                pnlDebugCommunications.Visible = True
                pnlDebugCommunications.BringToFront()

            Case 3  'PPC Security - DisallowSavedNetworkPasswords
                Dim regKeyValue As String
                regKeyValue = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Comm\Security", "DisallowSavedNetworkPasswords", Nothing))

                ' Only "0" and "1" are flipped. Any other value is left as it is.
                Select Case regKeyValue
                    Case "0"
                        regKeyValue = "1"
                    Case "1"
                        regKeyValue = "0"
                End Select

                Registry.SetValue("HKEY_LOCAL_MACHINE\Comm\Security", "DisallowSavedNetworkPasswords", regKeyValue)

                ' Rebuilds the rows and reloads the list so it shows the new flag value.
                Build_m_SystemMaintenance()
                ReCreateTouchListRows_SystemMaintenance()
                lstSystemMaintenance.ReloadData()

            Case 4 ' Clear Credentials
                Try

                    Dim key As RegistryKey = Registry.LocalMachine
                    Dim acct As RegistryKey = key.OpenSubKey("Comm\Security\CredMan\Creds", True)
                    Dim cred_name() As String
                    cred_name = acct.GetSubKeyNames
                    Dim i As Integer
                    ' Each named credential subkey is deleted in turn. Any exception, including
                    ' one from a subkey that has children, stops the loop and is shown in a
                    ' message box.
                    For i = 0 To UBound(cred_name)
                        Registry.LocalMachine.DeleteSubKey("Comm\Security\CredMan\Creds\" & cred_name(i))
                    Next

                    ShowMessage("", CurrentLanguage.strNetworkCredsCleared, MessageBoxType.Ok)

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try


        End Select

    End Sub
#End Region


#Region "Private Functions"
    ''' <summary>
    ''' Splits OldDuration into parts. For example, 3725 seconds gives 3725\3600 = 1 hour and a
    ''' remainder of 125 seconds, which is 2 minutes and 5 seconds. On OK the dialog's Result is
    ''' returned. On Cancel the old value is returned. Any other dialog result returns 0.
    ''' </summary>
    Private Function SetTestDuration(ByVal OldDuration As Integer, ByVal Title As String) As Integer
        Dim vDur As Integer
        Dim Hrs As Integer
        Dim Mins As Integer
        Dim Secs As Integer

        Hrs = OldDuration \ 3600
        Mins = (OldDuration Mod 3600) \ 60
        Secs = ((OldDuration Mod 3600) Mod 60)


        fDuration.Location = New Point(0, 0)

        fDuration.Hours = Hrs
        fDuration.Minutes = Mins
        fDuration.Seconds = Secs

        fDuration.lblTitle.Text = Title


        fDuration.ShowDialog()

        If fDuration.DialogResult = DialogResult.OK Then

            vDur = fDuration.Result

        End If
        If fDuration.DialogResult = Windows.Forms.DialogResult.Cancel Then

            vDur = OldDuration

        End If


        Return vDur
    End Function
#End Region

#Region "Test Properties"

#End Region


End Class
