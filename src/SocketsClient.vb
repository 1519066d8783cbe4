Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' The TCP link to the bulletin server. Text goes both ways one byte per character
''' (ISO-8859-1). The events are raised from the background thread that connects and reads.
''' </summary>
Public Class SocketsClient
    Public Event onConnect()
    Public Event onDataArrival(ByVal Data As String, ByVal TotalBytes As Integer)
    Public Event onDisconnect()
    Public Event onSocketError(ByVal ErrorCode As Integer, ByVal Description As String)
    Public Event onError(ByVal Description As String)

    Private Shared ReadOnly wire As Encoding = Encoding.GetEncoding(28591)
    Private client As TcpClient

    Public ReadOnly Property HostName() As String
        Get
            Return Dns.GetHostName()
        End Get
    End Property

    ''' <summary>
    ''' Connects in the background, then keeps reading until the connection ends.
    ''' </summary>
    Public Sub Connect(ByVal Address As String, ByVal Port As Integer)
        Dim newClient As New TcpClient
        client = newClient
        Dim reader As New Thread(Sub() Run(newClient, Address, Port))
        reader.IsBackground = True
        reader.Start()
    End Sub

    Private Sub Run(ByVal runClient As TcpClient, ByVal Address As String, ByVal Port As Integer)
        Dim buffer(4095) As Byte
        Dim count As Integer
        Dim failure As Exception = Nothing
        Try
            runClient.Connect(Address, Port)
            RaiseEvent onConnect()
            Do
                count = runClient.GetStream.Read(buffer, 0, buffer.Length)
                If count = 0 Then Exit Do
                RaiseEvent onDataArrival(wire.GetString(buffer, 0, count), count)
            Loop
        Catch ex As Exception
            failure = ex
        End Try

        ' A connection that the program closed itself ends here without an event.
        If runClient IsNot client Then Exit Sub
        client = Nothing
        runClient.Close()
        If failure Is Nothing Then
            RaiseEvent onDisconnect()
            Exit Sub
        End If
        Dim sockErr As SocketException = TryCast(If(TypeOf failure Is SocketException, failure, failure.InnerException), SocketException)
        If sockErr IsNot Nothing Then
            RaiseEvent onSocketError(sockErr.ErrorCode, sockErr.Message)
        Else
            RaiseEvent onError(failure.Message)
        End If
    End Sub

    Public Sub SendData(ByVal Data As String)
        Dim bytes() As Byte = wire.GetBytes(Data)
        client.GetStream.Write(bytes, 0, bytes.Length)
    End Sub

    Public Function Connected() As Boolean
        Return client IsNot Nothing AndAlso client.Connected
    End Function

    ''' <summary>
    ''' Closes the connection quietly: no event follows.
    ''' </summary>
    Public Sub Disconnect()
        Dim oldClient As TcpClient = client
        client = Nothing
        If oldClient IsNot Nothing Then oldClient.Close()
    End Sub
End Class
