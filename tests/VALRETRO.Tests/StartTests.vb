Imports VALRETRO

''' <summary>
''' The start finds the modules that answer on the serial lines, reads the backplane, and opens
''' on a main menu; channels without a module are disabled.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ModulesOnChannels1And3_EnableThoseTwoAndShowTheMainMenu()
        Using p As New ProgramHarness("-m", "1,3")
            Assert.Equal({True, False, True, False}, p.Run(Function() p.Main.Channels.Select(Function(c) c.Enabled).ToArray()))
            Assert.Equal({True, False, True, False}, p.Run(Function() Enumerable.Range(0, 4).Select(Function(i) p.Main.tabMain.TabPages(i).Enabled).ToArray()))
            Assert.Equal("Channel 2  Disabled", p.Run(Function() p.Main.tabMain.TabPages(1).Title))
            Assert.Equal(0, p.Run(Function() p.Main.tabMain.SelectedTabIndex))
            Assert.True(p.Run(Function() p.Main.pnlCommand.Visible))
            Assert.Equal(3, p.Run(Function() p.Main.lstCmd1.Rows.Count))
            Assert.Empty(p.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SystemInfo_ShowsTheModulesAndBackplaneSerialNumbersAndFirmware()
        Using p As New ProgramHarness("-m", "1,3", "-c", "1:sn=1111,ver=DT7319205", "-c", "3:sn=3333,ver=DT7319207", "-b", "sn=4242,ver=DT7316130")
            p.SelectTab(5)
            p.SelectRow(p.Main.lstSettings1, 1)

            Assert.True(p.Run(Function() p.Main.pnlSettingsSystemInfo.Visible))
            Dim Grid As DataTable = p.Run(Function() CType(p.Main.DataGrid1.DataSource, DataTable))
            Assert.Equal({"73191111", "N/A", "73193333", "N/A"}, Grid.Rows(0).ItemArray.Skip(1).Cast(Of String)())
            Assert.Equal({"DT7319205", "N/A", "DT7319207", "N/A"}, Grid.Rows(1).ItemArray.Skip(1).Cast(Of String)())
            Assert.Equal("73164242", p.Run(Function() p.Main.lblFrameSerialNo.Text))
            Assert.Equal("DT7316130", p.Run(Function() p.Main.lblBackPlaneFirmwareRevision.Text))
        End Using
    End Sub

    <Fact>
    Public Sub NoModule_ShowsTheNoModulesMessageAndOpensSystemTools()
        Using p As New ProgramHarness("-m", "none")
            Dim Texts As New LanguagePack.LanguagePack()
            Assert.Equal({Texts.strNoModulesDetected & "|"}, p.Messages.Select(Function(m) m.Substring(0, m.IndexOf("|") + 1)))
            Assert.Contains(Texts.strNoModulesDetectedMsg, Text.RegularExpressions.Regex.Replace(p.Messages(0), "\s+", " "))
            Assert.False(p.Run(Function() p.Main.Channels.Exists(Function(c) c.Enabled)))
            Assert.Equal(5, p.Run(Function() p.Main.tabMain.SelectedTabIndex))
        End Using
    End Sub

End Class
