Partial Public Class cFolderHandler

    Private Shared parentAddin As ThisAddIn

    Partial Private Class GetFolderProcedurev2

        ''' <summary>
        ''' The Folders objects of the latest scan that listen for folder changes. They are kept
        ''' here because an event source that is no longer referenced is released, and its events
        ''' stop. A new scan replaces them, so the listeners do not pile up with each refresh.
        ''' </summary>
        Private Shared ListenedFolders As New List(Of Outlook.Folders)
        Private Shared ListenersOwner As GetFolderProcedurev2

        Public Sub AddListeners(ByVal folders As Outlook.Folders)
            If folders Is Nothing Then Exit Sub

            SyncLock ListenedFolders
                If ListenersOwner IsNot Me Then
                    For Each f As Outlook.Folders In ListenedFolders
                        Try
                            RemoveHandler f.FolderAdd, AddressOf FolderAddDetected
                            RemoveHandler f.FolderChange, AddressOf FolderChangeDetected
                            RemoveHandler f.FolderRemove, AddressOf FolderRemoveDetected
                        Catch ex As Exception
                            cDebug.Debug("GetFolderProcedurev2.AddListeners: removing a listener failed. Err = " & Err.Description)
                        End Try
                    Next
                    ListenedFolders.Clear()
                    ListenersOwner = Me
                End If
                ' The root folder's Folders is passed twice in one scan.
                If ListenedFolders.Contains(folders) Then Exit Sub

                Try
                    AddHandler folders.FolderAdd, AddressOf FolderAddDetected
                    AddHandler folders.FolderChange, AddressOf FolderChangeDetected
                    AddHandler folders.FolderRemove, AddressOf FolderRemoveDetected
                    ListenedFolders.Add(folders)
                Catch ex As Exception
                    cDebug.Debug("GetFolderProcedurev2.AddListeners: Err = " & Err.Description)
                End Try
            End SyncLock
        End Sub
    End Class

End Class
