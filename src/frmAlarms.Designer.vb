<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarms
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.lstAlarms = New System.Windows.Forms.ListBox
        Me.txtAlarm = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuExit)
        '
        'mnuExit
        '
        Me.mnuExit.Text = "&Exit"
        '
        'lstAlarms
        '
        Me.lstAlarms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAlarms.Location = New System.Drawing.Point(0, 0)
        Me.lstAlarms.Name = "lstAlarms"
        Me.lstAlarms.Size = New System.Drawing.Size(176, 72)
        Me.lstAlarms.TabIndex = 0
        '
        'txtAlarm
        '
        Me.txtAlarm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlarm.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtAlarm.Location = New System.Drawing.Point(0, 76)
        Me.txtAlarm.Multiline = True
        Me.txtAlarm.Name = "txtAlarm"
        Me.txtAlarm.ReadOnly = True
        Me.txtAlarm.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlarm.Size = New System.Drawing.Size(176, 104)
        Me.txtAlarm.TabIndex = 1
        '
        'frmAlarms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.txtAlarm)
        Me.Controls.Add(Me.lstAlarms)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmAlarms"
        Me.Text = "Active Alarms"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstAlarms As System.Windows.Forms.ListBox
    Friend WithEvents txtAlarm As System.Windows.Forms.TextBox
End Class
