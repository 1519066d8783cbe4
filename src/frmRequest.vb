''' <summary>
''' Lets the user type a product code and request it from the server through the main form's
''' WinSock, with status text shown in txtBox. On load, txtBox takes its word wrap and font size
''' from the global settings.
''' </summary>
Public Class frmRequest

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
        ' Clearing the shared reference makes frmRecent create a new request form next time.
        gfRequest = Nothing
    End Sub

    Private Sub mnuRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRequest.Click
        ' An empty or blank code sends nothing.
        If Me.txtProduct.Text.Trim.Length > 0 Then
            Me.txtBox.Text = "Requesting " + Me.txtProduct.Text
            ' WinSock is Nothing until the first connect, 5 s after start.
            If Not gfMainForm.WinSock Is Nothing AndAlso gfMainForm.WinSock.Connected Then
                ' The code is trimmed and upper-cased, so " kmz " is sent as "PKMZ" followed by
                ' ChrW(255).
                gfMainForm.WinSock.SendData("P" + Me.txtProduct.Text.Trim.ToUpper + ChrW(255))
            Else
                Me.txtBox.Text = "You are not connected to the Weather Message server."
            End If
        End If
    End Sub

    Private Sub frmRequest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim newFont As System.Drawing.Font

        Me.txtBox.WordWrap = gblWordWrap
        newFont = New System.Drawing.Font(Me.txtBox.Font.Name, gblFontSize, FontStyle.Regular)
        Me.txtBox.Font = newFont
    End Sub

    Private Sub txtProduct_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProduct.GotFocus
        ' SIP is shown only while the product box has focus.
        SIP.Show()
    End Sub

    Private Sub txtProduct_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProduct.LostFocus
        SIP.Hide()
    End Sub
End Class
