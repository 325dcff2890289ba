''' <summary>
''' Event numbers raised through cFolderHandler.FolderListChange. ThisAddIn.RibbonUpdate treats 201 to
''' 204 as folder-list events.
''' </summary>
Public Enum cFolderHandlerEnum
    FolderListInitialized = 201
    FolderListCouldNotInitialized = 202
    FolderListRefreshStarted = 203
End Enum
