''' <summary>
''' Keeps an in-memory log as a list of entries, each holding a text, an origin, a type and a
''' timestamp. cLogManager holds one shared cLog that its helper methods append to, building
''' localized texts through cLanguageManager. SaveToDisk sorts that list newest first and writes it
''' to a timestamped text file. Normal entries are written every time; Functional and Admin entries
''' are written only when the AdminMode setting is on. Until SaveToDisk sorts it in place, the list
''' stays in the order the entries were added.
''' </summary>
Class cLog
    Inherits Generic.List(Of cLogEntry)

    Public Sub NewEntry(ByVal text As String, Optional ByVal origin As String = "", Optional ByVal datum As DateTime? = Nothing)
        Me.Add(New cLogEntry(text, origin, datum, cLogEntry.LogType.Normal))
    End Sub

    Friend Class cLogEntry
        Implements IComparable(Of cLogEntry)

        Private mDate As DateTime?
        Private mText As String
        Private mOrigin As String
        Private mType As LogType

        Public Enum LogType
            Normal = 0
            Functional = 1
            Admin = 2
        End Enum

        Friend Sub New()
            mDate = Now
        End Sub

        ''' <summary>
        ''' When no date is given, the entry is stamped with the current local time, so every entry
        ''' built through either constructor carries a date.
        ''' </summary>
        Friend Sub New(ByVal text As String, Optional ByVal origin As String = "", Optional ByVal datum As DateTime? = Nothing, Optional ByVal type As LogType = LogType.Normal)
            If datum Is Nothing Then
                mDate = Now
            Else
                mDate = datum
            End If
            mText = text
            mOrigin = origin
            mType = type
        End Sub

        ReadOnly Property DateTime As DateTime?
            Get
                Return mDate
            End Get
        End Property

        Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
            End Set
        End Property

        Property Origin As String
            Get
                Return mOrigin
            End Get
            Set(ByVal value As String)
                mOrigin = value
            End Set
        End Property

        Public Property Type As LogType
            Get
                Return mType
            End Get
            Set(value As LogType)
                mType = value
            End Set
        End Property

        Friend Function ToString() As String
            Return mDate & ": " & mText
        End Function

        Friend Function ToStringComplete() As String
            ' Used for the saved file; the origin and type labels come from the language
            ' resources, and the type prints as its enum name, e.g. Normal or Admin.
            Return mDate & " - " & mText & " - " & cLanguageManager.getRMValue("Log_Item_Debug_Origin") & ": " & mOrigin & " - " & cLanguageManager.getRMValue("Log_Item_Debug_Type") & ": " & mType.ToString
        End Function

        ''' <summary>
        ''' Orders by date in reverse: a later date returns -1, so List.Sort puts the newest entries
        ''' first; equal timestamps compare as 0 with no further tie-break.
        ''' </summary>
        Public Function CompareTo(other As cLogEntry) As Integer Implements IComparable(Of cLogEntry).CompareTo
            If mDate = other.mDate Then
                Return 0
            Else
                If mDate > other.mDate Then
                    Return -1
                Else
                    Return 1
                End If
            End If
        End Function
    End Class

End Class

