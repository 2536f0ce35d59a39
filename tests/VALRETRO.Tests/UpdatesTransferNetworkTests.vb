Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports VALRETRO

''' <summary>
''' System Tools' System Updates (from a USB drive), Transfer Files and Network Settings, run
''' from their menus. The USB drive D: is the folder \Hard Disk2.
''' </summary>
Public Class UpdatesTransferNetworkTests
    Implements IDisposable

    Private Const Drive As String = "/Hard Disk2"
    Private ReadOnly Texts As New LanguagePack.LanguagePack()
    ''' <summary>What the next keypad or numpad dialogs are given, each entered with OK.</summary>
    Private ReadOnly Entries As New Queue(Of String)

    Public Sub New()
        Directory.CreateDirectory(Drive)
    End Sub

    <Fact>
    Public Sub UsbUpdate_CopiesTheUpdateFileAndAsksForTheReboot()
        File.WriteAllText(Drive & "/IPA-3400-UPDATE_2-0-0-0.zip", "update")
        File.Delete("/Hard Disk/IPA-3400-UPDATE.zip")
        Dim CoreLog As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("VALRETRO_COREDLL_LOG", CoreLog)
        Using p As ProgramHarness = Start()
            ' In the load/save dialog: drive D:, then the update file.
            p.DialogHandler = Sub(Dialog)
                                  Dim LoadSave As frmLoadSave_v3 = CType(Dialog, frmLoadSave_v3)
                                  If p.Main.tmrDebounce.Enabled Then Exit Sub
                                  If LoadSave.imgDriveSelect.Text <> "D:" Then
                                      LoadSave.lstDriveList.SelectedItem = "D:"
                                  Else
                                      Activate(LoadSave.ListView1, "IPA-3400-UPDATE_2-0-0-0.zip")
                                  End If
                              End Sub
            p.SelectTab(5)
            p.SelectRow(p.Main.lstSettings1, 2)
            p.SelectRow(p.Main.lstSysUpdates1, 1)

            Assert.Equal("update", File.ReadAllText("/Hard Disk/IPA-3400-UPDATE.zip"))
            Assert.Equal({Texts.strSystemUpdates}, p.Messages.Select(Function(m) m.Split("|"c)(0)))
            Assert.Equal("KernelIoControl 0x0101003C", File.ReadAllText(CoreLog).Trim())
        End Using
    End Sub

    <Fact>
    Public Sub FtpUpdate_WithNoFileServerOffersNoUpdateAndCancelGoesBack()
        Using p As ProgramHarness = Start()
            p.SelectTab(5)
            p.SelectRow(p.Main.lstSettings1, 2)
            p.SelectRow(p.Main.lstSysUpdates1, 0)
            Assert.Equal(Texts.strFileServerNotConnected, p.Run(Function() p.Main.lblSysUpdatesFtpConnect.Text))
            Assert.Equal(Drawing.Color.Red, p.Run(Function() p.Main.lblSysUpdatesFtpConnect.ForeColor))
            Assert.False(p.Run(Function() p.Main.cmdSysUpdatesUpdate.Visible))

            p.Click(p.Main.cmdSysUpdatesCancel)
            Assert.False(p.Run(Function() p.Main.pnlSysUpdatesFtp.Visible))
            Assert.True(p.Run(Function() p.Main.cmdSysUpdatesBack.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub TransferFiles_CopiesDeletesAndMakesFoldersBetweenTheDiskAndTheUsbDrive()
        File.WriteAllText(Drive & "/report.dat", "results")
        File.Delete("/Hard Disk/IPA-3400/Data/report.dat")
        Using p As ProgramHarness = Start()
            p.SelectTab(5)
            p.SelectRow(p.Main.lstSettings2, 1)
            ' The disk's top level shows only its three folders.
            Assert.Equal({"Configuration", "Data", "Update"}, Names(p, p.Main.ListView1))

            p.WaitUntil(Function() Not p.Main.tmrDebounce.Enabled)
            p.Run(Sub() p.Main.lstDriveList2.SelectedItem = "D:")
            Assert.Contains("report.dat", Names(p, p.Main.ListView2))
            p.Run(Sub() Activate(p.Main.ListView1, "Data"))
            Assert.Equal("\Data", p.Run(Function() p.Main.lblFilePath1.Text))

            p.Run(Sub() Focus(p.Main.ListView2, "report.dat"))
            p.Click(p.Main.imgCopy2to1)
            Assert.Equal("results", File.ReadAllText("/Hard Disk/IPA-3400/Data/report.dat"))
            Assert.Contains("report.dat", Names(p, p.Main.ListView1))

            ' A folder name is cut at its first dot.
            Entries.Enqueue("Run.01")
            p.Click(p.Main.imgNewFolder2)
            Assert.True(Directory.Exists(Drive & "/Run"))

            p.Run(Sub() Focus(p.Main.ListView2, "report.dat"))
            p.Click(p.Main.imgDelete2)
            Assert.Equal({Texts.strFileDeletion}, p.Messages.Select(Function(m) m.Split("|"c)(0)))
            Assert.False(File.Exists(Drive & "/report.dat"))
            Assert.Equal({"Run"}, Names(p, p.Main.ListView2))
        End Using
    End Sub

    <Fact>
    Public Sub NetworkSettings_SavesAStaticAddressAndRefusesAnInvalidOne()
        Using p As ProgramHarness = Start()
            p.SelectTab(5)
            p.SelectRow(p.Main.lstSettings3, 0)
            p.Run(Sub() p.Main.cboDhcp.SelectedIndex = 0)
            For Each Entry In {"192.168.10.20", "255.255.255.0", "192.168.10.1", "192.168.10.300"}
                Entries.Enqueue(Entry)
            Next
            p.Click(p.Main.lblNetInfoIpAddress)
            p.Click(p.Main.lblNetInfoSubnetMask)
            p.Click(p.Main.lblNetInfoDefaultGateway)
            ' An octet above 255 is refused and the gateway kept.
            p.Click(p.Main.lblNetInfoDefaultGateway)
            Assert.Equal("192.168.10.1", p.Run(Function() p.Main.lblNetInfoDefaultGateway.Text))
            Assert.Equal(Control.DefaultForeColor, p.Run(Function() p.Main.lblNetInfoDefaultGateway.ForeColor))
            p.Click(p.Main.cmdNetInfoOk)

            Assert.Equal({"", Texts.strSetIpConfiguration}, p.Messages.Select(Function(m) m.Split("|"c)(0)))
            Dim Nic As String = OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()(0).Name
            Using Key As RegistryKey = Registry.LocalMachine.OpenSubKey("Comm\" & Nic & "\Parms\TCPIP")
                Assert.Equal(0, Key.GetValue("EnableDHCP"))
                Assert.Equal({"192.168.10.20"}, Key.GetValue("IpAddress"))
                Assert.Equal({"255.255.255.0"}, Key.GetValue("SubNetMask"))
                Assert.Equal({"192.168.10.1"}, Key.GetValue("DefaultGateway"))
            End Using
        End Using
    End Sub

    ''' <summary>The USB drive goes, and the panes and the load/save dialog open on C: again.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(Drive) Then Directory.Delete(Drive, True)
        LastLoadSaveDrive = "C:"
        RootPath2 = DataRootPath
    End Sub

    ''' <summary>Starts the program; the keypad and numpad dialogs take Entries.</summary>
    Private Function Start() As ProgramHarness
        Dim p As New ProgramHarness("-m", "1")
        p.DialogHandler = Sub(Dialog)
                              Dim Box As Control = Dialog.Controls.Find("RoundTextBox1", True)(0)
                              Box.Text = Entries.Dequeue()
                              Dialog.DialogResult = DialogResult.OK
                              Dialog.Hide()
                          End Sub
        Return p
    End Function

    Private Shared Function Names(ByVal p As ProgramHarness, ByVal List As ListView) As String()
        Return p.Run(Function() List.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
    End Function

    ''' <summary>Selects the named item of a file list, as a tap does.</summary>
    Private Shared Sub Focus(ByVal List As ListView, ByVal Name As String)
        Dim Item As ListViewItem = List.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = Name)
        Item.Focused = True
        Item.Selected = True
    End Sub

    ''' <summary>Opens the named item of a file list, as a second tap does.</summary>
    Private Shared Sub Activate(ByVal List As ListView, ByVal Name As String)
        Focus(List, Name)
        List.GetType().GetMethod("OnItemActivate", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(List, {EventArgs.Empty})
    End Sub

End Class
