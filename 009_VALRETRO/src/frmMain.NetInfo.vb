Imports EvreRex
Imports OpenNETCF.Net.NetworkInformation
Imports OpenNETCF.Net
Imports GARSALIX.Components.PDF4NET
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports EnterpriseDT.Net.Ftp
Imports Newtonsoft
Imports System.Security.Cryptography

Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"


    'Used for Kernel calls, like programatically shutting off device.
    Private Const IOCTRL_HAL_REBOOT As Long = &H101003C
    ' Declared once, in frmMain.vb.
'    Public Declare Function KernelIoControl Lib "coredll" (ByVal dwIoControlCode As Integer, ByVal lpInBuf As String, ByVal nInBufSize As Integer, ByVal lpOutBuf As String, ByVal lnOutBufferSize As Integer, ByVal lpBytesReturned As Integer) As Boolean
    Private Shared ftpConnect As ExFTPConnection

    'Variable to store error status of modules

#End Region

#Region "System /Software Updates"

    Private Sub CheckFtpRevs()
        Dim FtpPath As String
        If FrameInfo.Model = "GMCI" Then
            FtpPath = "Flash_Programming/Flash_Programs/FENMETRO/Seculife_IFpro/"
        Else
            FtpPath = "Flash_Programming/Flash_Programs/MelreVia/IPA-3400"
        End If
        Dim UpdateAvailable As Boolean = False
        Dim files() As String
        Dim files2() As FTPFile

        Try
            ftpConnect = New ExFTPConnection()
            ftpConnect.LicenseOwner = "WELTERIAINC"
            ftpConnect.LicenseKey = "YOUR-LICENSE-KEY"
            ftpConnect.ServerAddress = "ftp.welteria.example"
            ftpConnect.UserName = "anonymous"
            ftpConnect.Password = "mail@not.sent"
            ftpConnect.Connect()
            ftpConnect.ChangeWorkingDirectory(FtpPath)
            files = ftpConnect.GetFiles()
            files2 = ftpConnect.GetFileInfos()
            For Each ftpFileInfo As FTPFile In files2
                If InStr(ftpFileInfo.Name, "IPA-3400-Update") Then
                    UpdateFileName = ftpFileInfo.Name
                    Dim T_File() As String = Split(ftpFileInfo.Name, "_")
                    'First check if there is enough information
                    If UBound(T_File) < 4 Then
                        ShowMessage(CurrentLanguage.strFtpError, CurrentLanguage.strInvalidFilename, MessageBoxType.Ok)
                    Else
                        'Operating system revision
                        Dim OsRev() As String = Split(T_File(2), "-")
                        lblSysUpdatesFtpOs.Text = OsRev(0) & "." & OsRev(1) & "." & OsRev(2)
                        lblSysUpdatesFtpOs.ForeColor = Color.Green
                        Dim CurOsRev() As String = Split(FrameInfo.OsRevision, ".")
                        For q As Integer = 0 To 2
                            If Val(OsRev(q)) > Val(CurOsRev(q)) Then
                                UpdateAvailable = True
                                lblSysUpdatesFtpOs.ForeColor = Color.Red
                                Exit For
                            End If
                            If Val(OsRev(q)) < Val(CurOsRev(q)) Then
                                Exit For
                            End If
                        Next
                        Me.Refresh()
                        System.Threading.Thread.Sleep(200)

                        'Software revision
                        Dim SwRev() As String = Split(T_File(1), "-")
                        lblSysUpdatesFtpSoftware.Text = SwRev(0) & "." & SwRev(1) & "." & SwRev(2) & "." & SwRev(3)
                        lblSysUpdatesFtpSoftware.ForeColor = Color.Green
                        Dim CurSwRev() As String = Split(FrameInfo.SoftwareVersion, ".")
                        For r As Integer = 0 To 2
                            If Val(SwRev(r)) > Val(CurSwRev(r)) Then
                                UpdateAvailable = True
                                lblSysUpdatesFtpSoftware.ForeColor = Color.Red
                                Exit For
                            End If
                            If Val(SwRev(r)) < Val(CurSwRev(r)) Then
                                Exit For
                            End If
                        Next
                        Me.Refresh()
                        System.Threading.Thread.Sleep(200)

                        'Backplane firmware revision
                        Dim BpRev() As String
                        BpRev = Split(T_File(4), ".")
                        Dim NewBpRev As String = "DT7316" & BpRev(0)
                        Dim CurBpRev As String = FrameInfo.BackPlaneFirmwareRevision
                        lblSysUpdatesFtpBackplane.Text = NewBpRev
                        lblSysUpdatesFtpBackplane.ForeColor = Color.Green
                        If NewBpRev > CurBpRev Then
                            UpdateAvailable = True
                            lblSysUpdatesFtpBackplane.ForeColor = Color.Red
                        End If
                        Me.Refresh()
                        System.Threading.Thread.Sleep(200)

                        'Module firmware revision
                        Dim NewModRev As String = "DT7319" & T_File(3)
                        Dim CurModRev As String = FrameInfo.ModuleFirmware
                        lblSysUpdatesFtpModule.Text = NewModRev
                        lblSysUpdatesFtpModule.ForeColor = Color.Green
                        If NewModRev > CurModRev Then
                            UpdateAvailable = True
                            lblSysUpdatesFtpModule.ForeColor = Color.Red
                        End If
                        Me.Refresh()
                        System.Threading.Thread.Sleep(200)
                    End If
                End If

            Next
        Catch ex As Exception
            If ftpConnect.IsConnected Then
                ftpConnect.Close()
            End If
            MsgBox(ex.ToString)
        End Try

        If UpdateAvailable Then
            cmdSysUpdatesUpdate.Visible = True
        End If

    End Sub

    Private Sub cmdSysUpdatesCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdSysUpdatesCancel.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        ' With no file server found, the revision check never made a connection.
        If ftpConnect IsNot Nothing AndAlso ftpConnect.IsConnected Then
            ftpConnect.Close()
        End If

        pnlSysUpdatesFtp.Visible = False
        cmdSysUpdatesBack.Visible = True

    End Sub

    Private Sub cmdSysUpdatesUpdate_Click(sender As System.Object, e As System.EventArgs) Handles cmdSysUpdatesUpdate.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()
        Dim Success As Boolean
        Dim dwBytes As Integer

        If Not ftpConnect.IsConnected Then
            sndError.Play()
            ShowMessage(CurrentLanguage.strFtpUpdate, CurrentLanguage.strFtpErrorMsg, MessageBoxType.Ok)
        Else
            Try
                lblConfiguringText1.Text = CopyingFileText
                pnlConfiguring.Visible = True
                pnlConfiguring.BringToFront()
                Refresh()

                ftpConnect.DownloadFile(SystemUpdateFilePath, Globals.UpdateFileName)
                lblConfiguringText1.Text = ConfiguringTestText
                pnlConfiguring.Visible = False
                Refresh()


                If ShowMessage(CurrentLanguage.strSystemUpdates, CurrentLanguage.strSystemUpdateMsg, MessageBoxType.NowLater) = 0 Then
                    Success = KernelIoControl(IOCTRL_HAL_REBOOT, "", 0, "", 0, dwBytes)
                End If

            Catch ex As Exception
                ShowMessage(CurrentLanguage.strFtpUpdate, CurrentLanguage.strTheFollowingError & " " & vbCrLf & ex.ToString & vbCrLf & CurrentLanguage.strUnableToCompleteFtpUpate, MessageBoxType.Ok)
            End Try
        End If

        If ftpConnect.IsConnected Then
            ftpConnect.Close()
        End If

        pnlSysUpdatesFtp.Visible = False
        cmdSysUpdatesBack.Visible = True
    End Sub

