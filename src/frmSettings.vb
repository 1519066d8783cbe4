''' <summary>
''' Shows the primary and backup server address and port and the client id from the module-wide
''' settings. The Next menu item checks that the two ports and the id parse as whole numbers, then
''' writes all five values to the Settings section of WxPda.ini, copies them into the globals,
''' clears wxCurrentAddress and closes. On a refused entry it shows a message and returns, leaving
''' the file, the globals and the open form untouched so the user can correct the field.
''' </summary>
Public Class frmSettings

    Private gfOwnerForm As frmWxPda
    Public WriteOnly Property MyOwner() As frmWxPda
        Set(ByVal Value As frmWxPda)
            gfOwnerForm = Value
        End Set
    End Property

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load current settings info
        txtAddress.Text = gblTCPAddress
        txtPort.Text = gblTCPPort.ToString
        txtAddressBackup.Text = gblTCPAddressBackup
        txtPortBackup.Text = gblTCPPortBackup.ToString
        txtClientId.Text = gblClientId.ToString
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        'close form
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNext.Click
        Dim port As Integer
        Dim portBackup As Integer
        Dim clientId As Integer

        ' frmWxPda_Load reads these back with CInt, so anything but a whole number is refused.
        If Not Integer.TryParse(txtPort.Text, port) Or Not Integer.TryParse(txtPortBackup.Text, portBackup) _
                Or Not Integer.TryParse(txtClientId.Text, clientId) Then
            MsgBox("The ports and the client id must be whole numbers.", MsgBoxStyle.Exclamation, "Settings")
            Exit Sub
        End If

        'Save new settings into INI file
        Dim oIni As New WxIni
        ' Each SaveSetting call rereads and rewrites the whole file. The ports and the id are
        ' written from the parsed integers, so a typed " +9600" is stored as 9600. The addresses
        ' are trimmed both here and below, so the file and the globals agree.
        oIni.SaveSetting("WxPda", "Settings", "TCPAddress", txtAddress.Text.Trim)
        oIni.SaveSetting("WxPda", "Settings", "TCPPort", port.ToString)
        oIni.SaveSetting("WxPda", "Settings", "TCPAddressBackup", txtAddressBackup.Text.Trim)
        oIni.SaveSetting("WxPda", "Settings", "TCPPortBackup", portBackup.ToString)
        oIni.SaveSetting("WxPda", "Settings", "ClientId", clientId.ToString)

        gblTCPAddress = txtAddress.Text.Trim
        gblTCPPort = port
        gblTCPAddressBackup = txtAddressBackup.Text.Trim
        gblTCPPortBackup = portBackup
        gblClientId = clientId
        ' The next connect starts again at the (new) primary server.
        wxCurrentAddress = String.Empty

        Me.Close()
    End Sub
End Class
