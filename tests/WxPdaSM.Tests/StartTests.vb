Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub StartLoadsIniAndConnectsAfterFiveSeconds()
        Using server As New TestServer
            ' The extra lines add a backup address, a client id, font settings and a
            ' pipe-separated alarm entry to WxPda.ini, after the primary address and port that
            ' StartMain writes.
            Dim main As frmWxPda = StartMain(server.Port, "TCPAddressBackup=10.9.9.9", "ClientId=12", "FontSize=10",
                                             "WordWrap=True", "Alarm Type 5=\a.wav|Continous|0|1|-16777216|-1|1")
            Assert.Equal("127.0.0.1", gblTCPAddress)
            Assert.Equal(server.Port, gblTCPPort)
            ' No TCPPortBackup line is written, so the backup port is expected to take the primary
            ' port.
            Assert.Equal(server.Port, gblTCPPortBackup)
            Assert.Equal("10.9.9.9", gblTCPAddressBackup)
            Assert.Equal(12, gblClientId)
            Assert.Equal(10.0F, main.rtxtMessage.Font.Size)
            Assert.True(main.rtxtMessage.WordWrap)
            With wxType(5)
                Assert.Equal("\a.wav", .atWave)
                Assert.Equal("Continous", .atStyle)
                Assert.False(.atPopUp)
                Assert.True(.atOnTop)
                Assert.Equal(Color.Black.ToArgb, .atColorFore)
                Assert.True(.atAwipsWave)
            End With
            ' Type 6 has no line in the file, so its style falls back to "Once".
            Assert.Equal("Once", wxType(6).atStyle)

            ' The first try goes to the primary server, five seconds after load.
            Assert.Equal(5000, main.timTcpTimer.Interval)
            ' A short interval lets the first try happen at once rather than after five seconds.
            main.timTcpTimer.Interval = 50
            server.Accept()
            ' The connect message begins with "C", then InputChar, then ClientId 12 written as
            ' "012".
            Assert.StartsWith("C" & InputChar & "012", server.ReceiveUntil(MsgChar))
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub IniSaveKeepsOtherLinesAndMissingKeyGivesDefault()
        ' TCPPort appears under two sections, with a further section after Settings, so each save
        ' and read must touch only its named section.
        File.WriteAllLines(IniFile, {"[Other]", "TCPPort=1", "", "[Settings]", "TCPPort=2", "Alarm Type 1=old", "", "[Last]", "X=3"})
        Dim ini As New WxIni
        ini.SaveSetting("WxPda", "Settings", "Alarm Type 1", "\a b.wav|Once")
        ini.SaveSetting("WxPda", "Settings", "ClientId", "7")
        ' A section missing from the file is still written and read back.
        ini.SaveSetting("WxPda", "New", "Key", "v")

        Assert.Equal("\a b.wav|Once", ini.GetSetting("WxPda", "Settings", "Alarm Type 1", ""))
        Assert.Equal("7", ini.GetSetting("WxPda", "Settings", "ClientId", ""))
        Assert.Equal("v", ini.GetSetting("WxPda", "New", "Key", ""))
        Assert.Equal("2", ini.GetSetting("WxPda", "Settings", "TCPPort", 9501))
        Assert.Equal("1", ini.GetSetting("WxPda", "Other", "TCPPort", 9501))
        Assert.Equal("3", ini.GetSetting("WxPda", "Last", "X", 0))
        Assert.Equal("9501", ini.GetSetting("WxPda", "Settings", "Missing", 9501))
        File.Delete(IniFile)
        ' Once the file is gone, the default is returned.
        Assert.Equal("dflt", ini.GetSetting("WxPda", "Settings", "TCPPort", "dflt"))
    End Sub
End Class
