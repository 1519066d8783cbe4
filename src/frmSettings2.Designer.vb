<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.MenuItem


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings2))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuNext = New System.Windows.Forms.MenuItem
        Me.lblType = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.txtWave = New System.Windows.Forms.TextBox
        Me.lblWave = New System.Windows.Forms.Label
        Me.cmbStyle = New System.Windows.Forms.ComboBox
        Me.lblStyle = New System.Windows.Forms.Label
        Me.chkProductToWave = New System.Windows.Forms.CheckBox
        Me.lblColorBack = New System.Windows.Forms.Label
        Me.lblColorFore = New System.Windows.Forms.Label
        Me.cmdBrowse = New OpenNETCF.Windows.Forms.Button2
        Me.cmbFore = New System.Windows.Forms.ComboBox
        Me.cmbBack = New System.Windows.Forms.ComboBox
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
        'lblType
        '
        Me.lblType.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblType.Location = New System.Drawing.Point(8, 0)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(72, 20)
        Me.lblType.Text = "Alarm Type"
        '
        'cmbType
        '
        Me.cmbType.Items.Add("1")
        Me.cmbType.Items.Add("2")
        Me.cmbType.Items.Add("3")
        Me.cmbType.Items.Add("4")
        Me.cmbType.Items.Add("5")
        Me.cmbType.Items.Add("6")
        Me.cmbType.Items.Add("7")
        Me.cmbType.Items.Add("8")
        Me.cmbType.Items.Add("9")
        Me.cmbType.Items.Add("10")
        Me.cmbType.Items.Add("11")
        Me.cmbType.Items.Add("12")
        Me.cmbType.Items.Add("13")
        Me.cmbType.Items.Add("14")
        Me.cmbType.Items.Add("15")
        Me.cmbType.Items.Add("16")
        Me.cmbType.Items.Add("17")
        Me.cmbType.Items.Add("18")
        Me.cmbType.Items.Add("19")
        Me.cmbType.Items.Add("20")
        Me.cmbType.Location = New System.Drawing.Point(104, 0)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(48, 22)
        Me.cmbType.TabIndex = 0
        '
        'txtWave
        '
        Me.txtWave.Location = New System.Drawing.Point(56, 24)
        Me.txtWave.Name = "txtWave"
        Me.txtWave.Size = New System.Drawing.Size(112, 22)
        Me.txtWave.TabIndex = 1
        '
        'lblWave
        '
        Me.lblWave.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblWave.Location = New System.Drawing.Point(8, 24)
        Me.lblWave.Name = "lblWave"
        Me.lblWave.Size = New System.Drawing.Size(48, 20)
        Me.lblWave.Text = "Sound "
        '
        'cmbStyle
        '
        Me.cmbStyle.Items.Add("Once")
        Me.cmbStyle.Items.Add("1 Minute")
        Me.cmbStyle.Items.Add("Continous")
        Me.cmbStyle.Location = New System.Drawing.Point(64, 72)
        Me.cmbStyle.Name = "cmbStyle"
        Me.cmbStyle.Size = New System.Drawing.Size(104, 22)
        Me.cmbStyle.TabIndex = 3
        '
        'lblStyle
        '
        Me.lblStyle.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblStyle.Location = New System.Drawing.Point(8, 72)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(56, 20)
        Me.lblStyle.Text = "Duration"
        '
        'chkProductToWave
        '
        Me.chkProductToWave.Location = New System.Drawing.Point(8, 96)
        Me.chkProductToWave.Name = "chkProductToWave"
        Me.chkProductToWave.Size = New System.Drawing.Size(116, 20)
        Me.chkProductToWave.TabIndex = 4
        Me.chkProductToWave.Text = "Product To Wave"
        '
        'lblColorBack
        '
        Me.lblColorBack.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblColorBack.Location = New System.Drawing.Point(8, 152)
        Me.lblColorBack.Name = "lblColorBack"
        Me.lblColorBack.Size = New System.Drawing.Size(96, 20)
        Me.lblColorBack.Text = "Background Color"
        '
        'lblColorFore
        '
        Me.lblColorFore.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblColorFore.Location = New System.Drawing.Point(8, 128)
        Me.lblColorFore.Name = "lblColorFore"
        Me.lblColorFore.Size = New System.Drawing.Size(96, 20)
        Me.lblColorFore.Text = "Foreground Color"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.GrayText
        Me.cmdBrowse.BackgroundImage = Nothing
        Me.cmdBrowse.Location = New System.Drawing.Point(56, 48)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(56, 20)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "Browse"
        '
        'cmbFore
        '
        Me.cmbFore.Location = New System.Drawing.Point(104, 128)
        Me.cmbFore.Name = "cmbFore"
        Me.cmbFore.Size = New System.Drawing.Size(64, 22)
        Me.cmbFore.TabIndex = 32
        '
        'cmbBack
        '
        Me.cmbBack.Location = New System.Drawing.Point(104, 152)
        Me.cmbBack.Name = "cmbBack"
        Me.cmbBack.Size = New System.Drawing.Size(64, 22)
        Me.cmbBack.TabIndex = 33
        '
        'frmSettings2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.cmbBack)
        Me.Controls.Add(Me.cmbFore)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.lblColorBack)
        Me.Controls.Add(Me.lblColorFore)
        Me.Controls.Add(Me.chkProductToWave)
        Me.Controls.Add(Me.cmbStyle)
        Me.Controls.Add(Me.lblStyle)
        Me.Controls.Add(Me.txtWave)
        Me.Controls.Add(Me.lblWave)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblType)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSettings2"
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents txtWave As System.Windows.Forms.TextBox
    Friend WithEvents lblWave As System.Windows.Forms.Label
    Friend WithEvents cmbStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblStyle As System.Windows.Forms.Label
    Friend WithEvents chkProductToWave As System.Windows.Forms.CheckBox
    Friend WithEvents lblColorBack As System.Windows.Forms.Label
    Friend WithEvents lblColorFore As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As OpenNETCF.Windows.Forms.Button2
    Friend WithEvents cmbFore As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBack As System.Windows.Forms.ComboBox
End Class
