<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecent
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
        Me.lblInfo = New System.Windows.Forms.Label
        Me.timUpdate = New System.Windows.Forms.Timer
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.lstRecent = New OpenNETCF.Windows.Forms.ListBox2
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblInfo.Font = New System.Drawing.Font("Segoe Condensed", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblInfo.Location = New System.Drawing.Point(80, 16)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(84, 72)
        Me.lblInfo.Text = "Select the product to view and press Enter."
        '
        'timUpdate
        '
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuExit)
        '
        'mnuExit
        '
        Me.mnuExit.Text = "&Exit"
        '
        'lstRecent
        '
        Me.lstRecent.BackgroundImage = Nothing
        Me.lstRecent.Location = New System.Drawing.Point(8, 8)
        Me.lstRecent.Name = "lstRecent"
        Me.lstRecent.Size = New System.Drawing.Size(64, 160)
        Me.lstRecent.TabIndex = 2
        Me.lstRecent.Text = "ListBox21"
        '
        'frmRecent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.lstRecent)
        Me.Controls.Add(Me.lblInfo)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmRecent"
        Me.Text = "Recent Products"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstRecent As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents timUpdate As System.Windows.Forms.Timer
End Class
