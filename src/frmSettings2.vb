' Lets the user edit the settings of alarm types 1 to 20 and save them to the INI file. Load
' copies the global wxType entries into the working array wsTempType and shows type 1. Switching
' types in cmbType first writes the controls back into the slot named by wsLastType, then loads
' the new slot. Save copies every slot back to wxType and writes each one out. Each colour combo's
' BackColor holds the chosen colour, looked up by name in wColors.
Imports System.Reflection

Public Class frmSettings2
    ''' <summary>
    ''' Working copy of wxType, so edits are dropped if the form closes without saving; only indices
    ''' 1 to 20 are used.
    ''' </summary>
    Private wsTempType(20) As wxAlarmTypes
    ''' <summary>
    ''' Index of the type currently shown in the controls, and the slot that receives their values
    ''' on the next switch or save.
    ''' </summary>
    Private wsLastType As Integer
    ''' <summary>
    ''' Maps each named Color property to its value, filled during Load, so the combos can turn a
    ''' selected name into a colour.
    ''' </summary>
    Private wColors As New Dictionary(Of String, System.Drawing.Color)



    Private gfOwnerForm As frmWxPda
    Public WriteOnly Property MyOwner() As frmWxPda
        Set(ByVal Value As frmWxPda)
            gfOwnerForm = Value
        End Set
    End Property

    Private Sub frmSettings2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load current settings info

        Dim i As Integer

        For i = 1 To 20
            wsTempType(i) = wxType(i)
        Next

        ' These are set before cmbType.Text, so if that assignment raises the change handler, it
        ' stores slot 1's own values back into slot 1.
        wsLastType = 1
        txtWave.Text = wsTempType(1).atWave
        cmbStyle.Text = wsTempType(1).atStyle
        chkProductToWave.Checked = wsTempType(1).atAwipsWave
        cmbFore.BackColor = Color.FromArgb(wsTempType(1).atColorFore)
        cmbBack.BackColor = Color.FromArgb(wsTempType(1).atColorBack)

        'Set Type Option
        cmbType.Text = "1"

        ' Get a type object representing the Color object...
        Dim type As Type = GetType(Color)
        ' ...and get all of the properties ...and prepare some index variable.
        Dim props() As PropertyInfo = type.GetProperties()
        Dim prop As PropertyInfo

        For Each prop In props
            ' Transparent is left out of both lists.
            If prop.PropertyType.Name = "Color" And prop.Name <> "Transparent" Then
                cmbFore.Items.Add(prop.Name)
                cmbBack.Items.Add(prop.Name)
                Dim getter As MethodInfo = prop.GetGetMethod()
                ' The Color properties are Shared, so the target passed to Invoke is ignored.
                Dim thisColor As Color = CType(getter.Invoke(Color.AliceBlue, Nothing), Color)
                ' Or an empty Color.



                wColors.Add(prop.Name, thisColor)

                ' Preselects the name whose Color equals the stored colour; if no name matches,
                ' the combo text stays as it was.
                If cmbFore.BackColor = thisColor Then
                    cmbFore.Text = prop.Name
                End If

                If cmbBack.BackColor = thisColor Then
                    cmbBack.Text = prop.Name
                End If

            End If
        Next prop

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        'close form
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNext.Click
        'Save new settings into INI file

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        'Save these setting even if you forget.
        With wsTempType(wsLastType)
            .atWave = txtWave.Text
            .atStyle = cmbStyle.Text
            .atAwipsWave = chkProductToWave.Checked
            .atColorBack = cmbBack.BackColor.ToArgb
            .atColorFore = cmbFore.BackColor.ToArgb
        End With


        Dim a As Integer
        Dim oIni As New WxIni
        For a = 1 To 20
            wxType(a) = wsTempType(a)

            ' Fields are joined with "|" in a fixed order: wave, style, popup, on-top, fore, back,
            ' AWIPS flag. atPopUp and atOnTop are not edited here, so their values pass through
            ' unchanged.
            oIni.SaveSetting("WxPda", "Settings", "Alarm Type " & a, Trim(wxType(a).atWave) & "|" & wxType(a).atStyle & "|" & wxType(a).atPopUp.ToString & "|" & wxType(a).atOnTop.ToString & "|" & wxType(a).atColorFore.ToString & "|" & wxType(a).atColorBack.ToString & "|" & wxType(a).atAwipsWave.ToString)
        Next

        Me.Close()
    End Sub


    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged



        'Store current type
        With wsTempType(wsLastType)
            .atWave = txtWave.Text
            .atStyle = cmbStyle.Text
            .atAwipsWave = chkProductToWave.Checked
            .atColorBack = cmbBack.BackColor.ToArgb
            .atColorFore = cmbFore.BackColor.ToArgb
        End With


        ' The combo text must parse as a number from 1 to 20, or CInt or the array index fails.
        wsLastType = CInt(cmbType.Text)
        With wsTempType(wsLastType)
            txtWave.Text = .atWave
            cmbStyle.Text = .atStyle
            chkProductToWave.Checked = .atAwipsWave
            cmbBack.BackColor = Color.FromArgb(.atColorBack)
            cmbFore.BackColor = Color.FromArgb(.atColorFore)
        End With
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Check if the Sounds directory exist
        If Not System.IO.File.Exists(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\Sounds\") Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\Sounds\")
        End If
        If Not System.IO.File.Exists("\My Documents\Sounds\") Then
            System.IO.Directory.CreateDirectory("\My Documents\Sounds\")
        End If

        Dim oFile As New frmFileDialog
        oFile.ShowDialog()

        If oFile.SelectedFile.Length > 0 Then
            txtWave.Text = oFile.SelectedFile
            ' Plays the chosen file asynchronously as a preview.
            PlaySound(txtWave.Text, IntPtr.Zero, SND_FILENAME Or SND_ASYNC)
        End If
        oFile.Dispose()
    End Sub

    Private Sub cmbFore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFore.SelectedIndexChanged
        ' Empty text is skipped; a non-empty name must be a key in wColors.
        If cmbFore.Text.Length > 0 Then
            cmbFore.BackColor = wColors.Item(cmbFore.Text)
        End If
    End Sub

    Private Sub cmbBack_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBack.SelectedIndexChanged
        If cmbBack.Text.Length > 0 Then
            cmbBack.BackColor = wColors.Item(cmbBack.Text)
        End If
    End Sub
End Class
