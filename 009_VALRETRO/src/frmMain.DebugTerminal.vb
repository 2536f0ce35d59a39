Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mono's SerialPort never raises DataReceived, so while the debug terminal is on, the read
    ''' timer hands a reply waiting on the chosen port to Module_DataReceived, as the event would.
    ''' </summary>
    Private Sub tmrReadData_PollTerminal(ByVal sender As Object, ByVal e As EventArgs) Handles tmrReadData.Tick
        If Not chkDebugTerminal.Checked OrElse cboComPort.SelectedIndex = -1 Then Exit Sub
        If ComPorts(cboComPort.SelectedIndex).IsOpen AndAlso ComPorts(cboComPort.SelectedIndex).BytesToRead > 0 Then
            Module_DataReceived(ComPorts(cboComPort.SelectedIndex), Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The device's registry holds the network security policy that System Maintenance switches
    ''' (saved network passwords not allowed) and the store of saved credentials it clears; on a
    ''' fresh machine they are laid.
    ''' </summary>
    Private Sub LaySecurityKeys()
        Using regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("Comm\Security")
            If regKey.GetValue("DisallowSavedNetworkPasswords") Is Nothing Then regKey.SetValue("DisallowSavedNetworkPasswords", 1, RegistryValueKind.DWord)
        End Using
        Registry.LocalMachine.CreateSubKey("Comm\Security\CredMan\Creds").Close()
    End Sub

End Class
