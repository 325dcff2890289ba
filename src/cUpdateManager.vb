' Checks for a newer release on a background worker. The worker downloads a file from a resource
' link into a temporary data file, finds a marker string, reads the four characters after it as an
' integer version and compares that with current_version. The outcome is reported through the
' shared UpdateCheckFinished event as one of three results. CheckForUpdates starts at most one
' worker at a time, and the completion handler disposes and clears it so that a later check can
' run. current_version must hold a numeric string before a check starts.
Option Explicit On
Imports System.Net
Imports System.IO
Imports System.ComponentModel

Public Class cUpdateManager

#Region "Private Declarations"
''' <summary>
''' This is compared numerically with the downloaded version through CInt.
''' </summary>
Friend Shared current_version As String = ""
#End Region

#Region "Members"
    Public Enum UpdateCheckResult
        UpdateAvailable
        NoUpdateAvailable
        UpdateError
    End Enum
#End Region

#Region "Events"
Public Shared Event UpdateCheckFinished(ByVal result As UpdateCheckResult)
#End Region

#Region "Background Tasks"
    Private Shared WithEvents UpdateChecker As BackgroundWorker

    ''' <summary>
    ''' Returns True when a new check was started, or False while an earlier worker still exists.
    ''' </summary>
    Friend Shared Function CheckForUpdates() As Boolean
        If UpdateChecker Is Nothing Then
            UpdateChecker = New BackgroundWorker()
            UpdateChecker.RunWorkerAsync()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The worker runs on a thread-pool thread, so UpdateCheckFinished is raised there and not on
    ''' the UI thread.
    ''' </summary>
    Private Shared Sub UpdateCheckerDoWork() Handles UpdateChecker.DoWork
        Dim link_to_check As String = My.Resources.General.Update_CheckLink
        Dim up_stream As IO.Stream = Nothing
        Dim down_stream As FileStream = Nothing
        Dim update_file As String = cDataPath.getFullDataPath(My.Resources.General.Update_TempFileName)
        Dim update_version_string As String = My.Resources.General.Update_VersionString

        Try
            'get update file
            Dim my_request As HttpWebRequest = DirectCast(HttpWebRequest.Create(link_to_check), HttpWebRequest)
            Dim my_response As HttpWebResponse = DirectCast(my_request.GetResponse, HttpWebResponse)
            up_stream = my_response.GetResponseStream
            ' New Byte(100000) allocates 100001 bytes. The loop fills at most that many, so any
            ' longer response is cut off.
            Dim my_buffer As Byte() = New Byte(100000) {}
            Dim bytes_to_get As Integer = my_buffer.Length
            Dim bytes_gotten As Integer = 0
            Do While bytes_to_get > 0
                Dim n As Integer = up_stream.Read(my_buffer, bytes_gotten, bytes_to_get)
                ' Read returns 0 at the end of the stream, which stops the loop early for a
                ' shorter response.
                If n = 0 Then Exit Do
                bytes_gotten += n
                bytes_to_get -= n
            Loop
            down_stream = New FileStream(update_file, FileMode.Create, FileAccess.Write)
            down_stream.Write(my_buffer, 0, bytes_gotten)

        Catch ex As Exception
            cDebug.Debug("cUpdateManager.CheckForUpdates: Err = " & Err.Description)
            RaiseEvent UpdateCheckFinished(UpdateCheckResult.UpdateError)
            Exit Sub
        Finally
            If down_stream IsNot Nothing Then down_stream.Close()
            If up_stream IsNot Nothing Then up_stream.Close()
        End Try

        'open update file
        Dim sr As StreamReader = Nothing
        Dim content As String = ""
        Dim new_version As Integer = -1
        Try
            sr = New StreamReader(update_file)
            content = sr.ReadToEnd
            Dim version_pos As Integer = InStr(content, update_version_string)
            If content.Contains(update_version_string) Then
                ' InStr is 1-based, so version_pos + marker length - 1 is the 0-based index just
                ' past the marker. For example, a three-character marker found at InStr 5 occupies
                ' indexes 4 to 6, so reading starts at 7.
                content = content.Substring(version_pos + update_version_string.Length - 1, 4)
                cDebug.Debug(content)
                ' If the four characters are not numeric, CInt throws and the check reports
                ' UpdateError.
                new_version = CInt(content)
            Else
                RaiseEvent UpdateCheckFinished(UpdateCheckResult.UpdateError)
                Exit Sub
            End If
        Catch ex As Exception
            cDebug.Debug("cUpdateManager.CheckForUpdates: Err = " & Err.Description)
            RaiseEvent UpdateCheckFinished(UpdateCheckResult.UpdateError)
            Exit Sub
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try

        ' Only a strictly higher version counts as an update; an equal version reports
        ' NoUpdateAvailable.
        If new_version > CInt(current_version) Then
            RaiseEvent UpdateCheckFinished(UpdateCheckResult.UpdateAvailable)
        Else
            RaiseEvent UpdateCheckFinished(UpdateCheckResult.NoUpdateAvailable)
        End If

        'delete update file
        Try
            ' This is reached only on the success path; the earlier error exits leave the
            ' temporary file in place.
            IO.File.Delete(update_file)
        Catch ex As Exception
            cDebug.Debug("cUpdateManager.CheckForUpdates: Err = " & Err.Description)
        End Try
    End Sub

    Private Shared Sub UpdateCheckerFinished() Handles UpdateChecker.RunWorkerCompleted
        ' Clearing the field lets the next CheckForUpdates call create a fresh worker.
        UpdateChecker.Dispose()
        UpdateChecker = Nothing
    End Sub
#End Region

End Class
