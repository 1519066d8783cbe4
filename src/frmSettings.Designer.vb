<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuNext = New System.Windows.Forms.MenuItem
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.lblAddressBackup = New System.Windows.Forms.Label
        Me.txtAddressBackup = New System.Windows.Forms.TextBox
        Me.lblPortBackup = New System.Windows.Forms.Label
        Me.txtPortBackup = New System.Windows.Forms.TextBox
        Me.lblClientId = New System.Windows.Forms.Label
        Me.txtClientId = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuExit)
        Me.MainMenu1.MenuItems.Add(Me.mnuNext)
        '
        'mnuExit
        '
        Me.mnuExit.Text = "&Exit"
        '
        'mnuNext
        '
        Me.mnuNext.Text = "&Next"
        '
        'lblAddress
        '
        Me.lblAddress.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblAddress.Location = New System.Drawing.Point(8, 0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(64, 20)
        Me.lblAddress.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(72, 0)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(96, 22)
        Me.txtAddress.TabIndex = 0
        '
        'lblPort
        '
        Me.lblPort.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblPort.Location = New System.Drawing.Point(8, 28)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(64, 20)
        Me.lblPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(72, 28)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(56, 22)
        Me.txtPort.TabIndex = 1
        '
        'lblAddressBackup
        '
        Me.lblAddressBackup.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblAddressBackup.Location = New System.Drawing.Point(8, 56)
        Me.lblAddressBackup.Name = "lblAddressBackup"
        Me.lblAddressBackup.Size = New System.Drawing.Size(64, 20)
        Me.lblAddressBackup.Text = "Backup"
        '
        'txtAddressBackup
        '
        Me.txtAddressBackup.Location = New System.Drawing.Point(72, 56)
        Me.txtAddressBackup.Name = "txtAddressBackup"
        Me.txtAddressBackup.Size = New System.Drawing.Size(96, 22)
        Me.txtAddressBackup.TabIndex = 2
        '
        'lblPortBackup
        '
        Me.lblPortBackup.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblPortBackup.Location = New System.Drawing.Point(8, 84)
        Me.lblPortBackup.Name = "lblPortBackup"
        Me.lblPortBackup.Size = New System.Drawing.Size(64, 20)
        Me.lblPortBackup.Text = "Bk. Port"
        '
        'txtPortBackup
        '
        Me.txtPortBackup.Location = New System.Drawing.Point(72, 84)
        Me.txtPortBackup.Name = "txtPortBackup"
        Me.txtPortBackup.Size = New System.Drawing.Size(56, 22)
        Me.txtPortBackup.TabIndex = 3
        '
        'lblClientId
        '
        Me.lblClientId.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblClientId.Location = New System.Drawing.Point(8, 112)
        Me.lblClientId.Name = "lblClientId"
        Me.lblClientId.Size = New System.Drawing.Size(64, 20)
        Me.lblClientId.Text = "Client Id"
        '
        'txtClientId
        '
        Me.txtClientId.Location = New System.Drawing.Point(72, 112)
        Me.txtClientId.MaxLength = 3
        Me.txtClientId.Name = "txtClientId"
        Me.txtClientId.Size = New System.Drawing.Size(40, 22)
        Me.txtClientId.TabIndex = 4
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.txtClientId)
        Me.Controls.Add(Me.lblClientId)
        Me.Controls.Add(Me.txtPortBackup)
        Me.Controls.Add(Me.lblPortBackup)
        Me.Controls.Add(Me.txtAddressBackup)
        Me.Controls.Add(Me.lblAddressBackup)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblAddressBackup As System.Windows.Forms.Label
    Friend WithEvents txtAddressBackup As System.Windows.Forms.TextBox
    Friend WithEvents lblPortBackup As System.Windows.Forms.Label
    Friend WithEvents txtPortBackup As System.Windows.Forms.TextBox
    Friend WithEvents lblClientId As System.Windows.Forms.Label
    Friend WithEvents txtClientId As System.Windows.Forms.TextBox
End Class
