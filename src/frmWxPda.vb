' Runs the main window of a client that connects over TCP to a message host, shows incoming text
' newest-first in a rich text box, sounds configured alarms and keeps lists of recent products and
' active alarms. Load reads settings into module-level state and starts a timer. Each timer tick
' switches between primary and backup host and calls ConnectWeatherMessage, which checks the
' network and opens the socket. Socket callbacks send a hello on connect, split the incoming
' stream on a terminator character and pass each piece through Me.Invoke to procMessage, which
' parses fields, plays a sound, prepends the text and records alarms. A disconnect or socket error
' rearms the reconnect timer at one minute, so attempts repeat until the socket stays up.
Option Strict On
Option Explicit On 
Imports System.Net
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel

Public Class frmWxPda
    '****************Global Variables
    Public WithEvents WinSock As SocketsClient
    ''' <summary>
    ''' Handoff slot from the socket callback to procMessage: it is set just before each Me.Invoke
    ''' and read at the start of procMessage, so it holds one message at a time.
    ''' </summary>
    Public WxThreadPassData As String
    ''' <summary>
    ''' Error text set by the socket error callback; WinSock_Update_Status writes it to the message
    ''' box on disconnect and then clears it.
    ''' </summary>
    Public WxThreadPassError As String
    ''' <summary>
    ''' Set by the socket callbacks and read by WinSock_Update_Status to choose the connected or
    ''' disconnected display.
    ''' </summary>
    Public wxThreadConnected As Boolean
    Private WithEvents ConnectMgr As OpenNETCF.Net.ConnectionManager
    ''' <summary>
    ''' True while a looping sound is active; playAlarm starts no new sound while it is set, and
    ''' mnuSilence_Click clears it.
    ''' </summary>
    Public wxPlayingSound As Boolean
    '******************* Locals 
    Private wxLastType As Integer = 0
    ''' <summary>
    ''' wxLastType and wxLastDesc hold the type and description of the last message shown; the next
    ''' write to the message box uses them to draw a divider titled with that description, and a
    ''' type of -1 means a plain divider.
    ''' </summary>
    Private wxLastDesc As String = String.Empty
    ''' <summary>
    ''' Cap on wxRecentProduct; the list is trimmed back to this count after each insert.
    ''' </summary>
    Private Const clMaxRecentProducts As Integer = 40
    Private Const clMaxAlarms As Integer = 50

    Private Sub frmWxPda_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Releases the network connection requested through ConnectMgr in ConnectWeatherMessage
        ' when the form closes.
        ConnectMgr.RequestDisconnect()
    End Sub

    ''' <summary>
    ''' Loads settings into module-level globals, builds the twenty alarm-type records, creates the
    ''' lists and starts the reconnect timer; the first connection attempt comes from the first
    ''' timer tick, five seconds later.
    ''' </summary>
    Private Sub frmWxPda_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Upon form load, we should get all the current settings
        Dim iCtr As Integer
        Dim setF As Font
        Dim setAt() As String

        ' Read User Parameters
        Dim WxSetting As New WxIni

        gblTCPAddress = WxSetting.GetSetting("WxPda", "Settings", "TCPAddress", "127.0.0.1")
        gblTCPAddressBackup = WxSetting.GetSetting("WxPda", "Settings", "TCPAddressBackup", "")
        gblTCPPort = CInt(WxSetting.GetSetting("WxPda", "Settings", "TCPPort", 9501))
        ' The backup port defaults to the primary port when none is stored.
        gblTCPPortBackup = CInt(WxSetting.GetSetting("WxPda", "Settings", "TCPPortBackup", gblTCPPort))
        gblClientId = CInt(WxSetting.GetSetting("WxPda", "Settings", "ClientId", "1"))
        gblFontSize = CSng(WxSetting.GetSetting("WxPda", "Settings", "FontSize", "8"))
        gblWordWrap = CBool(WxSetting.GetSetting("WxPda", "Settings", "WordWrap", "False"))

        ' Each alarm type 1 to 20 is stored as one pipe-separated string of seven fields: wave
        ' path, play style, two Boolean flags, foreground and background colors as ARGB integers,
        ' and a flag for per-product wave lookup; a stored entry needs all seven fields to load.
        For iCtr = 1 To 20
            setAt = Split(WxSetting.GetSetting("WxPda", "Settings", "Alarm Type " & CStr(iCtr), _
                                     System.IO.Path.GetDirectoryName("\My Documents\") & "\Sounds\Klaxon.wav|Once|1|0|-16776961|-1|0"), _
                                        "|")
            With wxType(iCtr)
                .atWave = setAt(0)
                .atStyle = setAt(1)
                .atPopUp = CBool(setAt(2))
                .atOnTop = CBool(setAt(3))
                .atColorFore = CInt(setAt(4))
                .atColorBack = CInt(setAt(5))
                .atAwipsWave = CBool(setAt(6))
            End With
        Next

        ' procMessage inserts into both lists at index 0, so the newest entries come first.
        wxRecentProduct = New List(Of String)
        wxAlarms = New List(Of wxActiveAlarm)

        rtxtMessage.WordWrap = gblWordWrap
        setF = New Font(rtxtMessage.Font.Name, gblFontSize, FontStyle.Regular)
        rtxtMessage.Font = setF

        ' -1 makes the first divider drawn a plain line rather than a titled one.
        wxLastType = -1

        ' An empty current address tells ConnectWeatherMessage to start with the primary host.
        wxCurrentAddress = String.Empty

        ' Image index 1 is shown while disconnected; WinSock_Update_Status switches to index 0 on
        ' connect.
        picConnected.Image = imgList.Images(1)

        ConnectMgr = New OpenNETCF.Net.ConnectionManager()
        gfMainForm = Me
        ' The first tick, after five seconds, starts the first connection attempt through
        ' timTcpTimer_Tick.
        timTcpTimer.Interval = 5000
        timTcpTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Trims the display, checks that the device has a network address, requests a connection
    ''' through ConnectMgr if needed, writes a status line, then starts the socket connect. Each
    ''' failure path rearms timTcpTimer at sixty seconds so timTcpTimer_Tick retries.
    ''' </summary>
    Private Sub ConnectWeatherMessage()
        On Error GoTo ConnectMsgErr
        Dim PadSpace As Integer
        ' The timer is stopped so a tick cannot start another attempt while this one runs.
        timTcpTimer.Enabled = False

        ' Keeps the text at no more than 64000 characters by deleting the oldest text, which sits
        ' at the end because new text is always inserted at position 0.
        If rtxtMessage.Text.Length > 64000 Then
            With rtxtMessage
                .SelectionStart = 64000
                .SelectionLength = rtxtMessage.Text.Length - 64000
                .SelectedText = String.Empty
                .SelectionStart = 0
            End With
        End If
 
        ' The connection manager is asked to connect only when no non-loopback address exists;
        ' errors from that request are ignored and the result is judged by Status instead.
        If IsDeviceConnected() = False Then
            On Error Resume Next
            ConnectMgr.Connect(False, OpenNETCF.Net.ConnectionMode.Shared)
            On Error GoTo ConnectMsgErr
            If ConnectMgr.Status <> OpenNETCF.Net.ConnectionStatus.Connected Then

                With rtxtMessage
                    .SelectionStart = 0
                    ' After a titled message, the previous description is centered in about thirty
                    ' separator characters. Example: a 7-character description gives 15 - 3 - 1 =
                    ' 11 separators on each side; long descriptions clamp at zero.
                    If wxLastType >= 0 Then
                        PadSpace = 15 - (wxLastDesc.Length \ 2) - (wxLastDesc.Length Mod 2)
                        If PadSpace < 0 Then PadSpace = 0
                        .SelectedText = "".PadLeft(PadSpace, Chr(151))
                        .SelectedText = Chr(183) & wxLastDesc & Chr(183)
                        .SelectedText = "".PadLeft(PadSpace, Chr(151)) & vbNewLine
                        ' Reset so the next divider is plain until procMessage records a new
                        ' message.
                        wxLastType = -1
                        wxLastDesc = String.Empty
                    Else
                        .SelectedText = "".PadLeft(40, Chr(151)) & vbNewLine
                    End If
                    .SelectionStart = 0
                    ' Text inserted at position 0 appears above earlier text, so this status line
                    ' ends up above the divider just written.
                    .SelectedText = "Device is not connected to the internet or lan." & _
                         vbNewLine & ConnectMgr.Status.ToString & vbNewLine
                    .SelectionStart = 0
                End With

                ' With no network, the next attempt comes in one minute.
                timTcpTimer.Interval = 60000
                timTcpTimer.Enabled = True
                Exit Sub
            End If
        End If

        With rtxtMessage
            .SelectionStart = 0
            If wxLastType >= 0 Then
                PadSpace = 15 - (wxLastDesc.Length \ 2) - (wxLastDesc.Length Mod 2)
                If PadSpace < 0 Then PadSpace = 0
                .SelectedText = "".PadLeft(PadSpace, Chr(151))
                .SelectedText = Chr(183) & wxLastDesc & Chr(183)
                .SelectedText = "".PadLeft(PadSpace, Chr(151)) & vbNewLine
                wxLastType = -1
                wxLastDesc = String.Empty
            Else
                .SelectedText = "".PadLeft(40, Chr(151)) & vbNewLine
            End If
            .SelectionStart = 0
            .SelectedText = "Connecting to Host" & vbNewLine
            .SelectionStart = 0
        End With

        ' The first attempt uses the primary host; later attempts use whichever host
        ' timTcpTimer_Tick or mnuConnect_Click selected.
        If wxCurrentAddress.Length = 0 Then
            wxCurrentAddress = gblTCPAddress
            wxCurrentPort = gblTCPPort
        End If
        ' The socket client is created once and reused for every reconnect.
        If WinSock Is Nothing Then
            WinSock = New SocketsClient
        End If
        ' The outcome arrives later through the onConnect, onSocketError or onError events.
        WinSock.Connect(wxCurrentAddress, wxCurrentPort)
        ' The timer stays off; WinSock_Update_Status rearms it when a disconnect or socket error
        ' is reported.
        timTcpTimer.Enabled = False
        Exit Sub

