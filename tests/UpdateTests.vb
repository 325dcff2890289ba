Imports System.Net
Imports Folders_V1

' The update check against a page served on 127.0.0.1 from the test's own folder. The
' check link is fixed in My.Resources.General, so the test serves on that link's port.
Public Class UpdateTests

    ' {0} is the marker, {1} the next version and {2} the add-in's own; Nothing means no server.
    <Theory>
    <InlineData("<p>{0}{1}</p>", cUpdateManager.UpdateCheckResult.UpdateAvailable)>
    <InlineData("<p>{0}{2}</p>", cUpdateManager.UpdateCheckResult.NoUpdateAvailable)>
    <InlineData("<p>version {2}</p>", cUpdateManager.UpdateCheckResult.UpdateError)>
    <InlineData("<p>{0}soon</p>", cUpdateManager.UpdateCheckResult.UpdateError)>
    <InlineData(Nothing, cUpdateManager.UpdateCheckResult.UpdateError)>
    Public Sub UpdateCheckReportsOneResult(page As String, expected As cUpdateManager.UpdateCheckResult)
        Dim link As New Uri(Folders_V1.My.Resources.General.Update_CheckLink)
        Dim current As Integer = CInt(Folders_V1.My.Resources.General.StringAppVersion)
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim listener As New HttpListener
        If page IsNot Nothing Then
            IO.File.WriteAllText(IO.Path.Combine(folder, IO.Path.GetFileName(link.AbsolutePath)),
                                 String.Format(page, Folders_V1.My.Resources.General.Update_VersionString, (current + 1).ToString("0000"), current))
            listener.Prefixes.Add(link.GetLeftPart(UriPartial.Authority) & "/")
            listener.Start()
            ' Serves the files of the folder, one request.
            listener.BeginGetContext(Sub(ar)
                                         Try
                                             Dim context = listener.EndGetContext(ar)
                                             Dim file = IO.Path.Combine(folder, IO.Path.GetFileName(context.Request.Url.AbsolutePath))
                                             If IO.File.Exists(file) Then
                                                 Dim body = IO.File.ReadAllBytes(file)
                                                 context.Response.OutputStream.Write(body, 0, body.Length)
                                             Else
                                                 context.Response.StatusCode = 404
                                             End If
                                             context.Response.Close()
                                         Catch ex As ObjectDisposedException
                                             ' The listener was closed before a request came.
                                         End Try
                                     End Sub, Nothing)
        End If

        Dim results As New List(Of cUpdateManager.UpdateCheckResult)
        Dim handler As cUpdateManager.UpdateCheckFinishedEventHandler = Sub(r)
                                                                              SyncLock results
                                                                                  results.Add(r)
                                                                              End SyncLock
                                                                          End Sub
        AddHandler cUpdateManager.UpdateCheckFinished, handler
        Try
            ' As ThisAddIn.CheckForUpdates starts it from the ribbon's Update button.
            cUpdateManager.current_version = Folders_V1.My.Resources.General.StringAppVersion
            Assert.True(cUpdateManager.CheckForUpdates())
            ' Waits for the result, then a little longer so that a second result would show and
            ' the finished worker is cleared for the next check.
            Dim waited = Stopwatch.StartNew()
            Do Until results.Count > 0 And waited.ElapsedMilliseconds > 500 Or waited.ElapsedMilliseconds > 15000
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        Finally
            RemoveHandler cUpdateManager.UpdateCheckFinished, handler
            listener.Close()
            IO.Directory.Delete(folder, True)
        End Try
        Assert.Equal(expected, Assert.Single(results))
    End Sub
End Class
