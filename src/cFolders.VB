Imports Microsoft.Office.Interop


''' <summary>
''' Single-Value Object containing a list of Outlook Folder Objects with addition properties
''' </summary>
<Serializable()>
Public Class cFolders
    Inherits List(Of cFolder)
    Private mCreated As Date?
    Private mRefreshTime As Date?
    Private mTimeToLoad As Integer = 0
    Private FilterString As String
    Private mDebug As Boolean = False

    Friend ReadOnly Property RefreshTime As Date?
        Get
            Return mRefreshTime
        End Get
    End Property
    Friend ReadOnly Property Created As Date?
        Get
            Return mCreated
        End Get
    End Property
    Friend Property TimeToLoad As Integer
        Get
            Return mTimeToLoad
        End Get
        Set(value As Integer)
            mTimeToLoad = value
        End Set
    End Property
    Friend Sub New()
        mRefreshTime = Now()
        mCreated = Now()
    End Sub
    Friend Overloads Sub Clear()
        MyBase.Clear()
        mRefreshTime = Now()
    End Sub
    Friend Sub addFolder(f As Outlook.Folder, Optional level As Double = 0)
        Me.Add(New cFolder(f, level))
    End Sub
    Friend Sub debug()
        cDebug.Debug("CFolders.debug.Start: Anzahl Elemente in Auflistung : " & Me.Count)
        cDebug.Debug("Last refreshed: " & mRefreshTime.ToString)
        If mTimeToLoad <> -1000 Then cDebug.Debug("Time for last refreshing=" & mTimeToLoad & " ms")
        For Each f As cFolder In Me
            If Not f.FolderError Then
                cDebug.Debug("CFolders.debug: Name: '" & f.Name & "' Level: " & f.Level & " Shortcut: " & f.Shortcut & " Excluded: " & f.Excluded & " Filtered: " & f.Filtered & " EntrdID: '" & f.EntryID & "' Path: '" & f.FolderPath & "' Item count: " & f.ItemCount & " Subfolder count: " & f.FolderCount & IIf(Not mTimeToLoad = -1000, " Time to load: " & f.TimeToLoad & " ms" & IIf(f.FolderCount > 0, " average time per subfolder: " & Format(f.TimeToLoad / f.FolderCount, "0.00") & " ms", ""), ""))
            Else
                cDebug.Debug("CFolders.debug: Name: '" & f.Name & "' THIS FOLDER IS NOT WORKING PROPERLY AT THE MOMENT - maybe because of network connection problems " & " Level: " & f.Level & " Shortcut: " & f.Shortcut & " Excluded: " & f.Excluded & " Filtered: " & f.Filtered)
            End If
        Next
    End Sub
    Friend Function CountShortcuts() As Integer
        CountShortcuts = 0
        For Each f As Folders_V1.cFolder In Me
            If Not f.Shortcut = cFolder.ShortcutEmpty Then CountShortcuts += 1
        Next
    End Function
    Friend Function CountExclusions() As Integer
        CountExclusions = 0
        For Each f As Folders_V1.cFolder In Me
            If f.Excluded Then CountExclusions += 1
        Next
    End Function
    Friend Function GetAllChildFolders(f As cFolder) As List(Of cFolder)
        If f Is Nothing Then Return New List(Of cFolder)
        Dim descendants As New List(Of cFolder)
        For Each ff As cFolder In Me
            If ff.ParentFolderEntryID = f.EntryID Then
                AddWithDescendants(ff, descendants)
            End If
        Next
        Return descendants
    End Function
    Private Sub AddWithDescendants(ByVal f As cFolder, l As List(Of cFolder))
        l.Add(f)
        For Each ff As cFolder In Me
            If ff.ParentFolderEntryID = f.EntryID Then
                AddWithDescendants(ff, l)
            End If
        Next
    End Sub
    Friend Function GetItemAtIndex(index As Integer, f As FilterApplied, e As ExclusionApplied) As cFolder
        Dim counter As Double
        If index > Me.Count - 1 Then Return Nothing
        Dim c As Double = 0
        If f = FilterApplied.IgnoreFilter And e = ExclusionApplied.IgoreExcluded Then Return Me(index)

        For counter = 0 To Me.Count - 1
            If f = FilterApplied.Filtered Then
                If e = ExclusionApplied.Excluded Then
                    If Me(counter).Filtered And Me(counter).Excluded Then
                        If c = index Then Return Me(counter)
                        c += 1
                    End If
                ElseIf e = ExclusionApplied.NotExcluded Then
                    If Me(counter).Filtered And Not Me(counter).Excluded Then
                        If c = index Then Return Me(counter)
                        c += 1
                    End If
                ElseIf e = ExclusionApplied.IgoreExcluded Then
                    If Me(counter).Filtered Then
                        If c = index Then Return Me(counter)
                        c += 1
                    End If
                End If
            Else
                If e = ExclusionApplied.Excluded Then
                    If Not Me(counter).Filtered And Me(counter).Excluded Then
                        If c = index Then Return Me(counter)
                        c += 1
                    End If
                ElseIf e = ExclusionApplied.NotExcluded Then
                    If Not Me(counter).Filtered And Not Me(counter).Excluded Then
                        If c = index Then Return Me(counter)
                        c += 1
                    End If
                ElseIf e = ExclusionApplied.IgoreExcluded Then
                    If Not Me(counter).Filtered Then
                        If c = index Then Return Me(counter)
                        c += 1
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function
    Friend Sub setFilter(s As String)
        FilterString = Trim(LCase(s))
        ApplyFilter()
    End Sub
    Friend Sub ClearFilter()
        setFilter("")
    End Sub
    Private Sub ApplyFilter()
        For Each f As cFolder In Me
            If FilterString = "" Then  'clear the filter
                f.Filtered = False
                f.Ranking = 0
            Else
                f.Filtered = True   'basic setting
                f.Ranking = 0
                If f.Shortcut <> cFolder.ShortcutEmpty Then  'empty shortcuts are left out of the comparison
                    If LCase(f.Shortcut) = FilterString Then
                        f.Filtered = False
                        f.Ranking = 10000
                        Continue For
                    End If
                End If
                If My.Settings.SettingSearchExactString Then
                    Dim s() As String = FilterString.Split
                    Dim found As Boolean
                    If My.Settings.SettingSearchAlsoFullPathNames Then
                        For Each ss In s
                            found = False
                            If InStr(LCase(f.Name), ss) > 0 Then
                                found = True
                                If (f.Name.Length - ss.Length) <> 0 Then
                                    f.Ranking += 100 / (f.Name.Length - ss.Length)
                                Else
                                    f.Ranking += 100
                                End If
                            End If
                            If InStr(LCase(f.FolderPath), ss) > 0 Then
                                found = True
                                If (f.FolderPath.Length - ss.Length) <> 0 Then
                                    f.Ranking += 100 / (f.FolderPath.Length - ss.Length)
                                Else
                                    f.Ranking += 100
                                End If
                            End If
                            If Not found Then
                                f.Filtered = True
                                Exit For
                            Else
                                f.Filtered = False
                            End If


                        Next
                    Else
                        For Each ss In s
                            found = False
                            If InStr(LCase(f.Name), ss) > 0 Then
                                found = True
                                If (f.Name.Length - ss.Length) <> 0 Then
                                    f.Ranking += 100 / (f.Name.Length - ss.Length)
                                Else
                                    f.Ranking += 100
                                End If
                            End If
                            If Not found Then
                                f.Filtered = True
                                Exit For
                            Else
                                f.Filtered = False
                            End If
                        Next
                    End If
                Else    'Leventshtein
                    If My.Settings.SettingSearchAlsoFullPathNames Then
                        f.Ranking = Math.Max(cFolderFilter.enhancedLevenshteinRelative(FilterString, LCase(f.Name)), cFolderFilter.enhancedLevenshteinRelative(FilterString, LCase(f.FolderPath)))
                    Else
                        f.Ranking = cFolderFilter.enhancedLevenshteinRelative(FilterString, LCase(f.Name))
                    End If
                    If f.Ranking > 0.5 Then f.Filtered = False
                End If

            End If
        Next
        Me.Sort(Function(x As cFolder, y As cFolder) x.CompareTo(y))
    End Sub
    Friend Sub removeAllShortcuts()
        For Each f As cFolder In Me
            f.Shortcut = cFolder.ShortcutEmpty
        Next
    End Sub
    Friend Function setShortcutForID(id As String, s As String)
        For Each f As cFolder In Me
            If f.EntryID = id Then
                f.Shortcut = s
                Return True
            End If
        Next
        Return False
    End Function
    Friend Sub removeAllExclusions()
        For Each f As cFolder In Me
            f.Excluded = False
        Next
    End Sub
    Friend Function setExclusionForID(id As String, Optional excluded As Boolean = True)
        For Each f As cFolder In Me
            If f.EntryID = id Then
                f.Excluded = excluded
                Return True
            End If
        Next
        Return False
    End Function
    Friend Function excludeFolder(f As cFolder, Optional excluded As Boolean = True)
        If Me.Contains(f) Then
            f.Excluded = excluded
            If mDebug Then cDebug.Debug("Folders.excludeFolder: folder " & f.Name & " has been excluded = " & excluded)
            Return True
        End If
        Return False
    End Function
    '-----------------------------------------------------------------------------------------------------------------------------------
    Friend Enum FilterApplied
        Filtered
        NotFiltered
        IgnoreFilter
    End Enum
    Friend Enum ExclusionApplied
        Excluded
        NotExcluded
        IgoreExcluded
    End Enum
End Class