#End Region

#Region "Analysis Results Operations"

#Region "Print Report"
    Private Sub cmdAsResultsPrintReport_Click(sender As System.Object, e As System.EventArgs) Handles cmdAsResultsPrintReport.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.Play()

        If pnlAsResultsPrintSelect.Visible = True Then
            pnlAsResultsPrintSelect.Visible = False
        Else
            pnlAsResultsPrintSelect.Visible = True
        End If

    End Sub

#End Region

#End Region

#Region "Set Idle CHannel"
    Private Sub IdleChannel(ByVal ChannelIndex As Integer)
        'there was an error that rendered the module non-measuring
        If ModuleError(ChannelIndex) Then
            'If the last step is cleaning we need to restart the module to 
            'get out of cleaning.
            'we need to restore high flow and backpressure to valve
            If Channels(ChannelIndex).CurrentSequence(0).StepType = TestType.Cleaning Then
                ModuleWrite(ChannelIndex, "MODE:FLOWHI" & ChrW(13), 100, 50)
                ModuleWrite(ChannelIndex, "CONF:BP 200" & ChrW(13), 100, 50)

            End If
            ModuleWrite(ChannelIndex, "KEY:RESTART" & ChrW(13), 0, 50)

            Exit Sub
        End If
        '>>>>>> Normal idle sequence should go here
        'We need to restore high flow and backpressure to Idle values
        'We also should set the module in auto mode
        'o that when the next test begins it has to send
        'a single key to start
        ModuleWrite(ChannelIndex, "MODE:FLOWHI" & ChrW(13), 100, 50)
        ModuleWrite(ChannelIndex, "CONF:BP 200" & ChrW(13), 100, 50)
        ModuleWrite(ChannelIndex, "KEY:AUTO" & ChrW(13), 100, 50)

        Exit Sub

    End Sub
