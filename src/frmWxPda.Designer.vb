Option Strict On
Option Explicit On 

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWxPda
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents txtAFOSDesc As System.Windows.Forms.TextBox
    Friend WithEvents rtxtMessage As System.Windows.Forms.TextBox
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents picConnected As System.Windows.Forms.PictureBox
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConnect As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents timSoundAlarm As System.Windows.Forms.Timer
    Friend WithEvents timKeepAlive As System.Windows.Forms.Timer
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents timTcpTimer As System.Windows.Forms.Timer
    Friend WithEvents timActiveAlarm As System.Windows.Forms.Timer
    Friend WithEvents mnuSilence As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlarms As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRecent As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWxPda))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuConnect = New System.Windows.Forms.MenuItem
        Me.mnuSettings = New System.Windows.Forms.MenuItem
        Me.mnuSilence = New System.Windows.Forms.MenuItem
        Me.mnuRequest = New System.Windows.Forms.MenuItem
        Me.mnuAlarms = New System.Windows.Forms.MenuItem
        Me.rtxtMessage = New System.Windows.Forms.TextBox
        Me.txtAFOSDesc = New System.Windows.Forms.TextBox
        Me.picConnected = New System.Windows.Forms.PictureBox
        Me.imgList = New System.Windows.Forms.ImageList
        Me.timSoundAlarm = New System.Windows.Forms.Timer
        Me.timKeepAlive = New System.Windows.Forms.Timer
        Me.timTcpTimer = New System.Windows.Forms.Timer
        Me.timActiveAlarm = New System.Windows.Forms.Timer
        Me.mnuRecent = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuExit)
        Me.MainMenu1.MenuItems.Add(Me.mnuOptions)
        '
        'mnuExit
        '
        Me.mnuExit.Text = "&Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuAbout)
        Me.mnuOptions.MenuItems.Add(Me.mnuSilence)
        Me.mnuOptions.MenuItems.Add(Me.mnuRequest)
        Me.mnuOptions.MenuItems.Add(Me.mnuRecent)
        Me.mnuOptions.MenuItems.Add(Me.mnuAlarms)
        Me.mnuOptions.MenuItems.Add(Me.mnuConnect)
        Me.mnuOptions.MenuItems.Add(Me.mnuSettings)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "&About"
        '
        'mnuConnect
        '
        Me.mnuConnect.Text = "&Connect"
        '
        'mnuSettings
        '
        Me.mnuSettings.Text = "&Settings"
        '
        'mnuSilence
        '
        Me.mnuSilence.Text = "&Silence"
        '
        'mnuRequest
        '
        Me.mnuRequest.Text = "&Request"
        '
        'mnuAlarms
        '
        Me.mnuAlarms.Text = "A&larms"
        '
        'rtxtMessage
        '
        Me.rtxtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxtMessage.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.rtxtMessage.Location = New System.Drawing.Point(0, 32)
        Me.rtxtMessage.MaxLength = 65535
        Me.rtxtMessage.Multiline = True
        Me.rtxtMessage.Name = "rtxtMessage"
        Me.rtxtMessage.Size = New System.Drawing.Size(176, 144)
        Me.rtxtMessage.TabIndex = 2
        Me.rtxtMessage.WordWrap = False
        '
        'txtAFOSDesc
        '
        Me.txtAFOSDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAFOSDesc.Location = New System.Drawing.Point(0, 8)
        Me.txtAFOSDesc.Name = "txtAFOSDesc"
        Me.txtAFOSDesc.Size = New System.Drawing.Size(151, 22)
        Me.txtAFOSDesc.TabIndex = 1
        '
        'picConnected
        '
        Me.picConnected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picConnected.Image = CType(resources.GetObject("picConnected.Image"), System.Drawing.Image)
        Me.picConnected.Location = New System.Drawing.Point(156, 10)
        Me.picConnected.Name = "picConnected"
        Me.picConnected.Size = New System.Drawing.Size(16, 16)
        '
        'imgList
        '
        Me.imgList.Images.Clear()
        Me.imgList.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.imgList.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        '
        'timSoundAlarm
        '
        '
        'timKeepAlive
        '
        '
        'timTcpTimer
        '
        '
        'timActiveAlarm
        '
        '
        'mnuRecent
        '
        Me.mnuRecent.Text = "R&ecent"
        '
        'frmWxPda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.picConnected)
        Me.Controls.Add(Me.txtAFOSDesc)
        Me.Controls.Add(Me.rtxtMessage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmWxPda"
        Me.Text = "Weather Message"
        Me.ResumeLayout(False)

    End Sub

End Class
