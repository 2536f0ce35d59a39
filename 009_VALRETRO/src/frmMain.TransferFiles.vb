Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Transfer Files"

    ''' <summary>
    ''' frmFileTransfer holds the Transfer Files job; it is never shown. Its panes, buttons, drive
    ''' list and drive timer are this form's pnlTransferFiles controls, so its handlers serve them.
    ''' </summary>
    Private TransferFiles As frmFileTransfer

    ''' <summary>
    ''' Opens the Transfer Files panel: on the first visit as the form's Load does (both panes at
    ''' their roots), then each time as its Activated does (drives looked for, drive timer started).
    ''' Its Back button (cmdSystemInfoBack_Click) stops the timer. A copy shows pnlConfiguring.
    ''' </summary>
    Private Sub ShowTransferFiles()
        If TransferFiles Is Nothing Then
            TransferFiles = New frmFileTransfer
            tmrLookForFlashDrive.Interval = TransferFiles.Timer1.Interval
            With TransferFiles
                .ListView1 = ListView1
                .ListView2 = ListView2
                .lblFilePath1 = lblFilePath1
                .lblFilePath2 = lblFilePath2
                .imgDriveSelect2 = imgDriveSelect2
                .lstDriveList2 = lstDriveList2
                .imgDelete1 = imgDelete1
                .imgDelete2 = imgDelete2
                .imgFolderUp1 = imgFolderUp1
                .imgFolderUp2 = imgFolderUp2
                .imgNewFolder1 = imgNewFolder1
                .imgNewFolder2 = imgNewFolder2
                .imgCopy1to2 = imgCopy1to2
                .imgCopy2to1 = imgCopy2to1
                .Timer1 = tmrLookForFlashDrive
                .frmFileTransfer_Load(TransferFiles, EventArgs.Empty)
                ' After Load, which places the form's own copying panel.
                .pnlCopyingFiles = pnlConfiguring
            End With
        End If
        lblConfiguringText1.Text = CopyingFileText
        pnlTransferFiles.Visible = True
        pnlTransferFiles.BringToFront()
        TransferFiles.frmFileTransfer_Activated(TransferFiles, EventArgs.Empty)
    End Sub

#End Region

#Region "Network Info"

    ''' <summary>
    ''' The device's registry holds the first adapter's TCP/IP key and the Ident key, which the
    ''' Network Settings panel opens; on a fresh machine they are laid with DHCP on.
    ''' </summary>
    Private Sub LayNetworkKeys()
        Dim nics As OpenNETCF.Net.NetworkInformation.INetworkInterface()
        nics = OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        If nics.Length = 0 Then Exit Sub
        Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Comm\" & nics(0).Name & "\Parms\TCPIP")
            If regKey.GetValue("EnableDHCP") Is Nothing Then regKey.SetValue("EnableDHCP", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End Using
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Ident").Close()
    End Sub

#End Region

End Class
