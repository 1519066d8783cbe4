Imports System.IO

Public Class ConnectionTests
    ''' <summary>
    ''' Expiry an hour ahead of UTC now, in the text form the test bulletins carry, so a bulletin
    ''' sent with it is not yet expired.
    ''' </summary>
    Private ReadOnly inFuture As String = Date.UtcNow.AddHours(1).ToString("yyyy-MM-dd HH:mm:ss")

    <Fact>
    Public Sub ConnectSendsHandshakeAndExitDisconnects()
        Using server As New TestServer
            Dim main As frmWxPda = StartMain(server.Port, "ClientId=7")
            Dim handshake As String = Connect(main, server)
            Dim ver As Version = GetType(frmWxPda).Assembly.GetName().Version
            ' With ClientId=7 the handshake carries the id as three digits, "007", then "PDA-" and
            ' the host name, then the major, minor and build of frmWxPda's assembly; InputChar
            ' separates the fields and MsgChar closes the message.
            Assert.Equal("C" & InputChar & "007" & InputChar & "PDA-" & Net.Dns.GetHostName() & InputChar &
                         ver.Major & "." & ver.Minor & "." & ver.Build & MsgChar, handshake)
            Assert.True(WaitFor(Function() main.txtAFOSDesc.Text = "Connected"))

            main.mnuExit.PerformClick()
            Assert.True(main.IsDisposed)
            Assert.True(WaitFor(AddressOf server.ClientClosed))
        End Using
    End Sub

    <Fact>
    Public Sub BulletinsShowNewestFirstWithTypeColoursAndNoDuplicateAlarm()
        Using server As New TestServer
            Dim main As frmWxPda = StartMain(server.Port, "Alarm Type 2=\s.wav|Once|1|0|-65536|-16777216|0")
            Connect(main, server)
            Dim second As String = Bulletin("B", 2, "SVRXYZ", "Storm", inFuture, "STORM WARNING" & vbNewLine & vbNewLine)
            ' The first bulletin and the first nine characters of the second go out in one send
            ' and the rest in another, so "Storm" shows only once the client has joined a message
            ' split across two reads.
            server.Send(Bulletin("B", 2, "TORABC", "Tornado Warning", inFuture, "TORNADO WARNING") & second.Substring(0, 9))
            server.Send(second.Substring(9))
            Assert.True(WaitFor(Function() main.txtAFOSDesc.Text = "Storm"))

            ' The newer bulletin's text comes first; the older one follows under a header of seven
            ' Chr(151) on each side of its description set off by Chr(183), and the storm text's
            ' two trailing line breaks come out as one.
            Dim header As String = New String(Chr(151), 7) & Chr(183) & "Tornado Warning" & Chr(183) & New String(Chr(151), 7)
            Assert.StartsWith("STORM WARNING" & vbNewLine & header & vbNewLine & "TORNADO WARNING" & vbNewLine, main.rtxtMessage.Text)
            ' -65536 and -16777216 in the type 2 setting are the ToArgb values of Red and Black,
            ' which the description box takes for a type 2 bulletin.
            Assert.Equal(Color.Red.ToArgb, main.txtAFOSDesc.ForeColor.ToArgb)
            Assert.Equal(Color.Black.ToArgb, main.txtAFOSDesc.BackColor.ToArgb)
            Assert.Equal({"SVRXYZ", "TORABC"}, wxRecentProduct.ToArray)
            Assert.Equal(2, wxAlarms.Count)
            Assert.Equal({"Clay", "Polk"}, wxAlarms(0).aaCounty)

            ' The same bulletin again: no second alarm, and the same code twice is listed once.
            server.Send(second)
            ' Searching from index 5 skips the first STORM, so this waits until the repeated
            ' bulletin's text has been added to the box.
            Assert.True(WaitFor(Function() main.rtxtMessage.Text.IndexOf("STORM", 5) > 0))
            Assert.Equal(2, wxAlarms.Count)
            Assert.Equal(2, wxRecentProduct.Count)
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub RequestSendsCodeAndReplyFillsRequestBox()
        Using server As New TestServer
            Dim main As frmWxPda = StartMain(server.Port)
            ' Before the first connect, in the first 5 s, the box says there is no connection.
            main.mnuRequest.PerformClick()
            ' The leading space and lower case are typed on purpose: the request sent below is
            ' "PTORABC", so the code is trimmed and upper-cased.
            gfRequest.txtProduct.Text = " torabc"
            gfRequest.mnuRequest.PerformClick()
            Assert.Equal("You are not connected to the Weather Message server.", gfRequest.txtBox.Text)
            Connect(main, server)
            gfRequest.mnuRequest.PerformClick()
            Assert.EndsWith(MsgChar & "PTORABC" & ChrW(255), server.ReceiveUntil("PTORABC"))

            Dim before As String = main.rtxtMessage.Text
            ' A reply of kind "R" goes only to the Request window: the main message box and the
            ' recent list stay as they were.
            server.Send(Bulletin("R", 0, "TORABC", "", "", "THE REPLY"))
            Assert.True(WaitFor(Function() gfRequest.txtBox.Text = "THE REPLY"))
            Assert.Equal(before, main.rtxtMessage.Text)
            Assert.Empty(wxRecentProduct)

            server.CloseClient()
            Assert.True(WaitFor(Function() main.txtAFOSDesc.Text = "Disconnected"))
            gfRequest.mnuRequest.PerformClick()
            Assert.Equal("You are not connected to the Weather Message server.", gfRequest.txtBox.Text)
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub RecentListsCodesNewestFirstAndKeyRequestsTheSelected()
        Using server As New TestServer
            Dim main As frmWxPda = StartMain(server.Port)
            Connect(main, server)
            server.Send(Bulletin("B", 0, "AAA", "A", "", "A") & Bulletin("B", 0, "BBB", "B", "", "B"))
            Assert.True(WaitFor(Function() wxRecentProduct.Count = 2))

            Dim recent As New frmRecent
            recent.MyOwner = main
            recent.Show()
            ' Index 1 of the newest-first list is AAA; OnKeyPress is protected, so reflection
            ' drives the key events.
            Assert.Equal({"BBB", "AAA"}, recent.lstRecent.Items.Cast(Of String).ToArray)
            recent.lstRecent.SelectedIndex = 1
            Dim onKeyPress As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Only Enter requests: another key sends nothing and opens no Request window.
            onKeyPress.Invoke(recent.lstRecent, {New KeyPressEventArgs("a"c)})
            Assert.Null(gfRequest)
            onKeyPress.Invoke(recent.lstRecent, {New KeyPressEventArgs(ChrW(13))})
            server.ReceiveUntil("PAAA" & ChrW(255))
            Assert.True(gfRequest.Visible)
            Assert.Equal("AAA", gfRequest.txtProduct.Text)
            recent.mnuExit.PerformClick()
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub LossShowsDisconnectedAndRetryGoesToBackup()
        Using server As New TestServer, backup As New TestServer
            Dim main As frmWxPda = StartMain(server.Port, "TCPAddressBackup=127.0.0.1", "TCPPortBackup=" & backup.Port)
            Connect(main, server)
            server.CloseClient()
            Assert.True(WaitFor(Function() main.txtAFOSDesc.Text = "Disconnected"))
            ' After a loss the reconnect timer runs at 60000 ms; cutting it to 50 lets the retry
            ' happen within the test, and the handshake must reach the backup named in the
            ' settings.
            Assert.True(main.timTcpTimer.Enabled)
            Assert.Equal(60000, main.timTcpTimer.Interval)

            main.timTcpTimer.Interval = 50
            backup.Accept()
            Assert.StartsWith("C" & InputChar, backup.ReceiveUntil(MsgChar))
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub KeepAliveSendsZWhileConnected()
        Using server As New TestServer
            Dim main As frmWxPda = StartMain(server.Port)
            Connect(main, server)
            Assert.True(WaitFor(Function() main.timKeepAlive.Enabled))
            ' The keep-alive runs every 180000 ms once connected; at 50 ms the server must see a
            ' bare "Z" between two MsgChar.
            Assert.Equal(180000, main.timKeepAlive.Interval)
            main.timKeepAlive.Interval = 50
            Assert.EndsWith(MsgChar & "Z" & MsgChar, server.ReceiveUntil("Z" & MsgChar))
            main.mnuExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SoundStylesLoopUntilSilenceAndProductWaveIsPreferred()
        ' PlaySound writes each call to standard output here, so the test captures the console to
        ' see which sounds start and stop.
        Dim output As New StringWriter
        Dim console As TextWriter = System.Console.Out
        Dim sounds As String = Path.Combine(Path.GetDirectoryName(IniFile), "Sounds")
        Directory.CreateDirectory(sounds)
        File.WriteAllText(Path.Combine(sounds, "TOR.wav"), "")
        System.Console.SetOut(output)
        Try
            Using server As New TestServer
                Dim main As frmWxPda = StartMain(server.Port, "Alarm Type 3=\siren.wav|Continous|1|0|-1|-1|0",
                                                 "Alarm Type 4=\one.wav|1 Minute|1|0|-1|-1|1")
                Connect(main, server)
                server.Send(Bulletin("B", 3, "SVRXYZ", "Siren", "", "X"))
                Assert.True(WaitFor(Function() main.wxPlayingSound))
                ' &H20009 is SND_FILENAME Or SND_LOOP Or SND_ASYNC (&H20000 + &H8 + &H1): the
                ' "Continous" style plays the type's wave looping until silenced.
                Assert.Contains("PlaySound: \siren.wav flags &H20009", output.ToString)

                main.mnuSilence.PerformClick()
                Assert.False(main.wxPlayingSound)
                ' Silence passes an empty file name, which logs "PlaySound: stop"; carriage
                ' returns are dropped so the check holds with either line ending.
                Assert.EndsWith("PlaySound: stop" & vbLf, output.ToString.Replace(vbCr, ""))

                ' Product To Wave: Sounds\TOR.wav beside the program is found by the code's first three characters.
                server.Send(Bulletin("B", 4, "TORABC", "Tornado", "", "Y"))
                Assert.True(WaitFor(Function() main.wxPlayingSound))
                ' Type 4 sets its last field, so the product's wave wins over \one.wav; its "1
                ' Minute" style also loops, and timSoundAlarm ends it, here after 50 ms.
                Assert.Contains("Sounds\TOR.wav flags &H20009", output.ToString)
                Assert.True(main.timSoundAlarm.Enabled)
                main.timSoundAlarm.Interval = 50
                Assert.True(WaitFor(Function() Not main.wxPlayingSound))
                main.mnuExit.PerformClick()
            End Using
        Finally
            ' Restored in Finally so a failed assert does not leave later tests writing into the
            ' captured writer.
            System.Console.SetOut(console)
        End Try
    End Sub
End Class
