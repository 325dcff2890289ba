''' <summary>
''' The default (standard) folders of the Outlook stores, which can be left out of the folder
''' suggestions.
''' </summary>
Public Class cStandardFolders

    Private Shared ReadOnly StandardFolderTypes() As Outlook.OlDefaultFolders = {
        Outlook.OlDefaultFolders.olFolderInbox,
        Outlook.OlDefaultFolders.olFolderSentMail,
        Outlook.OlDefaultFolders.olFolderDrafts,
        Outlook.OlDefaultFolders.olFolderDeletedItems,
        Outlook.OlDefaultFolders.olFolderOutbox,
        Outlook.OlDefaultFolders.olFolderJunk}

    ''' <summary>
    ''' One entry per default folder of every store of the session. A store that lacks a default
    ''' folder, or cannot be read at all, is skipped, so the list may be empty but is never Nothing.
    ''' </summary>
    Friend Shared Function GetAllDefaultFolders(ByVal application As Outlook.Application) As cPredictionResults
        Dim results As New cPredictionResults
        Try
            For Each store As Outlook.Store In application.Session.Stores
                For Each foldertype As Outlook.OlDefaultFolders In StandardFolderTypes
                    Try
                        Dim folder As Outlook.Folder = store.GetDefaultFolder(foldertype)
                        results.Add(folder)
                    Catch ex As Exception
                        cDebug.Debug("cStandardFolders.GetAllDefaultFolders: no default folder " & foldertype.ToString & " in a store. Err = " & Err.Description)
                    End Try
                Next
            Next
        Catch ex As Exception
            cDebug.Debug("cStandardFolders.GetAllDefaultFolders: Err = " & Err.Description)
        End Try
        Return results
    End Function

End Class
