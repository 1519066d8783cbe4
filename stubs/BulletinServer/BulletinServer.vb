' Stand-in for the bulletin server, which can't be had: a small working replacement that speaks
' the program's wire format on 127.0.0.1. Bulletins are typed on standard input, one a line:
'   type|code|description|expiry|counties|text      (text writes line breaks as \n)
' Usage: mono BulletinServer.exe [port]   (default 9501)
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module BulletinServer
    Private Const MsgChar As Char = ChrW(255)
    Private Const InputChar As Char = ChrW(254)
    Private Const EndChar As Char = ChrW(250)
    Private ReadOnly wire As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly clients As New List(Of TcpClient)
    ' The latest text of each product code, for requests.
    Private ReadOnly products As New Dictionary(Of String, String)

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 9501)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & port)
        Dim acceptThread As New Thread(Sub()
                                           Do
                                               Dim client As TcpClient = listener.AcceptTcpClient()
                                               SyncLock clients
                                                   clients.Add(client)
                                               End SyncLock
                                               Dim reader As New Thread(Sub() Serve(client))
                                               reader.IsBackground = True
                                               reader.Start()
                                           Loop
                                       End Sub)
        acceptThread.IsBackground = True
        acceptThread.Start()

        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            If line.Trim.Length > 0 Then Broadcast(line)
            line = Console.ReadLine()
        Loop
    End Sub

    Private Sub Broadcast(ByVal line As String)
        Dim f() As String = line.Split("|"c)
        If f.Length < 6 Then
            Console.WriteLine("A bulletin is type|code|description|expiry|counties|text")
            Return
        End If
        Dim code As String = f(1).Trim.ToUpper
        Dim text As String = String.Join("|", f, 5, f.Length - 5).Replace("\n", vbCrLf)
        SyncLock products
            products(code) = text
        End SyncLock
        Dim message As String = Pack("B", f(0).Trim, code, f(2), f(3).Trim, f(4), text)
        SyncLock clients
            For Each client As TcpClient In clients.ToArray
                Try
                    Send(client, message)
                Catch ex As Exception
                    clients.Remove(client)
                End Try
            Next
            Console.WriteLine("Sent " & code & " to " & clients.Count & " client(s)")
        End SyncLock
    End Sub

    ''' <summary>
    ''' MsgChar, the twelve fields joined by InputChar, then ChrW(250).
    ''' </summary>
    Private Function Pack(ByVal kind As String, ByVal type As String, ByVal code As String, ByVal desc As String,
                          ByVal expiry As String, ByVal counties As String, ByVal text As String) As String
        Dim fields() As String = {kind, type, code, Date.Now.ToString("HH:mm"), text, desc, expiry, counties, "", "", code, text}
        Return MsgChar & String.Join(InputChar, fields) & EndChar
    End Function

    Private Sub Send(ByVal client As TcpClient, ByVal message As String)
        Dim bytes() As Byte = wire.GetBytes(message)
        client.GetStream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>
    ''' Reads one client's messages, each ending in MsgChar: "C" the handshake, "Z" the
    ''' keep-alive, "P" + code a request.
    ''' </summary>
    Private Sub Serve(ByVal client As TcpClient)
        Dim buffer(4095) As Byte
        Dim pending As String = String.Empty
        Try
            Do
                Dim count As Integer = client.GetStream.Read(buffer, 0, buffer.Length)
                If count = 0 Then Exit Do
                pending &= wire.GetString(buffer, 0, count)
                Do While pending.IndexOf(MsgChar) >= 0
                    Dim message As String = pending.Substring(0, pending.IndexOf(MsgChar))
                    pending = pending.Substring(message.Length + 1)
                    Answer(client, message)
                Loop
            Loop
        Catch ex As Exception
        End Try
        Console.WriteLine("Client gone")
        SyncLock clients
            clients.Remove(client)
        End SyncLock
        client.Close()
    End Sub

    Private Sub Answer(ByVal client As TcpClient, ByVal message As String)
        If message.StartsWith("C") Then
            Dim f() As String = message.Split(InputChar)
            Console.WriteLine("Handshake: client " & f(1) & ", host " & f(2) & ", version " & f(3))
        ElseIf message = "Z" Then
            Console.WriteLine("Keep-alive")
        ElseIf message.StartsWith("P") Then
            Dim code As String = message.Substring(1)
            Dim text As String = Nothing
            Console.WriteLine("Request: " & code)
            SyncLock products
                If Not products.TryGetValue(code, text) Then text = "No product " & code & " is held."
            End SyncLock
            SyncLock clients
                Send(client, Pack("R", "0", code, "", "", "", text))
            End SyncLock
        Else
            Console.WriteLine("Unknown: " & message)
        End If
    End Sub
End Module