' Any other error shows a message box and rearms the one-minute retry.
ConnectMsgErr:
        MsgBox("connectEvteZo Error-" & Err.Number.ToString & ":" & Err.Description)
        timTcpTimer.Interval = 60000
        timTcpTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Me.Invoke from WinSock_onDataArrival. Parses one message from
    ''' WxThreadPassData, routes replies to the request form, and otherwise sounds the alarm for its
    ''' type, prepends the text with a divider for the previous message, and records alarms and
    ''' recent products.
    ''' </summary>
    Private Sub procMessage(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo procMsgErr
        'Process any message
        Dim MsgData As String = WxThreadPassData

        Dim wxRecentMSG As String
        Dim wxType As Integer
        Dim wxAFOS As String
        Dim wxcTime As String
        Dim wxAFOSDesc As String
        Dim wxCounty As String
        Dim wxExpire As Date
        Dim wxText As String
        Dim wxQueType As String
        Dim wxRecent As String
        Dim MsgArray() As String

        wxRecentMSG = MsgData
        wxQueType = String.Empty
        wxType = 0
        wxAFOS = String.Empty
        wxcTime = String.Empty
        wxAFOSDesc = String.Empty
        wxText = String.Empty
        wxCounty = String.Empty
        ' A message containing MsgChar is structured: its first character is dropped and the rest
        ' is split on InputChar, with fields 0 to 7, 10 and 11 read here. Without MsgChar the
        ' whole string is shown as plain text with type 0.
        If MsgData.IndexOf(MsgChar) <> -1 Then
            MsgArray = Split(Microsoft.VisualBasic.Right(MsgData, MsgData.Length - 1), InputChar)
            wxQueType = MsgArray(0)
            wxType = CInt(MsgArray(1))
            wxAFOS = MsgArray(2)
            wxcTime = MsgArray(3)
            wxText = MsgArray(4)
            wxAFOSDesc = MsgArray(5)
            ' An unparsable expiry leaves wxExpire at its default date, so the active alarm check
            ' below skips the message.
            If IsDate(MsgArray(6)) = True Then
                wxExpire = CDate(MsgArray(6)).ToLocalTime
            Else
                MsgArray(6) = "1/1/1900"
            End If
            wxCounty = MsgArray(7)
            wxRecent = MsgArray(10)
            wxRecentMSG = MsgArray(11)
        End If

        ' Replies of queue type R go only to the request form's text box, when that form exists,
        ' and skip display, sound and lists.
        If wxQueType = "R" Then  'A Repsone from Host of the last "R" request
            If Not (gfRequest Is Nothing) Then
                gfRequest.txtBox.Text = wxRecentMSG
            End If
            Exit Sub
        End If

        ' Types 1 to 20 use their configured sound and colors; type 0 is black on white with no
        ' sound; any other type plays type 1's sound on black and white.
        Select Case wxType
            Case 0  'This is to set up a graphics or something here
                With txtAFOSDesc
                    .ForeColor = Color.Black
                    .BackColor = Color.White
                End With
            Case 1 To 20
                playAlarm(wxType, wxAFOS)
                With txtAFOSDesc
                    ' modWxPda.wxType names the module array because the local Integer wxType
                    ' hides it inside this method.
                    .ForeColor = Color.FromArgb(modWxPda.wxType(wxType).atColorFore)
                    .BackColor = Color.FromArgb(modWxPda.wxType(wxType).atColorBack)
                End With
            Case Else  'Set default as black on white with out bell which is type 1
                playAlarm(1, wxAFOS)
                With txtAFOSDesc
                    .ForeColor = Color.Black
                    .BackColor = Color.White
                End With
        End Select

        txtAFOSDesc.Text = wxAFOSDesc

        Dim arrLines() As String
        Dim iLineCtr As Integer
        Dim newIndx As Integer
        Dim padSpace As Integer
        Dim IsDupe As Boolean
        Dim wxActAlarm As wxActiveAlarm

        ' Trailing whitespace is trimmed from each line and trailing empty lines are dropped,
        ' keeping at least one line; text ending in two blank lines is shown without them.
        If wxRecentMSG.Length > 0 Then
            arrLines = Split(wxRecentMSG, vbNewLine)
            For iLineCtr = 0 To arrLines.GetUpperBound(0)
                arrLines(iLineCtr) = arrLines(iLineCtr).TrimEnd
            Next iLineCtr
            iLineCtr = arrLines.GetUpperBound(0)
            Do While arrLines(iLineCtr).Length = 0 And iLineCtr > 0
                ReDim Preserve arrLines(iLineCtr - 1)
                iLineCtr -= 1
            Loop
            wxRecentMSG = Join(arrLines, vbNewLine)
        End If

        With rtxtMessage
            .SelectionStart = 0
            ' The divider titled with the previous description goes in first and the new text is
            ' inserted above it, so each title sits directly above the message it names. Here a
            ' non-positive pad becomes 1 rather than 0, and PadRight on an empty string gives the
            ' same run as PadLeft.
            If wxLastType >= 0 Then
                PadSpace = 15 - (wxLastDesc.Length \ 2) - (wxLastDesc.Length Mod 2)
                If PadSpace <= 0 Then PadSpace = 1
                .SelectedText = "".PadLeft(PadSpace, Chr(151))
                .SelectedText = Chr(183) & wxLastDesc & Chr(183)
                .SelectedText = "".PadRight(PadSpace, Chr(151)) & vbNewLine
            End If
            .SelectionStart = 0
            .SelectedText = wxRecentMSG & vbNewLine
            .SelectionStart = 0
        End With

        ' The same 64000-character cap as in ConnectWeatherMessage, applied after the insert.
        If rtxtMessage.Text.Length > 64000 Then
            With rtxtMessage
                .SelectionStart = 64000
                .SelectionLength = rtxtMessage.Text.Length - 64000
                .SelectedText = String.Empty
                .SelectionStart = 0
            End With
        End If

        ' Remembered for the divider drawn before the next message or status line.
        wxLastType = wxType
        wxLastDesc = wxAFOSDesc

        ' Only messages expiring after 2000 become active alarms. A duplicate has the same
        ' product, the same expiry and the same first 19 characters of text, and is not added
        ' again.
        If wxExpire > #1/1/2000# Then
            IsDupe = False
            For newIndx = 0 To wxAlarms.Count - 1
                wxActAlarm = wxAlarms(newIndx)
                If wxActAlarm.aaAFOS = wxAFOS And wxActAlarm.aaExpireDate = wxExpire And Microsoft.VisualBasic.Left(wxActAlarm.aaText, 19) = Microsoft.VisualBasic.Left(wxRecentMSG, 19) Then
                    IsDupe = True
                    Exit For
                End If
            Next
            If IsDupe = False Then
                Dim wxNewAlarm As New wxActiveAlarm
                wxNewAlarm.aaAFOS = wxAFOS
                wxNewAlarm.aaAFOSDesc = txtAFOSDesc.Text
                wxNewAlarm.aaCounty = Split(wxCounty, ";")
                wxNewAlarm.aaExpireDate = wxExpire
                wxNewAlarm.aaType = wxType
                wxNewAlarm.aaText = wxRecentMSG
                ' Newest first; the list is cut to 100 entries, and timActiveAlarm checks for
                ' expired entries every minute.
                wxAlarms.Insert(0, wxNewAlarm)
                If wxAlarms.Count > 100 Then wxAlarms.RemoveAt(100)
                timActiveAlarm.Interval = 60000
                timActiveAlarm.Enabled = True
            End If
        End If

        ' An empty product code does not sort above six spaces, so it is never recorded.
        If wxAFOS > Space(6) Then
            ' A product equal to the current newest entry is not inserted again, so a run of
            ' messages for one product takes one slot.
            If wxRecentProduct.Count = 0 Then
                wxRecentProduct.Add(wxAFOS)
            ElseIf wxRecentProduct(0) <> wxAFOS Then
                wxRecentProduct.Insert(0, wxAFOS)
            End If
            If wxRecentProduct.Count > clMaxRecentProducts Then wxRecentProduct.RemoveAt(clMaxRecentProducts)
        End If
        

        Exit Sub
' Errors, including a message with too few fields, show a box and skip the rest of this message.
procMsgErr:
        Dim errMsg As String
        errMsg = "procMessage:Error # " & Err.Number & ", " & Err.Description & ", occurred at reference "
        MsgBox(errMsg)
    End Sub

    ''' <summary>
    ''' Plays the wave file for alarm type paSound in its configured style. When the type's
    ''' per-product flag is set, a wave in the Sounds folder beside the executable named after the
    ''' trimmed product code is used first, then one named after its first three characters, else
    ''' the configured file.
    ''' </summary>
    Private Sub playAlarm(ByVal paSound As Integer, ByVal paAFOS As String)
        Dim lpSndFile As String
        Dim sstyle As String

        lpSndFile = wxType(paSound).atWave
        sstyle = wxType(paSound).atStyle

        If wxType(paSound).atAwipsWave = True Then
            paAFOS = Trim(paAFOS)
            If File.Exists(Path.GetDirectoryName( _
                    Assembly.GetExecutingAssembly().Location) _
                    & "\Sounds\" & paAFOS & ".wav") Then
                lpSndFile = Path.GetDirectoryName( _
                    Assembly.GetExecutingAssembly().Location) _
                    & "\Sounds\" & paAFOS & ".wav"
            ElseIf File.Exists(Path.GetDirectoryName( _
                    Assembly.GetExecutingAssembly().Location) _
                    & "\Sounds\" & Microsoft.VisualBasic.Left(paAFOS, 3) & ".wav") Then
                lpSndFile = Path.GetDirectoryName( _
                    Assembly.GetExecutingAssembly().Location) _
                    & "\Sounds\" & Microsoft.VisualBasic.Left(paAFOS, 3) & ".wav"
            End If
        End If

        ' While a looping sound is flagged, new alarms stay silent until it is stopped. Once and
        ' unrecognized styles play a single time; 1 Minute loops until timSoundAlarm stops it
        ' sixty seconds later; Continous loops until the user silences it. Styles must match the
        ' stored text exactly.
        If wxPlayingSound = False Then
            Select Case sstyle
                Case "Once"
                    PlaySound(lpSndFile, IntPtr.Zero, SND_FILENAME Or SND_ASYNC)
                Case "1 Minute"
                    PlaySound(lpSndFile, IntPtr.Zero, SND_FILENAME Or SND_ASYNC Or SND_LOOP)
                    timSoundAlarm.Interval = 60000
                    timSoundAlarm.Enabled = True
                    wxPlayingSound = True
                Case "Continous"
                    PlaySound(lpSndFile, IntPtr.Zero, SND_FILENAME Or SND_ASYNC Or SND_LOOP)
                    wxPlayingSound = True
                Case Else
                    PlaySound(lpSndFile, IntPtr.Zero, SND_FILENAME Or SND_ASYNC)
            End Select
        End If
    End Sub

#Region "Winsock Code"

    ''' <summary>
    ''' Sends the hello: C, the client id padded to three digits, PDA- plus the host name and the
    ''' assembly version, separated by InputChar and ended with MsgChar. Client id 7 is sent as 007.
    ''' </summary>
    Private Sub WinSock_onConnect() Handles WinSock.onConnect
        Dim ver As System.Version = _
             System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        WinSock.SendData("C" & InputChar & gblClientId.ToString("000") & InputChar & "PDA-" & WinSock.HostName & InputChar & ver.Major.ToString + "." + ver.Minor.ToString & "." & ver.Build & MsgChar)
        wxThreadConnected = True
        Me.Invoke(New EventHandler(AddressOf WinSock_Update_Status))
    End Sub
    ''' <summary>
    ''' Data accumulates in the static RlData across calls; each complete message ending in
    ''' ChrW(250) is cut off and passed on, and a partial tail waits for the next call. Invoke waits
    ''' for procMessage to finish, so WxThreadPassData is not overwritten before it is read.
    ''' </summary>
    Private Sub WinSock_onDataArrival(ByVal Data As String, ByVal TotalBytes As Integer) Handles WinSock.onDataArrival
        On Error GoTo errDataArr
        Dim iPos As Integer
        Dim iData As String
        Static RlData As String

        RlData = RlData & Data

        If InStr(RlData, ChrW(250)) = 0 Then
            Exit Sub
        End If

        Do While RlData.IndexOf(ChrW(250)) > -1
            iPos = InStr(RlData, ChrW(250))
            ' Example: with RlData "AB", terminator, "CD", iPos is 3, iData becomes "AB" and
            ' RlData becomes "CD".
            iData = Microsoft.VisualBasic.Left(RlData, iPos - 1)
            RlData = Microsoft.VisualBasic.Right(RlData, Len(RlData) - iPos)
            WxThreadPassData = iData
            Me.Invoke(New EventHandler(AddressOf procMessage))
        Loop

        Exit Sub
errDataArr:
        MsgBox("Winsock_onDataArrival error: " & Err.Number.ToString & ":" & Err.Description & _
            "--" & iPos.ToString & "--" & iData.Length.ToString & "--" & RlData.Length.ToString)
    End Sub
    ''' <summary>
    ''' Disconnect and socket errors both clear the flag and let WinSock_Update_Status schedule a
    ''' reconnect.
    ''' </summary>
    Private Sub WinSock_onDisconnect() Handles WinSock.onDisconnect
        wxThreadConnected = False
        Me.Invoke(New EventHandler(AddressOf WinSock_Update_Status))
    End Sub
    Private Sub WinSock_onSocketError(ByVal ErrorCode As Integer, ByVal Description As String) Handles WinSock.onSocketError
        WxThreadPassError = "Socket Error: " + ErrorCode.ToString + " - " + Description
        wxThreadConnected = False
        Me.Invoke(New EventHandler(AddressOf WinSock_Update_Status))
    End Sub
    ''' <summary>
    ''' Only shows the description; connection state and timers are unchanged.
    ''' </summary>
    Private Sub WinSock_onError(ByVal Description As String) Handles WinSock.onError
        MsgBox(Description, MsgBoxStyle.Critical, "Socket Error")
    End Sub
    ''' <summary>
    ''' When connected, shows the connected icon and starts the three-minute keep-alive. When
    ''' disconnected, writes a separator and any socket error text at the top, stops the keep-alive
    ''' and rearms the reconnect timer at one minute.
    ''' </summary>
    Private Sub WinSock_Update_Status(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If wxThreadConnected = True Then
            txtAFOSDesc.Text = "Connected"
            picConnected.Image = imgList.Images(0)
            timKeepAlive.Interval = 180000
            timKeepAlive.Enabled = True
        Else
            txtAFOSDesc.Text = "Disconnected"
            picConnected.Image = imgList.Images(1)
            With rtxtMessage
                .SelectionStart = 0
                .SelectedText = "".PadLeft(30, Chr(151)) & vbNewLine
                .SelectionStart = 0
                .SelectedText = WxThreadPassError & vbNewLine
                .SelectionStart = 0
            End With
            WxThreadPassError = String.Empty
            timKeepAlive.Enabled = False
            timTcpTimer.Interval = 60000
            timTcpTimer.Enabled = True
        End If
    End Sub
#End Region

#Region "Events"
#Region "Timer Events"

    ''' <summary>
    ''' Ends the 1 Minute alarm style by calling the silence handler.
    ''' </summary>
    Private Sub timSoundAlarm_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timSoundAlarm.Tick
        mnuSilence_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Every three minutes, while connected, sends a Z message; the timer is paused during the
    ''' send.
    ''' </summary>
    Private Sub timKeepAlive_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timKeepAlive.Tick
        timKeepAlive.Enabled = False
        If (WinSock.Connected()) Then
            WinSock.SendData("Z" & MsgChar)
        End If
        timKeepAlive.Enabled = True
    End Sub

    ''' <summary>
    ''' When a backup address is configured, each attempt switches between primary and backup host;
    ''' with none it retries the same host. The current address is empty on the first tick, so the
    ''' primary is chosen.
    ''' </summary>
    Private Sub timTcpTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timTcpTimer.Tick
        timTcpTimer.Enabled = False

        If gblTCPAddressBackup.Length > 0 Then
            If wxCurrentAddress = gblTCPAddress Then
                wxCurrentAddress = gblTCPAddressBackup
                wxCurrentPort = gblTCPPortBackup
            Else
                wxCurrentAddress = gblTCPAddress
                wxCurrentPort = gblTCPPort
            End If
        End If

        ConnectWeatherMessage()
    End Sub
    ''' <summary>
    ''' Every minute, drops alarms whose expiry is more than 15 minutes past, walking backward so
    ''' removals do not shift unvisited indexes. The timer stops once the list is empty, and
    ''' procMessage restarts it for a new alarm.
    ''' </summary>
    Private Sub timActiveAlarm_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timActiveAlarm.Tick
        Dim ipCtr As Integer
        Dim TimeDif As TimeSpan
        Dim wxAct As wxActiveAlarm

        For ipCtr = wxAlarms.Count - 1 To 0 Step -1
            wxAct = wxAlarms(ipCtr)
            TimeDif = wxAct.aaExpireDate.Subtract(Now)
            If TimeDif.TotalMinutes < -15 Then
                wxAlarms.RemoveAt(ipCtr)
            End If
        Next

        If wxAlarms.Count = 0 Then
            timActiveAlarm.Enabled = False
        End If
    End Sub
#End Region
#Region "Menu and stuff"

    ''' <summary>
    ''' A manual reconnect switches host the same way as timTcpTimer_Tick, drops any live socket and
    ''' starts a new attempt.
    ''' </summary>
    Private Sub mnuConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConnect.Click
        If gblTCPAddressBackup.Length > 0 Then
            If wxCurrentAddress = gblTCPAddress Then
                wxCurrentAddress = gblTCPAddressBackup
                wxCurrentPort = gblTCPPortBackup
            Else
                wxCurrentAddress = gblTCPAddress
                wxCurrentPort = gblTCPPort
            End If
        End If

        If WinSock Is Nothing = False Then
            If WinSock.Connected() Then
                WinSock.Disconnect()
            End If
        End If
        ConnectWeatherMessage()
    End Sub

    ''' <summary>
    ''' Shows three settings dialogs in turn, each modal and disposed before the next opens.
    ''' </summary>
    Private Sub mnuSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim setForm As New frmSettings
        setForm.MyOwner = Me
        setForm.ShowDialog()
        setForm.Dispose()

        Dim setForm2 As New frmSettings2
        setForm2.MyOwner = Me
        setForm2.ShowDialog()
        setForm2.Dispose()

        Dim setForm3 As New frmSettings3
        setForm3.MyOwner = Me
        setForm3.ShowDialog()
        setForm3.Dispose()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        If WinSock Is Nothing = False Then
            WinSock.Disconnect()
            WinSock = Nothing
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also handles the Exit click, so leaving stops the sound too. Cancels the one-minute timer
    ''' and clears wxPlayingSound so later alarms can sound again.
    ''' </summary>
    Private Sub mnuSilence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSilence.Click, mnuExit.Click
        PlaySound(String.Empty, IntPtr.Zero, SND_ASYNC)
        timSoundAlarm.Enabled = False
        wxPlayingSound = False
    End Sub

    Private Sub mnuAlarms_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAlarms.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim frmAlarm As New frmAlarms
        frmAlarm.ShowDialog()
        frmAlarm.Dispose()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRequest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRequest.Click
        ' The request form is kept in gfRequest and reused; procMessage writes R replies into its
        ' text box.
        If gfRequest Is Nothing Then
            gfRequest = New frmRequest
        End If
        gfRequest.Show()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim ver As System.Version = _
             System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        MessageBox.Show("WxPDA SM" & Microsoft.VisualBasic.vbNewLine & _
                        "By Example Software" & Microsoft.VisualBasic.vbNewLine & _
                        "http://www.example-software.example" & Microsoft.VisualBasic.vbNewLine & _
                        "Copyright 2008" & Microsoft.VisualBasic.vbNewLine & _
                        Microsoft.VisualBasic.vbNewLine & _
                        "Version:" & ver.Major.ToString + "." + ver.Minor.ToString & Microsoft.VisualBasic.vbNewLine & "Build  :" & ver.Build.ToString & Microsoft.VisualBasic.vbNewLine & "Rev    :" & ver.Revision.ToString, "About", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub mnuRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRecent.Click
        Dim RecentForm As New frmRecent
        RecentForm.MyOwner = Me
        RecentForm.ShowDialog()
        RecentForm.Dispose()
    End Sub


#End Region
#End Region

#Region "Connect Events"
    Private Sub ConnectMgr_Connected(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectMgr.Connected
    End Sub
    Private Sub ConnectMgr_Disconnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectMgr.Disconnected
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Counts the device as connected when the first address for its own host name is not loopback;
    ''' any lookup failure counts as not connected.
    ''' </summary>
    Private Function IsDeviceConnected() As Boolean
        Dim DeviceConnected As Boolean = False
        Try
            Dim dvsName As String = Dns.GetHostName
            Dim iphost As IPHostEntry = Dns.GetHostEntry(dvsName)
            Dim hostAddress As IPAddress = iphost.AddressList(0)
            If Not (hostAddress.ToString = IPAddress.Loopback.ToString) Then
                DeviceConnected = True
            End If
        Catch
        End Try
        Return DeviceConnected
    End Function
#End Region

End Class
