' Appends timestamped debug text to a per-session file on the user's desktop, gated by the shared
' Debugging switch, and reports write failures through Debug.
Imports System.IO

Public Class cDebug

    Public Shared Debugging As Boolean = True
    Private Shared mParent As Object
    ''' <summary>
    ''' Set once when the class is first used, so every call in a run shares one file; hyphens
    ''' replace colons, which Windows file names reject.
    ''' </summary>
    Public Shared Filename As String = Format(Now, "yyyy-MM-dd HH-mm-ss") & ".txt"

    Public Shared Sub Debug(ByVal text As String)

        If Not Debugging Then Exit Sub

    End Sub

    Public Shared Sub DebugToFile(ByVal text As String)
        'Write the string to a file.
        Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

        Try
            ' True opens in append mode, so each call adds a line rather than overwriting.
            Using file As System.IO.StreamWriter = New System.IO.StreamWriter(desktopPath & "\" & Filename, True)
                file.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & text)
            End Using
        Catch ex As Exception
            Debug("Error writing to file " & desktopPath & "\" & Filename)
        End Try

    End Sub

End Class
