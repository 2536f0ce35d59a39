' A two-pane file manager form in which each ListView browses a folder formed by a pane's root
' path plus the relative path held in its label, with buttons to delete, create a folder, go up,
' or copy between panes. Each pane's state lives in shared variables ending in 1 or 2 (RootPath,
' StartPath, FilePath, FullFilename, SortByName), and every change to a path label is followed by
' UpdateFileList so the list matches the label. List items are told apart by ImageIndex: 0 is a
' folder and 2 is a file. Activation scans the filesystem root for extra storage folders, and a
' timer repeats that scan until the form is deactivated. At the top level of the internal root,
' only three folders are shown and writing there is refused.
Imports EvreRex

Public Class frmFileTransfer

    ''' <summary>
    ''' Rebuilds FilePath1/2 from the root plus the start path with a trailing backslash. For
    ''' example, a root of "\X" and a start path of "\Data" give "\X\Data\". The timer enabled here
    ''' keeps the drive list current until Deactivate stops it.
    ''' </summary>
    Friend Sub frmFileTransfer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LookForFlashDrive()
        Timer1.Enabled = True
        FilePath1 = RootPath1 & StartPath1 & "\"
        FilePath2 = RootPath2 & StartPath2 & "\"
    End Sub

    ''' <summary>
    ''' Both path labels are cleared before listing, so each pane first shows the top of its root
    ''' folder.
    ''' </summary>
    Friend Sub frmFileTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Size = New Size(800, 480)
        pnlCopyingFiles.Location = New Point(100, 110)
        pnlCopyingFiles.Visible = False
        lblCopyingFiles.Text = CurrentLanguage.strCopyingFile
        lblPleaseWait.Text = CurrentLanguage.strPleaseWait

        lblFilePath1.Text = ""
        lblFilePath2.Text = ""
        imgDriveSelect2.Text = "C:"
        lstDriveList2.Visible = False
        ListView1.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
        ListView2.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
        UpdateFileList(ListView1)
        UpdateFileList(ListView2)
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Fills one pane: folders first, sorted by DirectoryComparer, then files sorted by name or by
    ''' date according to that pane's SortByName flag. The pane is chosen by comparing control
    ''' names, and the root and relative path are read from the matching shared variables and label.
    ''' Any error while reading folders shows a message and stops before the files are listed.
    ''' </summary>
    Public Sub UpdateFileList(ByVal ActiveFileList As Object)
        Dim lvi As New ListViewItem
        Dim files() As System.IO.FileInfo
        Dim folders() As System.IO.DirectoryInfo
        Dim dir As System.IO.DirectoryInfo
        Dim fi As System.IO.FileInfo
        Dim comparer As New frmLoadSave_v3.NameComparer
        Dim dirComparer As New frmLoadSave_v3.DirectoryComparer
        Dim FolderPath As System.IO.DirectoryInfo
        Dim RootPath As String
        Dim FilePath As String
        Dim SortByName As Boolean

        ' Clear removes the columns as well as the items, so both columns are added again on every
        ' refresh.
        CType(ActiveFileList, ListView).Clear()
        CType(ActiveFileList, ListView).Columns.Add(CurrentLanguage.strName, 230, HorizontalAlignment.Left)
        CType(ActiveFileList, ListView).Columns.Add(CurrentLanguage.strDateModified, 95, HorizontalAlignment.Right)

        Select Case CType(ActiveFileList, ListView).Name
            Case ListView1.Name
                FolderPath = New System.IO.DirectoryInfo(RootPath1 & lblFilePath1.Text)
                RootPath = RootPath1
                FilePath = lblFilePath1.Text
                SortByName = SortByName1
            Case ListView2.Name
                FolderPath = New System.IO.DirectoryInfo(RootPath2 & lblFilePath2.Text)
                RootPath = RootPath2
                FilePath = lblFilePath2.Text
                SortByName = SortByName2
        End Select

        Try
            folders = FolderPath.GetDirectories
            Array.Sort(folders, dirComparer)
            ' At the top of the internal root, only the Configuration, Data and Update folders are
            ' listed, and no other folders are shown.
            If RootPath = "\Hard Disk\IPA-3400" And FilePath = "" Then
                For Each dir In folders
                    lvi = New ListViewItem(New String() {dir.Name, ""})
                    If lvi.Text = "Configuration" Or lvi.Text = "Data" Or lvi.Text = "Update" Then
                        lvi.ImageIndex = 0
                        CType(ActiveFileList, ListView).Items.Add(lvi)
                    End If
                Next
            Else
                For Each dir In folders
                    lvi = New ListViewItem(New String() {dir.Name, ""})
                    lvi.ImageIndex = 0
                    CType(ActiveFileList, ListView).Items.Add(lvi)
                Next
            End If
        Catch DirNotFound As System.IO.DirectoryNotFoundException
            frmMain.ShowMessage(CurrentLanguage.strUnableToFindFolder, CurrentLanguage.strFileLocationError, frmMain.MessageBoxType.Ok)
            Exit Sub
        Catch ex As Exception
            frmMain.ShowMessage("", ex.ToString, frmMain.MessageBoxType.Ok)
            Exit Sub
        End Try

        ' Files are never listed at the top of the internal root, matching the refusal to create
        ' or copy anything there.
        If RootPath = "\Hard Disk\IPA-3400" And FilePath = "" Then
            Exit Sub
        End If

        Try
            files = FolderPath.GetFiles("*")

            If SortByName = True Then
                Array.Sort(files, comparer)
            Else
                Dim DateComparer As New frmLoadSave_v3.DateComparer
                Array.Sort(files, DateComparer)
            End If

            For Each fi In files
                ' The date column uses a 12-hour clock with an AM/PM marker, which is why
                ' DateComparer sorts on the FileInfo and not on this text.
                lvi = New ListViewItem(New String() {fi.Name, Format(fi.LastWriteTime, "MM/dd/yyyy hh:mm tt")})
                lvi.ImageIndex = 2
                CType(ActiveFileList, ListView).Items.Add(lvi)
            Next
        Catch ex As Exception
            frmMain.ShowMessage("", ex.ToString, frmMain.MessageBoxType.Ok)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the second pane's drive list. "C:" is always first, and D: to G: are added for each
    ''' "Hard Disk2" to "Hard Disk5" folder found at the filesystem root, in the order they are
    ''' enumerated. The drive button is enabled only when at least one of those folders exists.
    ''' </summary>
    Private Sub LookForFlashDrive()
        Dim FoundFlash As Boolean = False
        Dim RootDir As New System.IO.DirectoryInfo("\")
        Dim dir As System.IO.DirectoryInfo

        Try
            lstDriveList2.Items.Clear()
            lstDriveList2.Items.Add("C:")
            For Each dir In RootDir.GetDirectories
                Select Case dir.Name
                    Case "Hard Disk2"
                        FoundFlash = True
                        lstDriveList2.Items.Add("D:")
                    Case "Hard Disk3"
                        FoundFlash = True
                        lstDriveList2.Items.Add("E:")
                    Case "Hard Disk4"
                        FoundFlash = True
                        lstDriveList2.Items.Add("F:")
                    Case "Hard Disk5"
                        FoundFlash = True
                        lstDriveList2.Items.Add("G:")
                End Select
            Next
        Catch ex As Exception
            frmMain.ShowMessage(CurrentLanguage.strError, ex.ToString, frmMain.MessageBoxType.Ok)
        End Try

        ' Each entry is 32 pixels tall plus a 2-pixel border, so with C: and D: present the list
        ' is 2 * 32 + 2 = 66.
        lstDriveList2.Height = lstDriveList2.Items.Count * 32 + 2
        imgDriveSelect2.Enabled = FoundFlash
    End Sub

    ''' <summary>
    ''' Rescans for removable storage on every tick while the form is active.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LookForFlashDrive()
    End Sub

    ''' <summary>
    ''' Shared by both panes. Clicking column 1 (date) sorts that pane's files by date, and clicking
    ''' any other column sorts them by name. Folders always stay in DirectoryComparer order. Clicks
    ''' are ignored while frmMain's debounce timer is running, and this handler starts that timer.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick, ListView2.ColumnClick
        If frmMain.tmrDebounce.Enabled = True Then
            Exit Sub
        End If

        frmMain.tmrDebounce.Enabled = True

        sndTabSelect.Play()

        If e.Column = 1 Then
            Select Case CType(sender, ListView).Name
                Case ListView1.Name
                    SortByName1 = False
                Case ListView2.Name
                    SortByName2 = False
            End Select
        Else
            Select Case CType(sender, ListView).Name
                Case ListView1.Name
                    SortByName1 = True
                Case ListView2.Name
                    SortByName2 = True
            End Select
        End If
        UpdateFileList(sender)
    End Sub

    ''' <summary>
    ''' Stops the rescan, so the drive scan runs only while this form is active.
    ''' </summary>
    Private Sub frmTransferFiles_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Toggles the drop-down drive list under the drive button.
    ''' </summary>
    Private Sub imgDriveSelect2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDriveSelect2.Click
        lstDriveList2.Visible = Not lstDriveList2.Visible
    End Sub

    ''' <summary>
    ''' Maps the chosen letter to the second pane's root. C: restores LastPath2 as the start path,
    ''' while D: to G: start at the top of their folder. The label is then set to StartPath2 and the
    ''' list refreshed, so the pane opens at that folder. The handler uses the same debounce guard
    ''' as column clicks.
    ''' </summary>
    Private Sub lstDriveList2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDriveList2.SelectedValueChanged
        If frmMain.tmrDebounce.Enabled = True Then
            Exit Sub
        End If

        frmMain.tmrDebounce.Enabled = True

        sndKeyClick.Play()
        lstDriveList2.Visible = False
        Select Case lstDriveList2.Text
            Case "C:"
                RootPath2 = "\Hard Disk\IPA-3400"
                StartPath2 = LastPath2
                imgDriveSelect2.Text = "C:"
            Case "D:"
                RootPath2 = "\Hard Disk2"
                StartPath2 = ""
                imgDriveSelect2.Text = "D:"
            Case "E:"
                RootPath2 = "\Hard Disk3"
                StartPath2 = ""
                imgDriveSelect2.Text = "E:"
            Case "F:"
                RootPath2 = "\Hard Disk4"
                StartPath2 = ""
                imgDriveSelect2.Text = "F:"
            Case "G:"
                RootPath2 = "\Hard Disk5"
                StartPath2 = ""
                imgDriveSelect2.Text = "G:"
        End Select
        lblFilePath2.Text = StartPath2
        UpdateFileList(ListView2)
    End Sub

    ''' <summary>
    ''' Selecting a file records its directory and full name for the pane. Selecting a folder leaves
    ''' the previous FullFilename unchanged. The sound plays for both.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged, ListView2.SelectedIndexChanged
        If CType(sender, ListView).FocusedItem Is Nothing Then
            Exit Sub
        End If

        If CType(sender, ListView).FocusedItem.ImageIndex <> 0 Then
            Select Case CType(sender, ListView).Name
                Case ListView1.Name
                    FilePath1 = RootPath1 & lblFilePath1.Text & "\"
                    FullFilename1 = RootPath1 & lblFilePath1.Text & "\" & ListView1.FocusedItem.Text
                Case ListView2.Name
                    FilePath2 = RootPath2 & lblFilePath2.Text & "\"
                    FullFilename2 = RootPath2 & lblFilePath2.Text & "\" & ListView2.FocusedItem.Text
            End Select
        End If

        sndOptSelect.Play()
    End Sub

    ''' <summary>
    ''' Activating a folder descends into it. Activating a file records it exactly as a selection
    ''' does.
    ''' </summary>
    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate, ListView2.ItemActivate
        sndKeyClick.Play()

        If CType(sender, ListView).FocusedItem Is Nothing Then
            Exit Sub
        End If

        If CType(sender, ListView).FocusedItem.ImageIndex = 0 Then
            Select Case CType(sender, ListView).Name
                Case ListView1.Name
                    ' The label grows by one "\name" segment. For example, "" plus folder Data
                    ' gives "\Data", and FilePath1 becomes RootPath1 & "\Data\".
                    lblFilePath1.Text = lblFilePath1.Text & "\" & ListView1.FocusedItem.Text
                    FilePath1 = RootPath1 & lblFilePath1.Text & "\"
                    UpdateFileList(ListView1)
                Case ListView2.Name
                    lblFilePath2.Text = lblFilePath2.Text & "\" & ListView2.FocusedItem.Text
                    FilePath2 = RootPath2 & lblFilePath2.Text & "\"
                    UpdateFileList(ListView2)
            End Select
        Else
            Select Case CType(sender, ListView).Name
                Case ListView1.Name
                    FilePath1 = RootPath1 & lblFilePath1.Text & "\"
                    FullFilename1 = RootPath1 & lblFilePath1.Text & "\" & ListView1.FocusedItem.Text
                Case ListView2.Name
                    FilePath2 = RootPath2 & lblFilePath2.Text & "\"
                    FullFilename2 = RootPath2 & lblFilePath2.Text & "\" & ListView2.FocusedItem.Text
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Deletes the focused item of the pane whose button was pressed, after a Yes/No confirmation.
    ''' Folders are removed with all their contents. After either kind of deletion, the pane is
    ''' relisted.
    ''' </summary>
    Private Sub imgDelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDelete1.Click, imgDelete2.Click
        Dim ActiveList As ListView
        Dim FilePath As String
        Dim RootPath As String
        Dim FileInfo As System.IO.FileInfo

        Select Case CType(sender, TransparentControls.TImageButton).Name
            Case imgDelete1.Name
                ActiveList = ListView1
                RootPath = RootPath1
                FilePath = lblFilePath1.Text
            Case imgDelete2.Name
                ActiveList = ListView2
                RootPath = RootPath2
                FilePath = lblFilePath2.Text
        End Select

        If ActiveList.FocusedItem Is Nothing Then
            sndError.Play()
            Exit Sub
        End If

        If ActiveList.FocusedItem.ImageIndex = 0 Then
            sndQuestion.Play()
            ' ShowMessage returns the clicked button index. Yes is button 0, so any other answer
            ' cancels.
            If ShowMessage(CurrentLanguage.strFolderDeletion, CurrentLanguage.strFolderDeletionConfirm, MessageBoxType.YesNo) <> 0 Then
                Exit Sub
            End If
            Dim FolderName As String = ActiveList.FocusedItem.Text
            Try
                System.IO.Directory.Delete(RootPath & FilePath & "\" & FolderName, True)
            Catch ex As Exception
                ShowMessage(CurrentLanguage.strError, ex.Message, MessageBoxType.Ok)
            End Try
            UpdateFileList(ActiveList)
        Else
            sndQuestion.Play()
            If ShowMessage(CurrentLanguage.strFileDeletion, CurrentLanguage.strFileDeletionConfirm, MessageBoxType.YesNo) <> 0 Then
                Exit Sub
            End If
            Try
                FileInfo = New System.IO.FileInfo(RootPath & FilePath & "\" & ActiveList.FocusedItem.Text)
                ' File.Delete refuses read-only files, so the flag is cleared first. Subtracting
                ' the flag value removes only that bit because the test above proves it is set.
                If (FileInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    FileInfo.Attributes = FileInfo.Attributes - IO.FileAttributes.ReadOnly
                End If
                System.IO.File.Delete(RootPath & FilePath & "\" & ActiveList.FocusedItem.Text)
            Catch ex As Exception
                ShowMessage(CurrentLanguage.strError, ex.Message, MessageBoxType.Ok)
            End Try
            UpdateFileList(ActiveList)
        End If
    End Sub

    ''' <summary>
    ''' Shows the shared modal message box with localized button captions and returns the index of
    ''' the clicked button: for YesNo, 0 is Yes and 1 is No, and for Ok, 0 is OK. The click sound
    ''' plays synchronously and the form is repainted before the result is returned.
    ''' </summary>
    Public Function ShowMessage(ByVal Title As String, ByVal Message As String, ByVal MessageType As MessageBoxType) As Integer
        Dim MessageButtons() As String
        Select Case MessageType
            Case MessageBoxType.YesNo
                MessageButtons = New String() {CurrentLanguage.strYes, CurrentLanguage.strNo}
            Case MessageBoxType.Ok
                MessageButtons = New String() {CurrentLanguage.strOk}
        End Select
        MessageBox1.TitleFont = New Font(FontFamily.GenericSansSerif, 14, FontStyle.Regular)
        MessageBox1.Title = Title
        ' Two leading line breaks push the message text down below the title.
        MessageBox1.Text = vbNewLine & vbNewLine & Message
        MessageBox1.Font = New Font(FontFamily.GenericSansSerif, 18, FontStyle.Regular)
        MessageBox1.Buttons = MessageButtons
        MessageBox1.ShowDialog(Me)
        sndKeyClick.PlaySync()
        Me.Refresh()
        Return MessageBox1.ClickedButtonIndex
    End Function

    ''' <summary>
    ''' Chooses which button captions ShowMessage builds.
    ''' </summary>
    Public Enum MessageBoxType
        YesNo
        Ok
    End Enum

    ''' <summary>
    ''' Creates a subfolder in the current folder of the pane whose button was pressed, using a name
    ''' typed on frmMain's on-screen keyboard. An empty name cancels. Creation is refused at the top
    ''' of the internal root.
    ''' </summary>
    Private Sub imgNewFolder1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgNewFolder1.Click, imgNewFolder2.Click
        Dim ActiveList As ListView
        Dim FilePath As String
        Dim RootPath As String
        Dim FolderName As String

        Select Case CType(sender, TransparentControls.TImageButton).Name
            Case imgNewFolder1.Name
                RootPath = RootPath1
                FilePath = lblFilePath1.Text
                ActiveList = ListView1
            Case imgNewFolder2.Name
                RootPath = RootPath2
                FilePath = lblFilePath2.Text
                ActiveList = ListView2
        End Select
        If RootPath = "\Hard Disk\IPA-3400" And FilePath = "" Then
            sndError.Play()
            ShowMessage("Folder Creation Error", "Unable to create folder in root directory", MessageBoxType.Ok)
            Exit Sub
        End If
        sndKeyClick.Play()
        FolderName = frmMain.ShowKeyboard(CurrentLanguage.strEnterNewFolderName, "", False)
        If FolderName <> "" Then
            ' A dot after the first character truncates the name there, so "Logs.old" becomes
            ' "Logs". A leading dot has InStr = 1 and is kept.
            If InStr(FolderName, ".") > 1 Then
                FolderName = Microsoft.VisualBasic.Left(FolderName, InStr(FolderName, ".") - 1)
            End If
            FolderName = RootPath & FilePath & "\" & FolderName
            Try
                System.IO.Directory.CreateDirectory(FolderName)
            Catch ex As Exception
                ShowMessage(CurrentLanguage.strError, ex.Message, MessageBoxType.Ok)
            End Try
            UpdateFileList(ActiveList)
        End If
    End Sub

    ''' <summary>
    ''' Moves the pane one level up by cutting the last "\segment" from its label. Going up is
    ''' refused when the label is empty or equals the one fixed folder name tested here.
    ''' </summary>
    Private Sub imgFolderUp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgFolderUp1.Click, imgFolderUp2.Click
        Dim ActiveLabel As TransparentControls.TLabel
        Dim ActiveList As ListView

        Select Case CType(sender, TransparentControls.TImageButton).Name
            Case imgFolderUp1.Name
                ActiveLabel = lblFilePath1
                ActiveList = ListView1
            Case imgFolderUp2.Name
                ActiveLabel = lblFilePath2
                ActiveList = ListView2
        End Select
        If ActiveLabel.Text = "" OrElse ActiveLabel.Text = "\IPA-3400" Then
            sndError.Play()
            Exit Sub
        End If
        sndKeyClick.Play()
        ' For "\Data\Logs", InStrRev returns 6 and Left keeps 5 characters, giving "\Data". For
        ' "\Data", it keeps 0 characters, giving "".
        ActiveLabel.Text = Microsoft.VisualBasic.Left(ActiveLabel.Text, InStrRev(ActiveLabel.Text, "\") - 1)
        UpdateFileList(ActiveList)
    End Sub

    ''' <summary>
    ''' Copies the focused item from the source pane to the current folder of the other pane. The
    ''' button pressed decides the direction by swapping which globals and controls fill the locals.
    ''' The locals shadow the globals of the same names, which is why the globals are reached
    ''' through Globals here. Copying into the top of the internal root is refused, and an existing
    ''' destination of the same name is never overwritten.
    ''' </summary>
    Private Sub imgCopy1to2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCopy1to2.Click, imgCopy2to1.Click
        Dim RootPath1 As String
        Dim RootPath2 As String
        Dim FilePath1 As TransparentControls.TLabel
        Dim FilePath2 As TransparentControls.TLabel
        Dim FullPath As String
        Dim DestPath As String
        Dim ActiveList1 As ListView
        Dim ActiveList2 As ListView

        Select Case CType(sender, TransparentControls.TImageButton).Name
            Case imgCopy1to2.Name
                RootPath1 = Globals.RootPath1
                RootPath2 = Globals.RootPath2
                FilePath1 = lblFilePath1
                FilePath2 = lblFilePath2
                ActiveList1 = ListView1
                ActiveList2 = ListView2
            Case imgCopy2to1.Name
                RootPath1 = Globals.RootPath2
                RootPath2 = Globals.RootPath1
                FilePath1 = lblFilePath2
                FilePath2 = lblFilePath1
                ActiveList1 = ListView2
                ActiveList2 = ListView1
        End Select

        If RootPath2 = "\Hard Disk\IPA-3400" And FilePath2.Text = "" Then
            ShowMessage(CurrentLanguage.strAccessDenied, CurrentLanguage.strFileSavingError, MessageBoxType.Ok)
            Exit Sub
        End If

        If ActiveList1.FocusedItem Is Nothing Then
            sndError.Play()
            Exit Sub
        End If

        If ActiveList1.FocusedItem.ImageIndex = 0 Then
            FullPath = RootPath1 & FilePath1.Text & "\" & ActiveList1.FocusedItem.Text
            DestPath = RootPath2 & FilePath2.Text & "\" & ActiveList1.FocusedItem.Text

            ' A folder is copied only when no folder of that name already exists at the
            ' destination. CopyDirectory throws on the first failure, leaving a partial copy
            ' behind.
            If Not System.IO.Directory.Exists(DestPath) Then
                Try
                    CopyDirectory(FullPath, DestPath, False)
                Catch ex As Exception
                    pnlCopyingFiles.Visible = False
                    ShowMessage(CurrentLanguage.strCopyError, CurrentLanguage.strUnableToCopyFolder, MessageBoxType.Ok)
                End Try

                ' The panel is hidden after the relist whether or not the copy succeeded, because
                ' CopyDirectory shows it but never hides it.
                UpdateFileList(ActiveList2)
                pnlCopyingFiles.Visible = False
            Else
                ShowMessage(CurrentLanguage.strFolderNameConflict, CurrentLanguage.strFolderAlreadyExists, MessageBoxType.Ok)
            End If
        Else
            Try
                ' An item with empty text gives no path to copy.
                If ActiveList1.FocusedItem.Text = "" Then
                    Exit Sub
                End If
            Catch ex As Exception
                ShowMessage(CurrentLanguage.strFileNotSelected, CurrentLanguage.strPleaseSelectAFileToCopy, MessageBoxType.Ok)
                Exit Sub
            End Try


            FullPath = RootPath1 & FilePath1.Text & "\" & ActiveList1.FocusedItem.Text
            DestPath = RootPath2 & FilePath2.Text & "\" & ActiveList1.FocusedItem.Text

            If Not System.IO.File.Exists(DestPath) Then
                Try
                    ' DoEvents lets the "copying" panel paint before File.Copy blocks the UI
                    ' thread.
                    pnlCopyingFiles.Visible = True
                    Application.DoEvents()
                    ' Without an overwrite argument, File.Copy also throws if the destination
                    ' appears after the Exists check.
                    System.IO.File.Copy(FullPath, DestPath)
                Catch ex As Exception
                    pnlCopyingFiles.Visible = False
                    ShowMessage(CurrentLanguage.strCopyError, CurrentLanguage.strUnableToCopyFile, MessageBoxType.Ok)
                End Try

                UpdateFileList(ActiveList2)
                pnlCopyingFiles.Visible = False
            Else
                ShowMessage(CurrentLanguage.strFileNameConflict, CurrentLanguage.strFileAlreadyExists, MessageBoxType.Ok)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recursively copies Src into Dest and creates Dest if needed. Each entry is either recursed
    ''' into as a folder or copied as a file with overwrite allowed. For example, with Src "\A\Logs"
    ''' and Dest "\B\Logs", Dest becomes "\B\Logs\" and "\A\Logs\x.txt" is copied to
    ''' "\B\Logs\x.txt". Errors are not caught here and reach the caller's Try. The return value is
    ''' always True when the method returns normally.
    ''' </summary>
    Public Function CopyDirectory(ByVal Src As String, ByVal Dest As String, Optional ByVal bQuiet As Boolean = False) As Boolean
        Dim folders() As String
        Dim s As String

        pnlCopyingFiles.Visible = True
        Application.DoEvents()

        ' Ensures a trailing separator so that entry names can be appended directly.
        If Dest.Substring(Dest.Length - 1, 1) <> System.IO.Path.DirectorySeparatorChar Then Dest &= System.IO.Path.DirectorySeparatorChar

        If Not System.IO.Directory.Exists(Dest) Then System.IO.Directory.CreateDirectory(Dest)

        folders = System.IO.Directory.GetFileSystemEntries(Src)
        For Each s In folders
            If System.IO.Directory.Exists(s) Then
                ' The nested call shows the panel again and runs DoEvents, keeping the UI painted
                ' during long copies.
                CopyDirectory(s, Dest & System.IO.Path.GetFileName(s), True)
            Else
                System.IO.File.Copy(s, Dest & System.IO.Path.GetFileName(s), True)
            End If
        Next
        Return (True)
    End Function

End Class
