Imports System.IO

Public Class FormTests
    <Fact>
    Public Sub SettingsPagesSaveWhatTheNextStartReads()
        Dim main As frmWxPda = StartMain(1)
        Dim page1 As New frmSettings
        page1.MyOwner = main
        page1.Show()
        Assert.Equal("1", page1.txtPort.Text)
        page1.txtPort.Text = "abc"
        ' A port of "abc" must bring up the message box, leave the page open and keep "abc" out of
        ' the file.
        Assert.True(AnswerMessageBox(AddressOf page1.mnuNext.PerformClick))
        Assert.True(page1.Visible)
        Assert.DoesNotContain("abc", File.ReadAllText(IniFile))
        page1.txtAddress.Text = "localhost"
        page1.txtPort.Text = "9600"
        page1.txtAddressBackup.Text = "127.0.0.2"
        page1.txtPortBackup.Text = "9601"
        page1.txtClientId.Text = "42"
        page1.mnuNext.PerformClick()
        Assert.True(page1.IsDisposed)

        Dim page2 As New frmSettings2
        page2.MyOwner = main
        page2.Show()
        ' Index 2 of the type list is alarm type 3, as the reload below checks, since wxType slot
        ' 0 is unused.
        page2.cmbType.SelectedIndex = 2
        page2.txtWave.Text = "\w.wav"
        page2.cmbStyle.Text = "1 Minute"
        ' The Product To Wave box is stored as the type's atAwipsWave field.
        page2.chkProductToWave.Checked = True
        page2.cmbFore.Text = "Red"
        page2.mnuNext.PerformClick()

        Dim page3 As New frmSettings3
        page3.MyOwner = main
        page3.Show()
        page3.txtFontSize.Text = "x"
        ' A font size that is not a number is refused with a message, like the bad port.
        Assert.True(AnswerMessageBox(AddressOf page3.mnuSave.PerformClick))
        page3.txtFontSize.Text = "12"
        page3.chkWordWrap.Checked = True
        page3.mnuSave.PerformClick()
        Assert.Equal(12.0F, main.rtxtMessage.Font.Size)
        Assert.True(main.rtxtMessage.WordWrap)

        main.mnuExit.PerformClick()
        ' Clearing the address first means the value checked after the new main form loads can
        ' only have come from WxPda.ini.
        gblTCPAddress = String.Empty
        main = New frmWxPda
        main.Show()
        Assert.Equal("localhost", gblTCPAddress)
        Assert.Equal(9600, gblTCPPort)
        Assert.Equal("127.0.0.2", gblTCPAddressBackup)
        Assert.Equal(9601, gblTCPPortBackup)
        Assert.Equal(42, gblClientId)
        Assert.Equal(12.0F, main.rtxtMessage.Font.Size)
        Assert.Equal("\w.wav", wxType(3).atWave)
        Assert.Equal("1 Minute", wxType(3).atStyle)
        Assert.True(wxType(3).atAwipsWave)
        Assert.Equal(Color.Red.ToArgb, wxType(3).atColorFore)
        main.mnuExit.PerformClick()
    End Sub

    <Fact>
    Public Sub AlarmsListsActiveAlarmsAndTimerDropsExpiredOnes()
        Using server As New TestServer
            Dim main As frmWxPda = StartMain(server.Port)
            Connect(main, server)
            ' OLD expired 16 minutes ago and NEW is an hour ahead; both are still held until the
            ' alarm timer next runs.
            server.Send(Bulletin("B", 1, "OLD", "Old", Date.UtcNow.AddMinutes(-16).ToString("yyyy-MM-dd HH:mm:ss"), "OLD TEXT") &
                        Bulletin("B", 1, "NEW", "New", Date.UtcNow.AddHours(1).ToString("yyyy-MM-dd HH:mm:ss"), "NEW TEXT"))
            Assert.True(WaitFor(Function() wxAlarms.Count = 2))

            Dim alarms As New frmAlarms
            alarms.Show()
            Assert.Equal(2, alarms.lstAlarms.Items.Count)
            ' The list is newest first, so OLD is at index 1, and selecting it shows its counties
            ' joined by ", " above its text.
            Assert.StartsWith("New ", alarms.lstAlarms.Items(0).ToString)
            alarms.lstAlarms.SelectedIndex = 1
            Assert.Equal("Clay, Polk" & vbNewLine & "OLD TEXT", alarms.txtAlarm.Text)
            alarms.mnuExit.PerformClick()

            ' The expiry check runs every 60000 ms; at 50 ms it removes OLD and keeps NEW.
            Assert.Equal(60000, main.timActiveAlarm.Interval)
            main.timActiveAlarm.Interval = 50
            Assert.True(WaitFor(Function() wxAlarms.Count = 1))
            Assert.Equal("NEW", wxAlarms(0).aaAFOS)
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub FileDialogListsFolderAndSelectGivesPath()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "wxfd" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "a.wav"), "")
        Dim dialog As New frmFileDialog
        dialog.Show()
        Dim node As TreeNode = dialog.TreeView1.Nodes(0)
        ' The folder is split on "/", and Skip(1) drops the empty part before the leading slash,
        ' so each remaining name is one level of the tree below the root node.
        For Each part As String In folder.Split("/"c).Skip(1)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = part)
        Next
        node.Expand()
        Assert.Equal({"a.wav"}, node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        dialog.TreeView1.SelectedNode = node.Nodes(0)
        dialog.mnuSelect.PerformClick()
        ' SelectedFile is built with backslashes whatever the host's separator, so the expected
        ' path swaps each "/" for "\".
        Assert.Equal(folder.Replace("/", "\") & "\a.wav", dialog.SelectedFile)
    End Sub
End Class
