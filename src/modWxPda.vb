Module modWxPda
    ''' <summary>
    ''' The settings of one alarm type, stored in WxPda.ini as seven "|" separated fields.
    ''' </summary>
    Public Structure wxAlarmTypes
        Public atWave As String
        Public atStyle As String
        Public atPopUp As Boolean
        Public atOnTop As Boolean
        Public atColorFore As Integer
        Public atColorBack As Integer
        Public atAwipsWave As Boolean
    End Structure

    ''' <summary>
    ''' A received bulletin whose expiry is still ahead.
    ''' </summary>
    Public Structure wxActiveAlarm
        Public aaAFOS As String
        Public aaAFOSDesc As String
        Public aaText As String
        Public aaCounty() As String
        Public aaExpireDate As Date
        Public aaType As Integer
    End Structure

    ' Slots 1 to 20 hold the alarm types; slot 0 is never used.
    Public wxType(20) As wxAlarmTypes
    Public wxRecentProduct As List(Of String)
    Public wxAlarms As List(Of wxActiveAlarm)

    Public gblTCPAddress As String
    Public gblTCPAddressBackup As String
    Public gblTCPPort As Integer
    Public gblTCPPortBackup As Integer
    Public gblClientId As Integer
    Public gblFontSize As Single
    Public gblWordWrap As Boolean
    Public wxCurrentAddress As String
    Public wxCurrentPort As Integer

    Public gfMainForm As frmWxPda
    Public gfRequest As frmRequest

    ' Message end and field separator on the wire, one byte each.
    Public Const MsgChar As String = ChrW(255)
    Public Const InputChar As String = ChrW(254)

    ' PlaySound flags.
    Public Const SND_ASYNC As Integer = &H1
    Public Const SND_LOOP As Integer = &H8
    Public Const SND_FILENAME As Integer = &H20000
End Module