''' <summary>
'''     Provides global information about an occured action.
''' </summary>
''' <remarks>
'''     <para>This class provides a shared cLog, a list of cLogEntry items</para>
'''     <para>Functions concentrated on NewEntry with parameter "text as string"</para>
''' </remarks>
Public Class cLogManager

    ''' <summary>
    ''' One shared log for the whole program; NewEntry and every Log* helper append here, and Debug
    ''' and SaveToDisk read it.
    ''' </summary>
    Friend Shared Log As New cLog

    Friend Shared Sub NewEntry(ByVal text As String, Optional ByVal origin As String = "", Optional ByVal datum As DateTime? = Nothing)
        Log.Add(New cLog.cLogEntry(text, origin, datum, cLog.cLogEntry.LogType.Normal))
    End Sub

    Friend Shared Sub Debug()
        cDebug.Debug("cLogManager.Debug: Number of elements: " & Log.Count)

        For Each entry As cLog.cLogEntry In Log
            cDebug.Debug("cLogManager.Debug: " & entry.ToString)
        Next

    End Sub

    Friend Shared Sub SaveToDisk(Optional ByVal dir As String = "")

        If dir = "" Then
            dir = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If
        ' The name changes only once per second, so two saves within the same second use the same
        ' file name, and the later save overwrites the earlier file.
        Dim filename As String = System.IO.Path.Combine(dir, "MoFolders " & Date.Now.ToString("yyyy-MM-dd HH-mm-ss") & ".txt")
        Dim file As System.IO.StreamWriter = Nothing

        Try
            ' Windows always has a desktop folder; under Mono a new home has none until it is made.
            System.IO.Directory.CreateDirectory(dir)
            file = New System.IO.StreamWriter(filename)

            Log.Sort()

            For Each entry As cLog.cLogEntry In Log
                ' Or evaluates both sides here; with AdminMode on every entry is written,
                ' otherwise only Normal ones, which leaves out Functional refresh entries and
                ' Admin entries.
                If entry.Type = cLog.cLogEntry.LogType.Normal Or My.Settings.AdminMode = True Then
                    file.WriteLine(entry.ToStringComplete())
                End If
            Next
            file.Close()
        Catch ex As Exception
            ' Any failure in creating the folder, opening the file or writing to it shows a
            ' localized error box instead of throwing, and the Finally block still disposes a
            ' writer that was opened.
            MsgBox(cLanguageManager.getRMValue("Log_MsgBox_ErrorSaving"), MsgBoxStyle.Critical, My.Resources.General.StringAppName)
        Finally
            If file IsNot Nothing Then file.Dispose()

        End Try

    End Sub


    Friend Shared Sub LogMoveObjectEntry(ByVal obj As Object, ByVal fromFolder As cFolder, ByVal toFolder As cFolder)
        Dim entry As New cLog.cLogEntry
        entry.Origin = cLanguageManager.getRMValue("Log_MoveObject_Origin")
        entry.Type = cLog.cLogEntry.LogType.Normal

        ' obj is late bound and must expose subject; a missing member or a null folder lands in
        ' the Catch, and the entry is still added with the generic error text.
        Try
            entry.Text = String.Format(cLanguageManager.getRMValue("Log_MoveObject_Text"), obj.subject, fromFolder.Name, toFolder.Name)
        Catch ex As Exception
            entry.Text = cLanguageManager.getRMValue("Log_Error")
        End Try
        Log.Add(entry)
    End Sub

    Friend Shared Sub LogOpenFolderEntry(ByVal f As cFolder)
        Dim entry As New cLog.cLogEntry
        entry.Origin = cLanguageManager.getRMValue("Log_OpenFolder_Origin")
        entry.Type = cLog.cLogEntry.LogType.Normal
        Try
            entry.Text = String.Format(cLanguageManager.getRMValue("Log_OpenFolder_Text"), f.Name)
        Catch ex As Exception
            entry.Text = cLanguageManager.getRMValue("Log_Error")
        End Try
        Log.Add(entry)
    End Sub

    Friend Shared Sub LogFolderRefreshedEntry(ByVal c As cFolders, ByVal inBackground As Boolean)
        Dim entry As New cLog.cLogEntry
        entry.Origin = cLanguageManager.getRMValue("Log_Refresh_Origin")
        entry.Type = cLog.cLogEntry.LogType.Functional

        ' Placeholders take the background marker (empty for a foreground refresh), the load time,
        ' the folder count, the shortcut count and the exclusion count, in that order; unlike the
        ' move and open helpers, this call has no Try around it.
        entry.Text = String.Format(
            cLanguageManager.getRMValue("Log_Refresh_Text"),
            IIf(inBackground = True, cLanguageManager.getRMValue("Log_Refresh_Background"), ""),
            c.TimeToLoad,
            c.Count, c.CountShortcuts, c.CountExclusions)
        Log.Add(entry)
    End Sub

    Friend Shared Sub LogAdminEntry(ByVal text As String)
        Log.Add(New cLog.cLogEntry(text, cLanguageManager.getRMValue("Log_Admin_Origin"), Nothing, cLog.cLogEntry.LogType.Admin))
    End Sub
End Class
