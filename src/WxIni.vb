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
    ''' Gives the index of Key's line in Section, or -1. insertAt is where a missing key goes: after
    ''' the section's last non-blank line, or -1 when the section is missing too.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal Section As String, ByVal Key As String, ByRef insertAt As Integer) As Integer
        Dim inSection As Boolean = False
        insertAt = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim
            If line.StartsWith("[") Then
                If inSection Then Exit For
                inSection = String.Compare(line, "[" & Section & "]", True) = 0
                If inSection Then insertAt = i + 1
            ElseIf inSection And line.Length > 0 Then
                insertAt = i + 1
                If line.IndexOf("=") > 0 AndAlso String.Compare(line.Substring(0, line.IndexOf("=")).Trim, Key, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Gives the stored text of Key in Section, or Default as text when the file, the section or
    ''' the key is missing.
    ''' </summary>
    Public Function GetSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal [Default] As Object) As String
        Dim lines As New List(Of String)
        If File.Exists(IniPath(AppName)) Then lines.AddRange(File.ReadAllLines(IniPath(AppName)))
        Dim keyAt As Integer = FindKey(lines, Section, Key, Nothing)
        If keyAt < 0 Then Return CStr([Default])
        Return lines(keyAt).Substring(lines(keyAt).IndexOf("=") + 1)
    End Function

    ''' <summary>
    ''' Adds or replaces Key in Section, keeping every other line of the file.
    ''' </summary>
    Public Sub SaveSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim lines As New List(Of String)
        Dim insertAt As Integer
        If File.Exists(IniPath(AppName)) Then lines.AddRange(File.ReadAllLines(IniPath(AppName)))

        Dim keyAt As Integer = FindKey(lines, Section, Key, insertAt)
        If keyAt >= 0 Then
            lines(keyAt) = Key & "=" & Value
        ElseIf insertAt >= 0 Then
            lines.Insert(insertAt, Key & "=" & Value)
        Else
            lines.Add("[" & Section & "]")
            lines.Add(Key & "=" & Value)
        End If
        File.WriteAllLines(IniPath(AppName), lines.ToArray)
    End Sub
End Class
