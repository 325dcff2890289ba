Imports Folders_V1

' The add-in's jobs, each started as the host starts it: a ribbon click with the control's tag or a shortcut's key press.
<Collection("AddIn")>
Public Class JobTests

    <Fact>
    Public Sub StartedByTheHostTheFolderListIsLoadedAndGoToIsEnabled()
        Dim ribbon = AddInSession.Explorer.Ribbon
        ribbon.Reload()
        Assert.True(cFolderHandler.FolderListAvailable)
        Assert.True(ribbon.EnabledOf("FolderSwitch"))
        Assert.False(ribbon.EnabledOf("FolderMove"))
    End Sub
End Class
