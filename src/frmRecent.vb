''' <summary>
''' Shows the product titles held in the shared wxRecentProduct list and rebuilds the list from it
''' every 10 seconds. Pressing Enter on an entry fills the shared request form with that title. When
''' the owner form's WinSock is connected, it also sends the request through that connection. The
''' timer is stopped while a request is handled and when the form exits.
''' </summary>
Public Class frmRecent

    Private gfOwnerForm As frmWxPda

    ''' <summary>
    ''' Must be set before the user presses Enter in the list, since the request is sent through
    ''' this form's connection.
    ''' </summary>
    Public WriteOnly Property MyOwner() As frmWxPda
        Set(ByVal value As frmWxPda)
            gfOwnerForm = value
        End Set
    End Property

    Private Sub frmRecent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim str As String

        Me.lstRecent.Items.Clear()
        For Each str In wxRecentProduct
            Me.lstRecent.Items.Add(str)
        Next

        timUpdate.Interval = 10000
        timUpdate.Enabled = True
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        timUpdate.Enabled = False
        Me.Close()
    End Sub

    Private Sub lstRecent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstRecent.KeyPress
        Dim strTitle As String = String.Empty

        ' Only Enter requests the selected product.
        If e.KeyChar <> ChrW(13) Then Exit Sub

        timUpdate.Enabled = False
        Try
            ' With nothing selected, SelectedIndex is -1 and the lookup throws, so the handler
            ' restarts the timer and returns without sending.
            strTitle = Me.lstRecent.Items(Me.lstRecent.SelectedIndex).ToString
        Catch ex As Exception
            timUpdate.Enabled = True
            Exit Sub
        End Try

        If strTitle.Length > 0 Then
            ' The request form is shared and created only when absent, so an open one is reused.
            If gfRequest Is Nothing Then gfRequest = New frmRequest
            gfRequest.txtProduct.Text = strTitle

            If gfOwnerForm.WinSock.Connected Then
                ' A title " metar " goes out as "PMETAR" followed by ChrW(255), the same format
                ' frmRequest sends.
                gfOwnerForm.WinSock.SendData("P" + strTitle.Trim.ToUpper + ChrW(255))
            Else
                gfRequest.txtBox.Text = "You are not connected to the Weather Message server."
            End If

            gfRequest.Show()
        End If
        timUpdate.Enabled = True
    End Sub

    Private Sub timUpdate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timUpdate.Tick
        Dim strLine As String

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor()
        Me.lstRecent.BeginUpdate()
        ' Clearing drops the current selection; BeginUpdate and EndUpdate keep the list from
        ' redrawing for each added item.
        Me.lstRecent.Items.Clear()
        For Each strLine In wxRecentProduct
            Me.lstRecent.Items.Add(strLine)
        Next
        Me.lstRecent.EndUpdate()
        Cursor.Current = System.Windows.Forms.Cursors.Default()
    End Sub
End Class
