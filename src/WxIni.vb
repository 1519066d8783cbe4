Imports System.IO
Imports System.Reflection

''' <summary>
''' Reads and writes the program's settings in AppName & ".ini" next to the program: [Section]
''' lines followed by Key=Value lines.
''' </summary>
Public Class WxIni

    Private Function IniPath(ByVal AppName As String) As String
        Return Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), AppName & ".ini")
    End Function

    ''' <summary>
    ''' Gives the stored text of Key in Section, or Default as text when the file, the section or
    ''' the key is missing.
    ''' </summary>
    Public Function GetSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal [Default] As Object) As String
        Dim inSection As Boolean = False
        Dim iniFile As String = IniPath(AppName)

        If File.Exists(iniFile) Then
            For Each line As String In File.ReadAllLines(iniFile)
                line = line.Trim
                If line.StartsWith("[") Then
                    inSection = String.Compare(line, "[" & Section & "]", True) = 0
                ElseIf inSection And line.IndexOf("=") > 0 Then
                    If String.Compare(line.Substring(0, line.IndexOf("=")).Trim, Key, True) = 0 Then
                        Return line.Substring(line.IndexOf("=") + 1)
                    End If
                End If
            Next
        End If
        Return CStr([Default])
    End Function

    ''' <summary>
    ''' Adds or replaces Key in Section, keeping every other line of the file.
    ''' </summary>
    Public Sub SaveSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim iniFile As String = IniPath(AppName)
        Dim lines As New List(Of String)
        Dim sectionAt As Integer = -1
        Dim inSection As Boolean = False
        Dim i As Integer

        If File.Exists(iniFile) Then lines.AddRange(File.ReadAllLines(iniFile))

        For i = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim
            If line.StartsWith("[") Then
                ' The key is missing from its section: it goes at the section's end.
                If inSection Then Exit For
                inSection = String.Compare(line, "[" & Section & "]", True) = 0
                If inSection Then sectionAt = i
            ElseIf inSection And line.IndexOf("=") > 0 Then
                If String.Compare(line.Substring(0, line.IndexOf("=")).Trim, Key, True) = 0 Then
                    lines(i) = Key & "=" & Value
                    File.WriteAllLines(iniFile, lines.ToArray)
                    Exit Sub
                End If
            End If
        Next

        If sectionAt < 0 Then
            lines.Add("[" & Section & "]")
            i = lines.Count
        Else
            ' Blank lines at the end of the section stay after the new key.
            Do While i - 1 > sectionAt AndAlso lines(i - 1).Trim.Length = 0
                i -= 1
            Loop
        End If
        lines.Insert(i, Key & "=" & Value)
        File.WriteAllLines(iniFile, lines.ToArray)
    End Sub
End Class