#End Region

#Region "Network Info"

    Private Sub cmdNetInfoBack_Click(sender As System.Object, e As System.EventArgs) Handles cmdNetInfoBack.Click, cmdNetInfoCancel.Click
        If tmrDebounce.Enabled = True Then Exit Sub
        tmrDebounce.Enabled = True

        sndKeyClick.PlaySync()
        Dim ControlID As Integer = tabMain.SelectedTabIndex
        HidePanels()
    End Sub

    Private Sub ConfigureNetInfoPanel()
        RefreshAdapterInfo()
    End Sub

    Public Sub RefreshAdapterInfo()
        Try
            Dim nic As OpenNETCF.Net.NetworkInformation.INetworkInterface
            Dim nics As OpenNETCF.Net.NetworkInformation.INetworkInterface()
            Dim ipProps As OpenNETCF.Net.NetworkInformation.IPInterfaceProperties
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim DefaultGateway As Object
            Dim StaticGateway As Object
            Dim pa As OpenNETCF.Net.NetworkInformation.PhysicalAddress
            nics = OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            nic = nics(0)
            ipProps = nic.GetIPProperties()
            pa = nic.GetPhysicalAddress()
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Comm\" & nic.Name & "\Parms\TCPIP", True)

            lblNetInfoMacAddress.Text = pa.ToString

            If CInt(regKey.GetValue("EnableDHCP", 1)) = 1 Then
                'Dhcp is enabled here
                cboDhcp.SelectedIndex = 1
                lblNetInfoIpAddress.Text = nic.CurrentIpAddress.ToString
                lblNetInfoSubnetMask.Text = nic.CurrentSubnetMask.ToString
                DefaultGateway = regKey.GetValue("DhcpDefaultGateway", New String() {"0.0.0.0"})
                cmdNetInfoRenew.Visible = True
            Else
                'Dhcp is disabled here
                cboDhcp.SelectedIndex = 0
                lblNetInfoIpAddress.Text = nic.CurrentIpAddress.ToString
                lblNetInfoSubnetMask.Text = nic.CurrentSubnetMask.ToString
                StaticGateway = regKey.GetValue("DefaultGateway", New String() {"0.0.0.0"})
                cmdNetInfoRenew.Visible = False
            End If
            lblNetInfoDefaultGateway.Text = GetDhcpGateway()
            regKey.Close()


            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Ident", True)

            lblNetInfoNetworkName.Text = regKey.GetValue("Name", "VALRETRO")
            regKey.Close()
        Catch ex As Exception
            sndError.Play()
            MsgBox("The following Error Has Ocurred:" & vbCrLf & ex.Message, vbOKOnly, "Gathering Network Information")
            Exit Sub
        End Try
    End Sub

    Private Sub cmdNetInfoRenew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNetInfoRenew.Click
        Dim nic As OpenNETCF.Net.NetworkInformation.INetworkInterface
        Dim nics As OpenNETCF.Net.NetworkInformation.INetworkInterface()

        sndKeyClick.Play()
        nics = OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        nic = nics(0)
        lblNetInfoIpAddress.Text = "0.0.0.0"
        lblNetInfoSubnetMask.Text = "0.0.0.0"
        lblNetInfoDefaultGateway.Text = "0.0.0.0"
        Me.Refresh()
        nic.DhcpRenew()
        RefreshAdapterInfo()

    End Sub

    Private Sub cboDhcp_SelectedItemChanged(sender As System.Object, e As System.EventArgs) Handles cboDhcp.SelectedItemChanged
        If cboDhcp.SelectedIndex = 1 Then
            cmdNetInfoRenew.Visible = True
            lblNetInfoIpAddress.Enabled = False
            lblNetInfoSubnetMask.Enabled = False
            lblNetInfoDefaultGateway.Enabled = False

        Else
            cmdNetInfoRenew.Visible = False
            lblNetInfoIpAddress.Enabled = True
            lblNetInfoSubnetMask.Enabled = True
            lblNetInfoDefaultGateway.Enabled = True
        End If

    End Sub

    Private Sub cmdNetInfoOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdNetInfoOk.Click
        Dim nic As OpenNETCF.Net.NetworkInformation.INetworkInterface
        Dim nics As OpenNETCF.Net.NetworkInformation.INetworkInterface()
        Dim ipProps As OpenNETCF.Net.NetworkInformation.IPInterfaceProperties
        Dim regKey As Microsoft.Win32.RegistryKey
        sndKeyClick.Play()
        nics = OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        nic = nics(0)                                                                   'assume that we will configure the first adapter
        ipProps = nic.GetIPProperties                                                   'not sure if this is necessary, but oh well
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Comm\" & nic.Name & "\Parms\TCPIP", True)   'open the registry to the correct location to configure the adapter

        Try
            If cboDhcp.SelectedIndex = 1 Then
                'if DHCP is selected, then just set DHCP and we are done
                regKey.SetValue("EnableDHCP", 1)
                nic.DhcpRenew()
                RefreshAdapterInfo()
            Else
                'if DHCP is not selected, set a static ip
                Dim TempString(0) As String
                regKey.SetValue("EnableDHCP", 0, Microsoft.Win32.RegistryValueKind.DWord)
                TempString(0) = lblNetInfoIpAddress.Text
                regKey.SetValue("IpAddress", TempString, Microsoft.Win32.RegistryValueKind.MultiString)
                ' Each value gets its own array: Mono's registry keeps the array it is given.
                ReDim TempString(0)
                TempString(0) = lblNetInfoSubnetMask.Text
                regKey.SetValue("SubNetMask", TempString, Microsoft.Win32.RegistryValueKind.MultiString)
                ReDim TempString(0)
                TempString(0) = lblNetInfoDefaultGateway.Text
                regKey.SetValue("DefaultGateway", TempString, Microsoft.Win32.RegistryValueKind.MultiString)
            End If

            regKey.Flush()
            regKey.Close()
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Ident", True)    'open registry to the location to set hostname
            regKey.SetValue("Name", lblNetInfoNetworkName.Text, Microsoft.Win32.RegistryValueKind.String)   'set hostname 
            regKey.Flush()
            regKey.Close()
            ShowMessage(CurrentLanguage.strSetIpConfiguration, CurrentLanguage.strIpConfigChangesMsg, MessageBoxType.Ok)
        Catch ex As Exception
            sndError.Play()
            MsgBox(CurrentLanguage.strErrorSettingIpConfiguration & vbCrLf & CurrentLanguage.strCheckSettingsAndTryAgain, vbOKOnly, CurrentLanguage.strSetIpConfiguration)
            Exit Sub                                                                    'might not bee necessary since we are falling through, but just in case
        End Try

        pnlNetInfo.Visible = False                                                      'make the panel disappear, maybe it's not necessary, but it's cool

    End Sub

    Private Sub lblNetInfoSubnetMask_Click(sender As System.Object, e As System.EventArgs) Handles lblNetInfoDefaultGateway.Click, lblNetInfoSubnetMask.Click, lblNetInfoIpAddress.Click
        Dim TempStr As String
        Dim Title As String
        Dim NumOctets() As String
        Dim RangeGood As Boolean

        sndKeyClick.Play()

        Select Case CType(sender, TransparentControls.TLabel).Name
            Case lblNetInfoIpAddress.Name
                Title = CurrentLanguage.strEnterNewIpAddress
            Case lblNetInfoSubnetMask.Name
                Title = CurrentLanguage.strEnterNewSubnetMask
            Case lblNetInfoDefaultGateway.Name
                Title = CurrentLanguage.strEnterNewDefaultGateway
            Case Else
                Title = "NULL"
        End Select

        TempStr = ShowNumpad(Title, 1, NumPadType.WithDecimal, False, 0, True)
        If TempStr = "" Then Exit Sub

        NumOctets = Split(TempStr, ".")
        RangeGood = True
        If UBound(NumOctets) = 3 Then
            For i = 0 To UBound(NumOctets)
                If IsNumeric(NumOctets(i)) Then
                    If CInt(NumOctets(i)) < 0 Or CInt(NumOctets(i)) > 255 Then
                        RangeGood = False
                        Exit For
                    End If
                Else
                    RangeGood = False
                    Exit For
                End If
            Next
        Else
            RangeGood = False
        End If

        If RangeGood Then
            CType(sender, TransparentControls.TLabel).Text = TempStr
        Else
            sndError.Play()
            ShowMessage("", CurrentLanguage.strEntryDoesNotAppearToBeAValidIpAddress & vbCrLf & vbCrLf & CurrentLanguage.strUseTheIpv4Format, MessageBoxType.Ok)
        End If
    End Sub

    Private Sub lblNetInfoNetworkName_Click(sender As System.Object, e As System.EventArgs) Handles lblNetInfoNetworkName.Click
        Dim TempString As String
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim Success As Boolean
        Dim dwBytes As Integer

        Me.Focus()
        sndKeyClick.Play()

        TempString = ShowKeyboard(CurrentLanguage.strEnterDeviceNetworkName, lblNetInfoNetworkName.Text, False)
        If TempString <> "" Then
            CType(sender, TransparentControls.TLabel).Text = TempString 'lblNetInfoNetworkName.Text = TempString
            If InStr(CType(sender, TransparentControls.TLabel).Text, " ") > 0 Then
                sndError.Play()
                MsgBox(CurrentLanguage.strNetworkNameCannotContainSpaces, vbOKOnly, CurrentLanguage.strChangeNetworkName)
                CType(sender, TransparentControls.TLabel).Text = Replace(CType(sender, TransparentControls.TLabel).Text, " ", "")
            End If
            sndQuestion.Play()
            If ShowMessage(CurrentLanguage.strRenameSystem, CurrentLanguage.strRebootMsg, MessageBoxType.YesNo) = 0 Then
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Ident", True)
                regKey.SetValue("Name", lblNetInfoNetworkName.Text, Microsoft.Win32.RegistryValueKind.String)
                regKey.Flush()
                Success = KernelIoControl(IOCTRL_HAL_REBOOT, "", 0, "", 0, dwBytes)
            End If
        Else
            sndKeyClick.Play()
        End If
    End Sub

#End Region

#Region "Message Text Formatting"

    Private Function ResizeStringMsgBox(ByVal InputString As String, ByVal MaxWidth As Integer, ByVal PrintFont As Font) As String
        Dim bmp As Bitmap
        Dim gfx As System.Drawing.Graphics
        Dim OutputString As String = ""
        InputString = Replace(InputString, vbCrLf, " " & vbCrLf)
        Dim TextSize As SizeF
        Dim Words() As String
        Dim TestString As String = ""
        Words = Split(InputString, " ")
        bmp = New Bitmap(600, 280)
        gfx = System.Drawing.Graphics.FromImage(bmp)
        For Each Word As String In Words
            TestString &= Word
            TextSize = gfx.MeasureString(TestString, PrintFont)
            If TextSize.Width > MaxWidth - 10 Then
                OutputString = OutputString & vbCrLf & Word & " "
            Else
                OutputString = OutputString & Word & " "
            End If
            TestString = OutputString
        Next
        gfx.Dispose()
        bmp.Dispose()
        Return OutputString
    End Function

#End Region

End Class
