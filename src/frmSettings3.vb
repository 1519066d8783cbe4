Public Class frmSettings3

    Private gfOwnerForm As frmWxPda
    Public WriteOnly Property MyOwner() As frmWxPda
        Set(ByVal Value As frmWxPda)
            gfOwnerForm = Value
        End Set
    End Property

    Private Sub frmSettings3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load current settings info
        txtFontSize.Text = gblFontSize.ToString
        chkWordWrap.Checked = gblWordWrap
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        'close form
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Dim fontSize As Single

        ' frmWxPda_Load reads the size back with CSng and makes a font of it.
        If Not Single.TryParse(txtFontSize.Text, fontSize) OrElse fontSize <= 0 Then
            MsgBox("The font size must be a number above 0.", MsgBoxStyle.Exclamation, "Settings")
            Exit Sub
        End If

        'Save new settings into INI file
        Dim oIni As New WxIni
        oIni.SaveSetting("WxPda", "Settings", "FontSize", fontSize.ToString)
        oIni.SaveSetting("WxPda", "Settings", "WordWrap", chkWordWrap.Checked.ToString)
        gblFontSize = fontSize
        gblWordWrap = chkWordWrap.Checked

        ' The main window's message box takes them at once, as at load.
        gfOwnerForm.rtxtMessage.WordWrap = gblWordWrap
        gfOwnerForm.rtxtMessage.Font = New Font(gfOwnerForm.rtxtMessage.Font.Name, gblFontSize, FontStyle.Regular)

        Me.Close()
    End Sub
End Class
