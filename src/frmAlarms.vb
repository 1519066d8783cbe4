Public Class frmAlarms

    ''' <summary>
    ''' The alarms as they stood when the form opened, so the list keeps matching them when the
    ''' expiry timer drops one meanwhile.
    ''' </summary>
    Private alarmList As List(Of wxActiveAlarm)

    Private Sub frmAlarms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Newest first, as frmWxPda keeps them.
        alarmList = New List(Of wxActiveAlarm)(wxAlarms)
        Me.lstAlarms.Items.Clear()
        For Each wxAlarm As wxActiveAlarm In alarmList
            Me.lstAlarms.Items.Add(wxAlarm.aaAFOSDesc & " " & wxAlarm.aaExpireDate.ToString("g"))
        Next
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub lstAlarms_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAlarms.SelectedIndexChanged
        If Me.lstAlarms.SelectedIndex < 0 Then Exit Sub
        With alarmList(Me.lstAlarms.SelectedIndex)
            Me.txtAlarm.Text = Join(.aaCounty, ", ") & vbNewLine & .aaText
        End With
    End Sub
End Class
