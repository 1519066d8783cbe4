Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

' The forms share the program's global state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the bulletin server in a test: a listener on 127.0.0.1 and the one client that connects.
''' </summary>
Friend Class TestServer
    Implements IDisposable
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    Private client As TcpClient
    Private received As String = String.Empty

    Public Sub New()
        listener.Start()
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Accept()
        Assert.True(WaitFor(Function() listener.Pending()), "no client connected")
        client = listener.AcceptTcpClient()
    End Sub

    ''' <summary>
    ''' Waits until what the client sent holds text, and gives all of it.
    ''' </summary>
    Public Function ReceiveUntil(ByVal text As String) As String
        Dim buffer(4095) As Byte
        WaitFor(Function()
                    Do While client.Available > 0
                        Dim count As Integer = client.GetStream.Read(buffer, 0, buffer.Length)
                        received &= Encoding.GetEncoding(28591).GetString(buffer, 0, count)
                    Loop
                    Return received.Contains(text)
                End Function)
        Assert.Contains(text, received)
        Return received
    End Function

    Public Sub Send(ByVal text As String)
        Dim bytes() As Byte = Encoding.GetEncoding(28591).GetBytes(text)
        client.GetStream.Write(bytes, 0, bytes.Length)
    End Sub

    Public Function ClientClosed() As Boolean
        Return client.Client.Poll(0, SelectMode.SelectRead) AndAlso client.Available = 0
    End Function

    Public Sub CloseClient()
        client.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If client IsNot Nothing Then client.Close()
        listener.Stop()
    End Sub
End Class

Friend Module Helpers
    ''' <summary>
    ''' Keeps the forms' message loop going until the condition holds, ten seconds at the most.
    ''' </summary>
    Friend Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until condition()
            If Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    Friend ReadOnly IniFile As String = Path.Combine(Path.GetDirectoryName(GetType(WxIni).Assembly.Location), "WxPda.ini")

    ''' <summary>
    ''' A bulletin on the wire: MsgChar, the twelve fields joined by InputChar, ChrW(250).
    ''' </summary>
    Friend Function Bulletin(ByVal kind As String, ByVal type As Integer, ByVal code As String, ByVal desc As String,
                             ByVal expiry As String, ByVal text As String) As String
        Return MsgChar & Join({kind, type.ToString, code, "12:00", text, desc, expiry, "Clay;Polk", "", "", code, text}, InputChar) & ChrW(250)
    End Function

    ''' <summary>
    ''' Writes WxPda.ini pointing at the port, then opens the main window as the program does.
    ''' </summary>
    Friend Function StartMain(ByVal port As Integer, ParamArray extraLines() As String) As frmWxPda
        ' A window left by another test is closed, and its timers stopped, as the program's end would.
        If gfMainForm IsNot Nothing Then
            If Not gfMainForm.IsDisposed Then gfMainForm.mnuExit.PerformClick()
            gfMainForm.timKeepAlive.Enabled = False
            gfMainForm.timTcpTimer.Enabled = False
            gfMainForm.timActiveAlarm.Enabled = False
        End If
        gfRequest = Nothing
        File.WriteAllLines(IniFile, {"[Settings]", "TCPAddress=127.0.0.1", "TCPPort=" & port}.Concat(extraLines).ToArray)
        Dim main As New frmWxPda
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' Runs the action, closing the message box that it opens; gives whether one opened.
    ''' </summary>
    Friend Function AnswerMessageBox(ByVal action As Action) As Boolean
        Dim seen As Boolean = False
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.GetType.Name = "MessageBoxForm" Then
                                            seen = True
                                            f.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Stop()
        Return seen
    End Function

    Friend Function Connect(ByVal main As frmWxPda, ByVal server As TestServer) As String
        main.mnuConnect.PerformClick()
        server.Accept()
        Return server.ReceiveUntil(MsgChar)
    End Function
End Module
