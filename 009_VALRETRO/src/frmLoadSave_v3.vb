' Runs a touch-screen file browser that lets the user pick a file to load or a name to save under,
' on the internal disk, on extra disks mounted as "\Hard Disk2" to "\Hard Disk5", or on a network
' share. The folder being shown is always RootPath joined with lblPath.Text, and UpdateFileList
' rebuilds the list from that pair whenever either one changes. The caller reads the result from
' DialogResult and FullFilename. Selection, activation and OK all write FullFilename. SaveMode
' switches OK between checking a chosen file and checking a new name.
Imports System.IO
Imports EvreRex.TransparentControls

Public Class frmLoadSave_v3

#Region " ImageList1 Index "
    ''' <summary>
    ''' ImageIndex marks what a row is: folders are added with icoOpen and files with icoFile, and
    ''' the click, select and delete handlers test this index to tell them apart.
    ''' </summary>
    Const icoOpen As Integer = 0
    Const icoClose As Integer = 0
    Const icoFile As Integer = 2
#End Region

#Region "Declarations"
    Private copy As Boolean = True
    Private fileName As String
    Private pathName As String

    ''' <summary>
    ''' The starting subfolder under RootPath. On Activated it sets FilePath to RootPath &amp;
    ''' StartPath &amp; "\", which gives "\Hard Disk\IPA-3400\Configuration\" with these defaults.
    ''' </summary>
    Public StartPath As String = "\Configuration"
    Public RootPath As String = "\Hard Disk\IPA-3400"
    Public FileType As String = ".seq"
    Public FullFilename As String = ""
    ''' <summary>
    ''' The folder with a trailing backslash. txtFileName_GotFocus prefixes it to the typed name to
    ''' form FullFilename.
    ''' </summary>
    Public FilePath As String = "\Hard Disk\IPA-3400\Configuration\"
    Public SaveMode As Boolean = False

    Public LastPath As String
    ''' <summary>
    ''' Each array is indexed by its combo box's SelectedIndex, so the order of entries here must
    ''' match the order of the items in that combo box.
    ''' </summary>
    Private FilterArray() As String = New String() {".tst", ".crv", ".dat"}
    Private PdfFilterArray() As String = New String() {".pdf", ".seq", ".ssq"}
    Private PdfResultsFilterArray() As String = New String() {".pdf", ".tst"}
    Private SeqFilterArray() As String = New String() {".seq", ".ssq"}

    ''' <summary>
    ''' True sorts files by name and False sorts them by last write time. ListView1_ColumnClick sets
    ''' it, and folders are always sorted by name.
    ''' </summary>
    Private SortByName As Boolean = True
    Public FilterType As Integer = 0
    Private LastPathLabel As String
    ''' <summary>
    ''' The folder on the internal disk that drive C: opens at. It is also where UpdateFileList
    ''' falls back to when a folder cannot be read.
    ''' </summary>
    Public HDStartPath As String = ""

    ''' <summary>
    ''' Sorts FileInfo objects by LastWriteTime, oldest first. Any element that is not a FileInfo
    ''' makes CType throw.
    ''' </summary>
    Friend Class DateComparer
        Implements IComparer
        Public Function Compare(ByVal info1 As Object, ByVal info2 As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim fi1 As FileInfo = CType(info1, FileInfo)
            Dim fi2 As FileInfo = CType(info2, FileInfo)
            'Now will need to compare the two proberty
            'IF info1 is bigger than info2 then it
            'should be return 1 else return 0 if the both is
            ' equal thent info1 is lest than info2 then
            'return (-1)
            Dim tm1 As Date = fi1.LastWriteTime
            Dim tm2 As Date = fi2.LastWriteTime
            If tm1 > tm2 Then
                Return 1
            ElseIf tm1 < tm2 Then
                Return -1
            End If
            Return 0
        End Function
    End Class

    Friend Class DirectoryComparer
        Implements IComparer
        ''' <summary>
        ''' Orders folders by name without regard to case, by upper-casing both names and comparing
        ''' them with the Visual Basic string operators, so "data" and "DATA" compare equal and
        ''' return 0.
        ''' </summary>
        Public Function Compare(ByVal info1 As Object, ByVal info2 As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim FileInfo1 As DirectoryInfo = CType(info1, DirectoryInfo)
            Dim FileInfo2 As DirectoryInfo = CType(info2, DirectoryInfo)
            Dim FileName1 As String = FileInfo1.Name
            Dim FileName2 As String = FileInfo2.Name
            'Now will need to compare the two proberty
            'IF info1 is bigger than info2 then it
            'should be return 1 else return 0 if the both is
            ' equal thent info1 is lest than info2 then
            'return (-1)
            If FileName1.ToUpper() > FileName2.ToUpper() Then
                Return 1
            ElseIf FileName1.ToUpper() < FileName2.ToUpper() Then
                Return -1
            End If
            Return 0
        End Function
    End Class

    Friend Class NameComparer
        Implements IComparer
        ''' <summary>
        ''' Same case-folded name ordering as DirectoryComparer, applied to FileInfo objects so the
        ''' file rows read alphabetically.
        ''' </summary>
        Public Function Compare(ByVal info1 As Object, ByVal info2 As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim FileInfo1 As FileInfo = CType(info1, FileInfo)
            Dim FileInfo2 As FileInfo = CType(info2, FileInfo)
            Dim FileName1 As String = FileInfo1.Name
            Dim FileName2 As String = FileInfo2.Name
            'Now will need to compare the two proberty
            'IF info1 is bigger than info2 then it
            'should be return 1 else return 0 if the both is
            ' equal thent info1 is lest than info2 then
            'return (-1)
            If FileName1.ToUpper() > FileName2.ToUpper() Then
                Return 1
            ElseIf FileName1.ToUpper() < FileName2.ToUpper() Then
                Return -1
            End If
            Return 0
        End Function
    End Class

#End Region

#Region "Override functions"


    ''' <summary>
    ''' Setting DialogResult to Cancel ends the dialog. Clearing SaveMode means the next showing
    ''' opens in load mode unless the caller sets it again. Only the drive label is reset here, not
    ''' RootPath.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call sndKeyClick.Play()
        DialogResult = Windows.Forms.DialogResult.Cancel
        imgDriveSelect.Text = "C:"
        SaveMode = False
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Re-scans for extra disks on every activation, then resets FilePath to the start folder,
    ''' dropping whatever folder FilePath held from earlier browsing.
    ''' </summary>
    Private Sub frmLoadSave_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LookForFlashDrive()
        FilePath = RootPath & StartPath & "\"
    End Sub



    ''' <summary>
    ''' Stops the drive polling done by Timer1_Tick while the form is not active.
    ''' </summary>
    Private Sub frmLoadSave_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        Timer1.Enabled = False

    End Sub

    Private Sub frmLoadSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = New System.Drawing.Size(800, 480)
        txtFileName.Text = ""
        lstDriveList.Visible = False


        ' All four filter combos are stacked at cboFilter's position so that whichever one is made
        ' visible appears in the same place. Load hides every one of them.
        cboPdfFilter.Top = cboFilter.Top
        cboPdfFilter.Left = cboFilter.Left
        cboPdfResultsFilter.Top = cboFilter.Top
        cboPdfResultsFilter.Left = cboFilter.Left
        cboSeqFilter.Top = cboFilter.Top
        cboSeqFilter.Left = cboFilter.Left


        lblFilter.Visible = False
        cboFilter.Visible = False
        cboPdfFilter.Visible = False
        cboPdfResultsFilter.Visible = False
        cboSeqFilter.Visible = False

        ' The name box is needed only when saving. In load mode the name comes from the selected
        ' row instead.
        If SaveMode = False Then
            txtFileName.Visible = False
            lblFileName.Visible = False
        Else
            txtFileName.Visible = True
            lblFileName.Visible = True
        End If


        Me.Focus()
        ListView1.Font = New Font(FontFamily.GenericSansSerif, 16.0, FontStyle.Regular)

        ' Reopens the drive used last time. "C:" and any unmatched value leave RootPath as it is,
        ' and the saved subfolder is restored only for the extra drives.
        Select Case LastLoadSaveDrive
            Case "D:"
                RootPath = "\Hard Disk2"
            Case "E:"
                RootPath = "\Hard Disk3"
            Case "F:"
                RootPath = "\Hard Disk4"
            Case "G:"
                RootPath = "\Hard Disk5"
        End Select
        imgDriveSelect.Text = LastLoadSaveDrive
        If imgDriveSelect.Text <> "C:" Then
            lblPath.Text = LastLoadSavePath
        End If

        UpdateFileList()

        Me.BackColor = Color.White

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Load mode requires a focused row whose name contains FileType, compared without regard
        ' to case, unless FileType is ".*". InStr returns 0 when the text is not found, which
        ' fails the "< 1" test.
        If Not SaveMode Then

            If ListView1.FocusedItem Is Nothing Then
                Call sndError.Play()
                Call frmMain.ShowMessage("", CurrentLanguage.strPleaseSelectAFileToLoad, frmMain.MessageBoxType.Ok)
                Exit Sub
            ElseIf InStr(UCase(ListView1.FocusedItem.Text), UCase(FileType)) < 1 And (Not FileType = ".*") Then
                Call sndError.Play()
                Call frmMain.ShowMessage("", CurrentLanguage.strPleaseSelectAFileToLoad, frmMain.MessageBoxType.Ok)
                Exit Sub
            End If

            Call sndKeyClick.Play()
            If txtFileName.Text <> "" Then
                FullFilename = RootPath & lblPath.Text & "\" & txtFileName.Text
                DialogResult = Windows.Forms.DialogResult.OK
                imgDriveSelect.Text = "C:"
            Else
                Call sndError.Play()
                Call frmMain.ShowMessage(CurrentLanguage.strLoadFileError, _
                   CurrentLanguage.strFilenameCannotBeBlank & vbNewLine _
                   & vbNewLine & CurrentLanguage.strEnterAFilename, frmMain.MessageBoxType.Ok)
                Exit Sub
            End If
        ElseIf FullFilename <> "" And txtFileName.Text <> "" Then
            FullFilename = RootPath & lblPath.Text & "\" & txtFileName.Text

            ' InStr's position is used as a Boolean, so any dot counts. The text before the first
            ' dot is compared to DEFAULT, so "default.seq" and plain "Default" are both refused.
            If InStr(txtFileName.Text, ".") Then
                If UCase(Strings.Left(txtFileName.Text, InStr(txtFileName.Text, ".") - 1)) = "DEFAULT" Then
                    Call sndError.Play()
                    Exit Sub
                End If

            Else
                If UCase(txtFileName.Text) = "DEFAULT" Then
                    Call sndError.Play()
                    Exit Sub
                End If
            End If

            If File.Exists(FullFilename) Then
                Call sndError.Play()
                ' The delete handlers treat a return of 0 as consent. A return of 1 here cancels
                ' the save and leaves the dialog open.
                Dim msg As Integer = frmMain.ShowMessage(CurrentLanguage.strDuplicateFile, CurrentLanguage.strFileAlreadyExistsDoYouWantToOverwrite, frmMain.MessageBoxType.YesNo)
                If msg = 1 Then
                    Exit Sub
                End If
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            imgDriveSelect.Text = "C:"
        Else
            Call sndError.Play()

            Exit Sub
        End If
        ' Both successful paths reach this point. Hiding the form, rather than disposing it, keeps
        ' the public fields readable by the caller.
        SaveMode = False
        Me.Hide()

    End Sub


    Private Sub txtFileName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileName.GotFocus
        ' While the shared debounce timer runs, repeated taps are ignored. Enabling the timer here
        ' opens that window.
        If frmMain.tmrDebounce.Enabled Then
            Exit Sub
        Else
            frmMain.tmrDebounce.Enabled = True
        End If

        ' Moving focus to another control means the next tap on the name box raises GotFocus again
        ' and reopens the keyboard.
        txtFileName1.Focus()
        Call sndKeyClick.Play()
        Dim nfilename As String
        ' Split always returns at least one element, even for an empty box, so fname(0) is safe.
        ' The keyboard is seeded with the name without its extension.
        Dim fname() As String = Split(txtFileName.Text, ".")


        nfilename = frmMain.ShowKeyboard(CurrentLanguage.strEnterAFilename, fname(0), False)
        ' The keyboard opened inside this tap's mouse-down, and under Mono the box takes the mouse
        ' when that mouse-down ends, after the keyboard has closed, and holds it to the next tap;
        ' it is let go once the mouse-down is over, so the next tap reaches the control it hits.
        BeginInvoke(Sub() txtFileName.Capture = False)


        ' The current filter's extension is always appended, so typing "run1" with FileType ".seq"
        ' gives "run1.seq". An empty result clears FullFilename, which makes a save-mode OK fail.
        If nfilename <> "" Then
            txtFileName.Text = nfilename & FileType
            FullFilename = FilePath & txtFileName.Text
        Else
            txtFileName.Text = ""
            FullFilename = ""
        End If
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        If frmMain.tmrDebounce.Enabled Then
            Exit Sub
        Else
            frmMain.tmrDebounce.Enabled = True
        End If

        Call sndTabSelect.Play()

        ' Column 1 is the date column. A click on any other column returns to sorting by name.
        If e.Column = 1 Then
            SortByName = False
        Else
            SortByName = True
        End If
        UpdateFileList()

    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate

        Call sndKeyClick.Play()
        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        ElseIf ListView1.FocusedItem.ImageIndex = icoOpen Then
            lblPath.Text = lblPath.Text & "\" & ListView1.FocusedItem.Text
            FilePath = RootPath & lblPath.Text & "\"
            UpdateFileList()

        Else
            txtFileName.Text = ListView1.FocusedItem.Text
            cmdOK_Click(sender, e)
            FilePath = RootPath & lblPath.Text & "\"
            FullFilename = RootPath & lblPath.Text & "\" & ListView1.FocusedItem.Text
        End If

        ' The subfolder is remembered only for the extra drives, which matches how
        ' frmLoadSave_Load restores it.
        If imgDriveSelect.Text <> "C:" Then
            LastLoadSavePath = lblPath.Text
        End If

    End Sub

    Public Sub UpdateFileList()
        ' Clear removes the columns as well as the rows, so the columns are added again on every
        ' rebuild.
        ListView1.Clear()
        ListView1.Columns.Add(CurrentLanguage.strName, 500, HorizontalAlignment.Left)
        ListView1.Columns.Add(CurrentLanguage.strDateModified, 250, HorizontalAlignment.Right)
        Dim diInfo As New DirectoryInfo(RootPath & lblPath.Text)
        Dim lviItem As New ListViewItem
        Dim lviSubitem As New ListViewItem.ListViewSubItem

        Dim nCmp As New NameComparer
        Dim dCmp As New DirectoryComparer

        Try
            ' Folders are listed first and sorted by name. Files are appended after them in a
            ' separate step.
            Dim diSubDirs As DirectoryInfo() = diInfo.GetDirectories()
            Array.Sort(diSubDirs, dCmp)
            Dim diSubDir As DirectoryInfo
            For Each diSubDir In diSubDirs
                Dim v(1) As String
                v(0) = diSubDir.Name
                v(1) = ""
                lviItem = New ListViewItem(v)
                lviItem.ImageIndex = icoOpen
                ListView1.Items.Add(lviItem)
            Next
        Catch ex As DirectoryNotFoundException
            ' Just return a user message, Dir does not exist.
            frmMain.ShowMessage(CurrentLanguage.strError, CurrentLanguage.strUnableToAccessFolder, frmMain.MessageBoxType.Ok)
            ' A double backslash marks a network root set by imgFolderNetwork_Click. A share that
            ' cannot be reached is forgotten, so the network prompt no longer offers it.
            If InStr(RootPath, "\\") > 0 Then
                frmMain.FrameProfile.LastNetworkPath = ""
            End If
            RootPath = "\Hard Disk\IPA-3400"
            lblPath.Text = HDStartPath
            imgDriveSelect.Text = "C:"
            UpdateFileList()

            Exit Sub
        Catch ex As Exception
            ' Any other failure is reported, and the view falls back to the internal disk at
            ' HDStartPath unless it is already there.
            frmMain.ShowMessage(CurrentLanguage.strError, CurrentLanguage.strUnableToAccessFolder, frmMain.MessageBoxType.Ok)
            ' This check lets the retry happen only once. If reading the fallback folder itself
            ' fails, the condition is false and no further call is made.
            If RootPath <> "\Hard Disk\IPA-3400" OrElse lblPath.Text <> HDStartPath Then
                RootPath = "\Hard Disk\IPA-3400"
                lblPath.Text = HDStartPath
                imgDriveSelect.Text = "C:"
                UpdateFileList()
            End If
            Exit Sub
        End Try

        Try
            Dim prg As FileInfo
            Dim fi As FileInfo()

            ' The pattern "*" & FileType becomes "*.*" when FileType is ".*", which matches every
            ' file. Any error while listing files is swallowed, leaving only the folder rows.
            fi = diInfo.GetFiles("*" & FileType)
            If SortByName Then
                Array.Sort(fi, nCmp)
            Else
                Dim dateCmp As New DateComparer
                Array.Sort(fi, dateCmp) 'Date sort
            End If


            For Each prg In fi
                ' A second, case-insensitive check keeps names that contain the extension anywhere
                ' in them, or keeps every name when the filter is ".*".
                If (InStr(UCase(prg.Name), UCase(FileType)) _
                   Or (FileType = ".*")) Then
                    Dim v(1) As String
                    v(0) = prg.Name
                    ' The date column uses a 12-hour clock with an AM/PM marker, month first.
                    v(1) = Format(prg.LastWriteTime, "MM/dd/yyyy hh:mm tt")
                    lviItem = New ListViewItem(v)
                    lviItem.ImageIndex = icoFile
                    ListView1.Items.Add(lviItem)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' FocusedItem can be Nothing after the list is rebuilt. Selecting a folder plays the sound
        ' but leaves the file fields unchanged.
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        If ListView1.FocusedItem.ImageIndex <> icoOpen Then
            txtFileName.Text = ListView1.FocusedItem.Text
            FilePath = RootPath & lblPath.Text & "\"
            FullFilename = RootPath & lblPath.Text & "\" & ListView1.FocusedItem.Text
        End If
        Call sndOptSelect.Play()
    End Sub

    Private Sub imgDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgDelete.Click
        If ListView1.FocusedItem Is Nothing Then
            Call sndError.Play()
        Else
            If ListView1.FocusedItem.ImageIndex = icoOpen Then
                Call sndQuestion.Play()
                Dim folderToDelete As String = ListView1.FocusedItem.Text
                Dim result As Integer = frmMain.ShowMessage(CurrentLanguage.strFolderDeletion, _
                                                            CurrentLanguage.strFolderDeletionConfirm, _
                                                            frmMain.MessageBoxType.YesNo)
                ' The folder is deleted recursively, together with everything inside it. A failure
                ' shows the exception text, and the list is refreshed either way.
                If result = 0 Then
                    Try
                        Directory.Delete(RootPath & lblPath.Text & "\" & folderToDelete, True)
                    Catch ex As Exception
                        Call sndError.Play()
                        frmMain.ShowMessage(CurrentLanguage.strFolderDeletion, ex.Message, frmMain.MessageBoxType.Ok)
                    End Try
                    UpdateFileList()
                End If
            Else
                Call sndQuestion.Play()
                Dim fileToDelete As String = ListView1.FocusedItem.Text
                Dim result As Integer = frmMain.ShowMessage(CurrentLanguage.strFileDeletion, _
                                                            CurrentLanguage.strFileDeletionConfirm, _
                                                            frmMain.MessageBoxType.YesNo)
                If result = 0 Then
                    ' The name comes from the focused item, not from txtFileName.
                    Dim f As New IO.FileInfo(RootPath & lblPath.Text & "\" & fileToDelete)
                    ' File.Delete refuses read-only files, so that attribute is cleared first.
                    ' Subtracting the flag is safe only because the line above confirmed it is
                    ' set.
                    If (f.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                        f.Attributes -= System.IO.FileAttributes.ReadOnly
                    End If
                    File.Delete(RootPath & lblPath.Text & "\" & fileToDelete)
                    txtFileName.Text = ""
                    FullFilename = ""
                    UpdateFileList()
                End If
            End If
        End If
    End Sub


    Private Sub imgNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNewFolder.Click
        If frmMain.tmrDebounce.Enabled Then
            Exit Sub
        Else
            frmMain.tmrDebounce.Enabled = True
        End If

        Call sndKeyClick.Play()
        Dim newFolder As String = frmMain.ShowKeyboard(CurrentLanguage.strEnterNewFolderName, "", False)
        If newFolder <> "" Then
            ' The name is cut at the first dot unless the dot is the first character: "logs.old"
            ' becomes "logs", while ".old" is kept whole. Creation errors are ignored and the list
            ' is refreshed anyway.
            If InStr(newFolder, ".") > 1 Then
                newFolder = Strings.Left(newFolder, InStr(newFolder, ".") - 1)
            End If
            newFolder = RootPath & lblPath.Text & "\" & newFolder
            Try
                Directory.CreateDirectory(newFolder)
            Catch ex As Exception

            End Try
            UpdateFileList()
        End If
    End Sub

    Private Sub imgFolderUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgFolderUp.Click
        ' On C:, the top-level folders named here are the lowest level the user may go up to. An
        ' empty label means the root of the drive has been reached.
        If (lblPath.Text = "\Configuration" OrElse lblPath.Text = "\Data" OrElse _
            lblPath.Text = "\Calibration" OrElse lblPath.Text = "\Update" OrElse _
            lblPath.Text = "\Users" OrElse lblPath.Text = "\Restore") AndAlso _
            imgDriveSelect.Text = "C:" Then
            Call sndError.Play()
        ElseIf lblPath.Text = "" Then
            Call sndError.Play()
        Else
            Call sndKeyClick.Play()
            ' Drops the last segment: "\Data\Run1" has its last backslash at position 6, so Left
            ' keeps 5 characters, "\Data".
            lblPath.Text = Strings.Left(lblPath.Text, InStrRev(lblPath.Text, "\") - 1)
            UpdateFileList()
        End If
    End Sub

    Public Sub LookForFlashDrive()

        Dim subdir As DirectoryInfo
        Dim bFlashDiskPresent As Boolean = False
        Dim di2 As New DirectoryInfo("\")
        Try
            lstDriveList.Items.Clear()
            ' "C:" is always the first entry. The extra disks follow in the order the root folder
            ' lists them.
            lstDriveList.Items.Add("C:")

            For Each subdir In di2.GetDirectories()
                Select Case subdir.Name
                    Case "Hard Disk2"
                        bFlashDiskPresent = True
                        lstDriveList.Items.Add("D:")
                    Case "Hard Disk3"
                        bFlashDiskPresent = True
                        lstDriveList.Items.Add("E:")
                    Case "Hard Disk4"
                        bFlashDiskPresent = True
                        lstDriveList.Items.Add("F:")
                    Case "Hard Disk5"
                        bFlashDiskPresent = True
                        lstDriveList.Items.Add("G:")
                End Select

            Next

        Catch ex As Exception
            frmMain.ShowMessage("Error", ex.ToString, frmMain.MessageBoxType.Ok)
        End Try


        ' Each entry is given 32 pixels plus a 2-pixel margin, so C: and D: give a height of 66.
        ' The height is set even if the scan failed partway.
        lstDriveList.Height = (lstDriveList.Items.Count * 32) + 2
        imgDriveSelect.Enabled = bFlashDiskPresent
        If Not bFlashDiskPresent Then
            lstDriveList.Visible = False
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LookForFlashDrive()
    End Sub

    Private Sub imgDriveSelect_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgDriveSelect.MouseDown
        lstDriveList.Visible = Not lstDriveList.Visible
    End Sub

    Private Sub imgDriveSelect_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgDriveSelect.MouseUp

    End Sub

    Private Sub lstDriveList_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDriveList.SelectedValueChanged
        If frmMain.tmrDebounce.Enabled Then
            Exit Sub
        Else
            frmMain.tmrDebounce.Enabled = True
        End If

        Call sndKeyClick.Play()
        lstDriveList.Visible = False
        ' C: reopens at HDStartPath, and the extra drives open at their root. Any other text
        ' leaves the paths unchanged.
        Select Case lstDriveList.Text
            Case "C:"
                RootPath = "\Hard Disk\IPA-3400"
                StartPath = HDStartPath
                imgDriveSelect.Text = "C:"
            Case "D:"
                RootPath = "\Hard Disk2"
                StartPath = ""
                imgDriveSelect.Text = "D:"
            Case "E:"
                RootPath = "\Hard Disk3"
                StartPath = ""
                imgDriveSelect.Text = "E:"
            Case "F:"
                RootPath = "\Hard Disk4"
                StartPath = ""
                imgDriveSelect.Text = "F:"
            Case "G:"
                RootPath = "\Hard Disk5"
                StartPath = ""
                imgDriveSelect.Text = "G:"
        End Select

        lblPath.Text = StartPath

        UpdateFileList()
        ' Clearing the selection lets the same drive be picked again. If doing so raises this
        ' handler again, the debounce check above returns at once.
        lstDriveList.SelectedIndex = -1

        ' Recording the drive and clearing the saved subfolder means the next Load opens at this
        ' drive's start.
        LastLoadSaveDrive = imgDriveSelect.Text
        LastLoadSavePath = ""
    End Sub

    Private Sub cboFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilter.SelectedIndexChanged
        FileType = FilterArray(cboFilter.SelectedIndex)
        UpdateFileList()
    End Sub

    Private Sub cboPdfFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPdfFilter.SelectedIndexChanged
        FileType = PdfFilterArray(cboPdfFilter.SelectedIndex)
        UpdateFileList()
        ' A name that has text before its dot gets its extension swapped for the new filter, so
        ' "report.seq" becomes "report.pdf".
        If InStr(txtFileName.Text, ".") > 1 Then
            txtFileName.Text = Strings.Left(txtFileName.Text, InStr(txtFileName.Text, ".") - 1)
            txtFileName.Text &= PdfFilterArray(cboPdfFilter.SelectedIndex)
        End If
    End Sub

    Private Sub cboPdfResultsFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPdfResultsFilter.SelectedIndexChanged
        FileType = PdfResultsFilterArray(cboPdfResultsFilter.SelectedIndex)
        UpdateFileList()
        If InStr(txtFileName.Text, ".") > 1 Then
            txtFileName.Text = Strings.Left(txtFileName.Text, InStr(txtFileName.Text, ".") - 1)
            txtFileName.Text &= PdfResultsFilterArray(cboPdfResultsFilter.SelectedIndex)
        End If
    End Sub

    Private Sub cboSeqFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSeqFilter.SelectedIndexChanged
        FileType = SeqFilterArray(cboSeqFilter.SelectedIndex)
        UpdateFileList()
        If InStr(txtFileName.Text, ".") > 1 Then
            txtFileName.Text = Strings.Left(txtFileName.Text, InStr(txtFileName.Text, ".") - 1)
            txtFileName.Text &= SeqFilterArray(cboSeqFilter.SelectedIndex)
        End If
    End Sub
    Private Sub imgFolderNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgFolderNetwork.Click
        If frmMain.tmrDebounce.Enabled Then
            Exit Sub
        Else
            frmMain.tmrDebounce.Enabled = True
        End If

        Call sndKeyClick.Play()
        Dim newFolder As String = frmMain.ShowKeyboard(CurrentLanguage.strEnterNetworkPath, frmMain.FrameProfile.LastNetworkPath, True)
        If newFolder <> "" Then
            ' Normalises the entry to a UNC form: "server\share" becomes "\\server\share\". An
            ' empty lblPath then lists the share's root.
            If Strings.Left(newFolder, 2) <> "\\" Then newFolder = "\\" & newFolder
            If Strings.Right(newFolder, 1) <> "\" Then newFolder = newFolder & "\"

            ' The drive root and label shown before are kept in LastPath and LastPathLabel before
            ' the view switches to the share.
            LastPath = RootPath
            LastPathLabel = lblPath.Text
            RootPath = newFolder
            StartPath = "\"
            lblPath.Text = ""
            frmMain.FrameProfile.LastNetworkPath = newFolder
            ' UpdateFileList runs before SaveData, so if the share cannot be found, its catch
            ' clears LastNetworkPath and the profile is saved without it.
            UpdateFileList()
            frmMain.SaveData(frmMain.FrameProfile, FrameProfileFilePath)
        End If
    End Sub
#End Region

#Region "Graphics"

    Private Sub imgFolderNetwork_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The rectangle is one pixel smaller than the button because DrawRectangle draws its right
        ' and bottom edges at x + width and y + height. The gray border is 5 pixels wide.
        Dim gRect As New Rectangle(0, 0, CType(sender, TImageButton).Width - 1, CType(sender, TImageButton).Height - 1)
        Dim gPen As New Pen(Color.Gray, 5)
        e.Graphics.DrawRectangle(gPen, gRect)
    End Sub

#End Region

End Class
