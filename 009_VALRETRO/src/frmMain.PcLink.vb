Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "PC link"

    ''' <summary>
    ''' Opens the PC remote-control link (the first FTDI device) and starts its poll. Without the
    ''' device the link stays closed and the instrument runs on its own.
    ''' </summary>
    Private Sub OpenPcLink()
        If FT_Open(0, hComPc) <> FT_STATUS.FT_OK Then Exit Sub
        tmrCmd.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads what the PC has sent and gathers it in strReceiveBuffer. Each line (ended by CR or
    ''' LF) is one command; a command ending in "?" is a query, answered in query mode without
    ''' its "?". ProcessRemoteCommand replies and empties the buffer. The poll rests while a
    ''' command runs, as a command may show a dialog.
    ''' </summary>
    Private Sub tmrCmd_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCmd.Tick
        Dim RxBytes As Integer
        Dim BytesRead As Integer

        If FT_GetQueueStatus(hComPc, RxBytes) <> FT_STATUS.FT_OK OrElse RxBytes = 0 Then Exit Sub
        Dim bytReadPc(RxBytes - 1) As Byte
        FT_Read(hComPc, bytReadPc, RxBytes, BytesRead)

        tmrCmd.Enabled = False
        For Each Character As Char In System.Text.Encoding.ASCII.GetString(bytReadPc, 0, BytesRead)
            If Character = vbCr OrElse Character = vbLf Then
                If strReceiveBuffer <> "" Then
                    boolQueryMode = strReceiveBuffer.EndsWith("?")
                    If boolQueryMode Then strReceiveBuffer = strReceiveBuffer.Remove(strReceiveBuffer.Length - 1)
                    ProcessRemoteCommand(strReceiveBuffer)
                End If
            Else
                strReceiveBuffer &= Character
            End If
        Next
        tmrCmd.Enabled = True
    End Sub

#End Region

End Class
