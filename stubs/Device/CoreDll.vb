' Stand-in for the Windows CE device calls (the soft keyboard and PlaySound from coredll), which
' exist only on the device. PlaySound writes what would sound to standard output.

''' <summary>
''' The device's soft input panel; a desktop has a real keyboard, so there is nothing to show.
''' </summary>
Public Class SIP
    Public Shared Sub Show()
    End Sub

    Public Shared Sub Hide()
    End Sub
End Class

Public Module CoreDll
    ''' <summary>
    ''' Writes one line a call naming the file and the flags; an empty file name stops the sound.
    ''' </summary>
    Public Function PlaySound(ByVal file As String, ByVal hModule As IntPtr, ByVal flags As Integer) As Integer
        If String.IsNullOrEmpty(file) Then
            Console.WriteLine("PlaySound: stop")
        Else
            Console.WriteLine("PlaySound: " & file & " flags &H" & Hex(flags))
        End If
        Console.Out.Flush()
        Return 1
    End Function
End Module
