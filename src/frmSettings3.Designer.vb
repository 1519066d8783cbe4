<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.txtFontSize = New System.Windows.Forms.TextBox
        Me.chkWordWrap = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuExit)
        Me.MainMenu1.MenuItems.Add(Me.mnuSave)
        '
        'mnuExit
        '
        Me.mnuExit.Text = "&Exit"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "&Save"
        '
        'lblFontSize
        '
        Me.lblFontSize.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblFontSize.Location = New System.Drawing.Point(8, 0)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(64, 20)
        Me.lblFontSize.Text = "Font Size"
        '
        'txtFontSize
        '
        Me.txtFontSize.Location = New System.Drawing.Point(72, 0)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(40, 22)
        Me.txtFontSize.TabIndex = 0
        '
        'chkWordWrap
        '
        Me.chkWordWrap.Location = New System.Drawing.Point(8, 28)
        Me.chkWordWrap.Name = "chkWordWrap"
        Me.chkWordWrap.Size = New System.Drawing.Size(116, 20)
        Me.chkWordWrap.TabIndex = 1
        Me.chkWordWrap.Text = "Word Wrap"
        '
        'frmSettings3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.chkWordWrap)
        Me.Controls.Add(Me.txtFontSize)
        Me.Controls.Add(Me.lblFontSize)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSettings3"
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents txtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents chkWordWrap As System.Windows.Forms.CheckBox
End Class
