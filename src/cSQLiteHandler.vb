Imports Mono.Data.Sqlite

''' <summary>
''' Keeps the add-in's data in one SQLite file in the data folder: the known folders with their
''' shortcuts and exclusions, the order of the last folder scan, the stores, the mail moves and the
''' keywords learned per folder. Every method opens its own connection unless one is passed in; the
''' schema is created when it is missing. Errors are traced and never thrown to the caller.
''' </summary>
Public Class cSQLiteHandler

    Private Shared Debug As Boolean = True
    Private Const DBFileName As String = "FoldersV1.sqlite"

    Private Const SchemaSQL As String =
        "CREATE TABLE IF NOT EXISTS folders (EntryID TEXT NOT NULL, StoreID TEXT NOT NULL, Name TEXT, FolderPath TEXT, ParentEntryID TEXT, Level INTEGER, FolderCount INTEGER, ItemCount INTEGER, Shortcut TEXT, FastShortcut INTEGER, Excluded INTEGER, PRIMARY KEY (EntryID, StoreID));" &
        "CREATE TABLE IF NOT EXISTS lastscan (Position INTEGER PRIMARY KEY, EntryID TEXT NOT NULL, StoreID TEXT NOT NULL);" &
        "CREATE TABLE IF NOT EXISTS stores (StoreID TEXT PRIMARY KEY, Name TEXT, Path TEXT, Excluded INTEGER);" &
        "CREATE TABLE IF NOT EXISTS mailmoves (ID INTEGER PRIMARY KEY, Moved TEXT, ItemEntryID TEXT, FromEntryID TEXT, FromStoreID TEXT, ToEntryID TEXT, ToStoreID TEXT);" &
        "CREATE TABLE IF NOT EXISTS keywords (Keyword TEXT NOT NULL COLLATE NOCASE, Type INTEGER NOT NULL, EntryID TEXT NOT NULL, StoreID TEXT NOT NULL, Count INTEGER NOT NULL DEFAULT 0, PRIMARY KEY (Keyword, Type, EntryID, StoreID));"

    Private Const FolderColumns As String = "f.EntryID, f.StoreID, f.Name, f.FolderPath, f.ParentEntryID, f.Level, f.FolderCount, f.ItemCount, f.Shortcut, f.FastShortcut, f.Excluded"

    ''' <summary>
    ''' Opens the database file and creates the schema if it is missing. Returns Nothing when the
    ''' file cannot be opened or is not a database.
    ''' </summary>
    Private Shared Function OpenConnection(Optional ByVal ShowErrors As Boolean = False) As SqliteConnection
        Dim con As SqliteConnection = Nothing
        Try
            con = New SqliteConnection("Data Source=" & cDataPath.getFullDataPath(DBFileName) & ";Version=3;")
            con.Open()
            Execute(con, SchemaSQL)
            Return con
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.OpenConnection: Err = " & ex.Message)
            If con IsNot Nothing Then con.Dispose()
            If ShowErrors Then MsgBox(cLanguageManager.getRMValue("DB_create_error", ""), MsgBoxStyle.Critical, cLanguageManager.getRMValue("MsgBox_Title", ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs one statement; parameters are given as name, value, name, value...
    ''' </summary>
    Private Shared Function Execute(ByVal con As SqliteConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using cmd As SqliteCommand = NewCommand(con, sql, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Shared Function NewCommand(ByVal con As SqliteConnection, ByVal sql As String, ByVal ParamArray values() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, con)
        For i As Integer = 0 To values.Length - 2 Step 2
            cmd.Parameters.AddWithValue(values(i), If(values(i + 1), DBNull.Value))
        Next
        Return cmd
    End Function

    Private Shared Function ReadFolderRows(ByVal cmd As SqliteCommand) As cFolders
        Dim folders As New cFolders
        Using r As SqliteDataReader = cmd.ExecuteReader()
            While r.Read()
                Dim f As New cFolder
                f.EntryID = r.GetString(0)
                f.StoreID = r.GetString(1)
                f.Name = If(r.IsDBNull(2), "", r.GetString(2))
                f.FolderPath = If(r.IsDBNull(3), "", r.GetString(3))
                f.ParentFolderEntryID = If(r.IsDBNull(4), "", r.GetString(4))
                f.Level = If(r.IsDBNull(5), 0, r.GetInt32(5))
                f.FolderCount = If(r.IsDBNull(6), 0, r.GetInt32(6))
                f.ItemCount = If(r.IsDBNull(7), 0, r.GetInt32(7))
                f.Shortcut = If(r.IsDBNull(8), cFolder.ShortcutEmpty, r.GetString(8))
                f.FastShortcut = Not r.IsDBNull(9) AndAlso r.GetInt32(9) <> 0
                f.Excluded = Not r.IsDBNull(10) AndAlso r.GetInt32(10) <> 0
                folders.Add(f)
            End While
        End Using
        Return folders
    End Function

    ''' <summary>
    ''' The stored folders of the given stores, in the order of the last scan. Excluded stores are
    ''' left out, as the folder scan leaves them out. Nothing when the database cannot be read.
    ''' </summary>
    Friend Shared Function ReadFolders(ByVal stores As List(Of cStore), Optional ByVal ShowErrors As Boolean = False) As cFolders
        Dim con As SqliteConnection = OpenConnection(ShowErrors)
        If con Is Nothing Then Return Nothing
        Try
            Dim folders As New cFolders
            If stores Is Nothing Then Return folders
            For Each s As cStore In stores
                If Not s.Excluded Then
                    Using cmd As SqliteCommand = NewCommand(con, "SELECT " & FolderColumns & " FROM folders f LEFT JOIN lastscan l ON l.EntryID = f.EntryID AND l.StoreID = f.StoreID WHERE f.StoreID = @store ORDER BY l.Position IS NULL, l.Position", "@store", s.StoreID)
                        folders.AddRange(ReadFolderRows(cmd))
                    End Using
                End If
            Next
            Return folders
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.ReadFolders: Err = " & ex.Message)
            Return Nothing
        Finally
            con.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Puts the stored Shortcut, FastShortcut and Excluded onto the folders of a fresh scan,
    ''' matched by EntryID and StoreID. Folders not stored yet keep their values.
    ''' </summary>
    Friend Shared Sub LoadExclusionsAndShortcuts(ByVal folders As cFolders)
        If folders Is Nothing OrElse folders.Count = 0 Then Exit Sub
        Dim con As SqliteConnection = OpenConnection()
        If con Is Nothing Then Exit Sub
        Try
            Dim stored As New Dictionary(Of String, cFolder)
            Using cmd As SqliteCommand = NewCommand(con, "SELECT " & FolderColumns & " FROM folders f")
                For Each f As cFolder In ReadFolderRows(cmd)
                    stored(f.StoreID & vbTab & f.EntryID) = f
                Next
            End Using
            Dim s As cFolder = Nothing
            For Each f As cFolder In folders
                If stored.TryGetValue(f.StoreID & vbTab & f.EntryID, s) Then
                    f.Shortcut = s.Shortcut
                    f.FastShortcut = s.FastShortcut
                    f.Excluded = s.Excluded
                End If
            Next
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.LoadExclusionsAndShortcuts: " & cLanguageManager.getRMValue("ERROR_LoadExclusionsShortcuts", "") & " Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the order of the scanned folders. The folders themselves are written by WriteFolders
    ''' or WriteFolder, which the callers run first.
    ''' </summary>
    Friend Shared Sub WriteLastFolderScan(ByVal folders As cFolders)
        If folders Is Nothing Then Exit Sub
        Dim con As SqliteConnection = OpenConnection()
        If con Is Nothing Then Exit Sub
        Try
            Using t As SqliteTransaction = con.BeginTransaction()
                Execute(con, "DELETE FROM lastscan")
                Dim i As Integer = 0
                For Each f As cFolder In folders
                    If Not String.IsNullOrEmpty(f.EntryID) Then
                        Execute(con, "INSERT INTO lastscan (Position, EntryID, StoreID) VALUES (@pos, @entryid, @storeid)", "@pos", i, "@entryid", f.EntryID, "@storeid", f.StoreID)
                        i += 1
                    End If
                Next
                t.Commit()
            End Using
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.WriteLastFolderScan: Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The folders of the last scan with their stored values, or Nothing when they cannot be read.
    ''' </summary>
    Friend Shared Function ReadLastFolderScan(Optional ByVal con As SqliteConnection = Nothing, Optional ByVal ShowErrors As Boolean = False) As cFolders
        Dim ownConnection As Boolean = con Is Nothing
        If ownConnection Then con = OpenConnection(ShowErrors)
        If con Is Nothing Then Return Nothing
        Try
            Using cmd As SqliteCommand = NewCommand(con, "SELECT " & FolderColumns & " FROM lastscan l JOIN folders f ON l.EntryID = f.EntryID AND l.StoreID = f.StoreID ORDER BY l.Position")
                Return ReadFolderRows(cmd)
            End Using
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.ReadLastFolderScan: Err = " & ex.Message)
            Return Nothing
        Finally
            If ownConnection Then con.Dispose()
        End Try
    End Function

    Friend Shared Sub WriteFolders(ByVal folders As cFolders, Optional ByVal ShowErrors As Boolean = False)
        If folders Is Nothing Then Exit Sub
        Dim con As SqliteConnection = OpenConnection(ShowErrors)
        If con Is Nothing Then Exit Sub
        Try
            Using t As SqliteTransaction = con.BeginTransaction()
                For Each f As cFolder In folders
                    WriteFolder(f, con, ShowErrors)
                Next
                t.Commit()
            End Using
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.WriteFolders: Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts or replaces one folder with its shortcut and exclusion. Folders that could not be
    ''' read from Outlook (no EntryID) are skipped.
    ''' </summary>
    Friend Shared Sub WriteFolder(ByVal folder As cFolder, Optional ByVal con As SqliteConnection = Nothing, Optional ByVal ShowErrors As Boolean = False)
        If folder Is Nothing OrElse String.IsNullOrEmpty(folder.EntryID) Then Exit Sub
        Dim ownConnection As Boolean = con Is Nothing
        If ownConnection Then con = OpenConnection(ShowErrors)
        If con Is Nothing Then Exit Sub
        Try
            Execute(con, "INSERT OR REPLACE INTO folders (EntryID, StoreID, Name, FolderPath, ParentEntryID, Level, FolderCount, ItemCount, Shortcut, FastShortcut, Excluded) VALUES (@entryid, @storeid, @name, @path, @parent, @level, @folders, @items, @shortcut, @fast, @excluded)",
                    "@entryid", folder.EntryID, "@storeid", folder.StoreID, "@name", folder.Name, "@path", folder.FolderPath, "@parent", folder.ParentFolderEntryID,
                    "@level", folder.Level, "@folders", folder.FolderCount, "@items", folder.ItemCount, "@shortcut", folder.Shortcut, "@fast", folder.FastShortcut, "@excluded", folder.Excluded)
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.WriteFolder: Err = " & ex.Message)
        Finally
            If ownConnection Then con.Dispose()
        End Try
    End Sub

    Friend Shared Sub WriteStore(ByVal store As cStore, Optional ByVal con As SqliteConnection = Nothing, Optional ByVal ShowErrors As Boolean = False)
        If store Is Nothing OrElse String.IsNullOrEmpty(store.StoreID) Then Exit Sub
        Dim ownConnection As Boolean = con Is Nothing
        If ownConnection Then con = OpenConnection(ShowErrors)
        If con Is Nothing Then Exit Sub
        Try
            Execute(con, "INSERT OR REPLACE INTO stores (StoreID, Name, Path, Excluded) VALUES (@storeid, @name, @path, @excluded)",
                    "@storeid", store.StoreID, "@name", store.Name, "@path", store.Path, "@excluded", store.Excluded)
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.WriteStore: Err = " & ex.Message)
        Finally
            If ownConnection Then con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the store's Excluded from the database; a store not stored yet keeps its value.
    ''' </summary>
    Friend Shared Sub ReadStore(ByVal store As cStore, Optional ByVal con As SqliteConnection = Nothing, Optional ByVal ShowErrors As Boolean = False)
        If store Is Nothing OrElse String.IsNullOrEmpty(store.StoreID) Then Exit Sub
        Dim ownConnection As Boolean = con Is Nothing
        If ownConnection Then con = OpenConnection(ShowErrors)
        If con Is Nothing Then Exit Sub
        Try
            Using cmd As SqliteCommand = NewCommand(con, "SELECT Excluded FROM stores WHERE StoreID = @storeid", "@storeid", store.StoreID)
                Dim excluded As Object = cmd.ExecuteScalar()
                If excluded IsNot Nothing AndAlso Not IsDBNull(excluded) Then store.Excluded = CLng(excluded) <> 0
            End Using
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.ReadStore: Err = " & ex.Message)
        Finally
            If ownConnection Then con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Records that item went from FolderFrom (Nothing for a new mail) to FolderTo, and keeps the
    ''' item's keywords with FolderTo. With NoKeywords only the move is recorded.
    ''' </summary>
    Friend Shared Sub writeMailMove(ByVal item As Object, ByVal FolderFrom As cFolder, ByVal FolderTo As cFolder, Optional ByVal NoKeywords As Boolean = False, Optional ByVal ShowErrors As Boolean = False)
        If item Is Nothing OrElse FolderTo Is Nothing Then Exit Sub
        Dim con As SqliteConnection = OpenConnection(ShowErrors)
        If con Is Nothing Then Exit Sub
        Try
            Using t As SqliteTransaction = con.BeginTransaction()
                Execute(con, "INSERT INTO mailmoves (Moved, ItemEntryID, FromEntryID, FromStoreID, ToEntryID, ToStoreID) VALUES (@moved, @item, @fromentryid, @fromstoreid, @toentryid, @tostoreid)",
                        "@moved", Now.ToString("s"), "@item", cOutlookItemExtractor.GetEntryID(item),
                        "@fromentryid", If(FolderFrom Is Nothing, Nothing, FolderFrom.EntryID), "@fromstoreid", If(FolderFrom Is Nothing, Nothing, FolderFrom.StoreID),
                        "@toentryid", FolderTo.EntryID, "@tostoreid", FolderTo.StoreID)
                If Not NoKeywords Then
                    ' A mail being sent is still in its draft folder, so the keywords go to the
                    ' target folder rather than to the item's parent.
                    Dim keywords As cSQLiteKeywords = cOutlookItemExtractor.ExtractOutlookItem(item)
                    If keywords IsNot Nothing Then
                        For Each k As cSQLiteKeyword In keywords
                            k.ParentEntryID = FolderTo.EntryID
                            k.StoreID = FolderTo.StoreID
                        Next
                        WriteKeywords(con, keywords)
                    End If
                End If
                t.Commit()
            End Using
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.writeMailMove: Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Extracts the item's keywords, leaves out the excluded (own) addresses and counts each
    ''' remaining keyword once more for the folder that holds the item.
    ''' </summary>
    Friend Shared Sub WriteKeywordsFromOutlookObject(ByVal item As Object, ByVal ExtractSender As Boolean, ByVal ExtractRecipients As Boolean, ByVal ExtractSubject As Boolean, ByVal excluded As cSQLiteKeywords, Optional ByVal ShowErrors As Boolean = False)
        Dim keywords As cSQLiteKeywords = cOutlookItemExtractor.ExtractOutlookItem(item, ExtractSender, ExtractRecipients, ExtractSubject)
        If keywords Is Nothing Then Exit Sub
        keywords.RemoveKeywords(excluded)
        If keywords.Count = 0 Then Exit Sub
        Dim con As SqliteConnection = OpenConnection(ShowErrors)
        If con Is Nothing Then Exit Sub
        Try
            Using t As SqliteTransaction = con.BeginTransaction()
                WriteKeywords(con, keywords)
                t.Commit()
            End Using
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.WriteKeywordsFromOutlookObject: Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

    Private Shared Sub WriteKeywords(ByVal con As SqliteConnection, ByVal keywords As cSQLiteKeywords)
        For Each k As cSQLiteKeyword In keywords
            If Not String.IsNullOrEmpty(k.ParentEntryID) Then
                Execute(con, "INSERT OR IGNORE INTO keywords (Keyword, Type, EntryID, StoreID, Count) VALUES (@keyword, @type, @entryid, @storeid, 0)",
                        "@keyword", k.Keyword, "@type", CInt(k.KeywordType), "@entryid", k.ParentEntryID, "@storeid", k.StoreID)
                Execute(con, "UPDATE keywords SET Count = Count + 1 WHERE Keyword = @keyword AND Type = @type AND EntryID = @entryid AND StoreID = @storeid",
                        "@keyword", k.Keyword, "@type", CInt(k.KeywordType), "@entryid", k.ParentEntryID, "@storeid", k.StoreID)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The folders where the given keywords were kept; each folder's Count is the number of times
    ''' the keywords were seen there, times factor. Excluded keywords are skipped. A non-empty
    ''' OnlyEntryID or OnlyStoreID limits the search to that folder or store. The folder given by
    ''' CurrentEntryID and CurrentStoreID is marked IsCurrentFolder.
    ''' </summary>
    Friend Shared Function ReadKeywords(ByVal keywords As cSQLiteKeywords, ByVal OnlyEntryID As String, ByVal OnlyStoreID As String, ByVal factor As Integer, ByVal excluded As cSQLiteKeywords, Optional ByVal ShowErrors As Boolean = False, Optional ByVal CurrentEntryID As String = "", Optional ByVal CurrentStoreID As String = "") As cPredictionResults
        Dim results As New cPredictionResults
        If keywords Is Nothing OrElse keywords.Count = 0 Then Return results
        Dim con As SqliteConnection = OpenConnection(ShowErrors)
        If con Is Nothing Then Return results
        Try
            For Each k As cSQLiteKeyword In keywords
                If excluded Is Nothing OrElse Not excluded.Contains(k.Keyword) Then
                    Using cmd As SqliteCommand = NewCommand(con, "SELECT k.EntryID, k.StoreID, f.Name, SUM(k.Count) FROM keywords k LEFT JOIN folders f ON f.EntryID = k.EntryID AND f.StoreID = k.StoreID " &
                                                           "WHERE k.Keyword = @keyword AND k.Type = @type AND (@onlyentryid = '' OR k.EntryID = @onlyentryid) AND (@onlystoreid = '' OR k.StoreID = @onlystoreid) GROUP BY k.EntryID, k.StoreID",
                                                           "@keyword", k.Keyword, "@type", CInt(k.KeywordType), "@onlyentryid", If(OnlyEntryID, ""), "@onlystoreid", If(OnlyStoreID, ""))
                        Using r As SqliteDataReader = cmd.ExecuteReader()
                            While r.Read()
                                Dim p As New cPredictionResult(r.GetString(0), r.GetString(1), If(r.IsDBNull(2), "", r.GetString(2)), cPredictionResult.PredictionSender.SQLite)
                                p.Count = CInt(r.GetInt64(3))
                                p.IsCurrentFolder = (p.EntryID = CurrentEntryID And p.StoreID = CurrentStoreID)
                                results.Add(p, factor)
                            End While
                        End Using
                    End Using
                End If
            Next
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.ReadKeywords: Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
        Return results
    End Function

    ''' <summary>
    ''' Forgets the learned moves and keywords; folders, stores, shortcuts and exclusions stay.
    ''' </summary>
    Friend Shared Sub ResetPredictions()
        Dim con As SqliteConnection = OpenConnection()
        If con Is Nothing Then Exit Sub
        Try
            Execute(con, "DELETE FROM keywords")
            Execute(con, "DELETE FROM mailmoves")
            If Debug Then cDebug.Debug("cSQLiteHandler.ResetPredictions: keywords and mail moves deleted")
        Catch ex As Exception
            cDebug.Debug("cSQLiteHandler.ResetPredictions: Err = " & ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

End Class
