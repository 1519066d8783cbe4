' Stand-in for the OpenNETCF library of Windows CE, which is device-only and not served by any
' registry. Only the members that the program calls, over plain .NET.
Imports System.Net.NetworkInformation

Namespace Global.OpenNETCF.Net
    Public Enum ConnectionMode
        [Shared]
    End Enum

    Public Enum ConnectionStatus
        Disconnected
        Connected
    End Enum

    ''' <summary>
    ''' The device's connection manager. Here a network "connection" is whatever this machine has:
    ''' Status says whether any network interface is up.
    ''' </summary>
    Public Class ConnectionManager
        Public Event Connected As EventHandler
        Public Event Disconnected As EventHandler

        Public Sub Connect(ByVal async As Boolean, ByVal mode As ConnectionMode)
            If Status = ConnectionStatus.Connected Then RaiseEvent Connected(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Status() As ConnectionStatus
            Get
                If NetworkInterface.GetIsNetworkAvailable() Then Return ConnectionStatus.Connected
                Return ConnectionStatus.Disconnected
            End Get
        End Property

        Public Sub RequestDisconnect()
            RaiseEvent Disconnected(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace Global.OpenNETCF.Windows.Forms
    Public Class ListBox2
        Inherits System.Windows.Forms.ListBox
    End Class

    Public Class Button2
        Inherits System.Windows.Forms.Button
    End Class
End Namespace
