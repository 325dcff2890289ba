''' <summary>
''' Event numbers raised through cStoreHandler.StoreListChange. ThisAddIn.RibbonUpdate treats 101 to
''' 103 as store events.
''' </summary>
Public Enum cStoreHandlerEnum
    StoreListLoaded = 101
    StoreListChanged = 102
    StoreListCouldNotLoad = 103
End Enum

''' <summary>
''' The stores of the Outlook session, each with the Excluded flag that StoreForm keeps in the
''' database.
''' </summary>
Public Class cStoreHandler

    Friend Shared Event StoreListChange(ByVal eventno As Integer)

    Private Shared mStores As List(Of cStore) = Nothing
    Private Shared mStoreListAvailable As Boolean = False
    Private Shared ReadOnly mLock As New Object

    Friend Shared ReadOnly Property StoreCount As Integer
        Get
            Dim stores As List(Of cStore) = mStores
            If stores Is Nothing Then Return 0
            Return stores.Count
        End Get
    End Property

    Friend Shared ReadOnly Property StoreListAvailable As Boolean
        Get
            Return mStoreListAvailable
        End Get
    End Property

    ''' <summary>
    ''' Reads the stores of the session again on every call, so a store added to or removed from
    ''' the profile shows up at the next folder scan. Returns Nothing when the session cannot be
    ''' read. The list returned is the one StoreExcluded reads, so Excluded changes made on its
    ''' cStore objects take effect at once.
    ''' </summary>
    Friend Shared Function AllStores() As List(Of cStore)
        Dim eventno As cStoreHandlerEnum
        Dim stores As New List(Of cStore)

        SyncLock mLock
            Try
                For Each s As Outlook.Store In Globals.ThisAddIn.Application.Session.Stores
                    Dim store As New cStore(s)
                    If Not store.StoreError Then
                        cSQLiteHandler.ReadStore(store, Nothing, False)
                        stores.Add(store)
                    End If
                Next

                If mStores Is Nothing Then
                    eventno = cStoreHandlerEnum.StoreListLoaded
                ElseIf String.Join(";", mStores.Select(Function(x) x.StoreID)) <> String.Join(";", stores.Select(Function(x) x.StoreID)) Then
                    eventno = cStoreHandlerEnum.StoreListChanged
                End If
                mStores = stores
                mStoreListAvailable = True
            Catch ex As Exception
                cDebug.Debug("cStoreHandler.AllStores: Err = " & Err.Description)
                mStores = Nothing
                mStoreListAvailable = False
                eventno = cStoreHandlerEnum.StoreListCouldNotLoad
            End Try
            AllStores = mStores
        End SyncLock

        ' Raised outside the lock, because the handler reads StoreCount and StoreListAvailable.
        If eventno <> 0 Then RaiseEvent StoreListChange(eventno)
    End Function

    ''' <summary>
    ''' Nothing when no store of the session has this ID, or when the session cannot be read.
    ''' </summary>
    Friend Shared Function GetStoreForStoreID(ByVal storeID As String) As Outlook.Store
        Try
            For Each s As Outlook.Store In Globals.ThisAddIn.Application.Session.Stores
                If s.StoreID = storeID Then Return s
            Next
        Catch ex As Exception
            cDebug.Debug("cStoreHandler.GetStoreForStoreID: Err = " & Err.Description)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the stores only when no list was loaded yet. A store that is not in the list is not
    ''' excluded.
    ''' </summary>
    Friend Shared Function StoreExcluded(ByVal storeID As String) As Boolean
        Dim stores As List(Of cStore) = mStores
        If stores Is Nothing Then stores = AllStores()
        If stores Is Nothing Then Return False
        Dim store As cStore = stores.Find(Function(x) x.StoreID = storeID)
        Return store IsNot Nothing AndAlso store.Excluded
    End Function

End Class
