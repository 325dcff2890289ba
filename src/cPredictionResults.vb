' Collects candidate Outlook folders for a prediction, with each entry keyed by the pair of
' EntryID and StoreID and carrying a frequency count. When a folder or result that is already
' listed is added again, its count grows by the weighting factor and no duplicate entry is
' created, so several sources merged into one list build up weight. The filtering methods then
' keep frequent entries, skip entries flagged as the current folder, or pick the nth entry. None
' of them sort, so ranks follow the list's current order.
Imports Outlook = Microsoft.Office.Interop.Outlook
Public Class cPredictionResult

    Public Enum PredictionSender
        None = 0
        SQLite = 1
        Conversation = 2

    End Enum
    Private mEntryID As String = ""
    Private mStoreID As String = ""
    Private mName As String = ""
    Private mCount As Integer = 0
    Private mSum As Integer = 0
    Private mIsCurrentFolder As Boolean = False
    Private mSender As PredictionSender = PredictionSender.None
    Sub New()

    End Sub

    ''' <summary>
    ''' Count stays 0 here, and Add multiplies an incoming result's Count by factor, so a result
    ''' built this way enters a list with count 0 unless Count is set first.
    ''' </summary>
    Sub New(_entryid As String, _storeid As String, _name As String)
        mEntryID = _entryid
        mStoreID = _storeid
        mName = _name

    End Sub
    Sub New(_entryid As String, _storeid As String, _name As String, _sender As PredictionSender)
        mEntryID = _entryid
        mStoreID = _storeid
        mName = _name
        mSender = _sender

    End Sub
    Friend Property EntryID() As String
        Get
            Return mEntryID
        End Get
        Set(ByVal value As String)
            mEntryID = value
        End Set
    End Property
    Friend Property StoreID() As String
        Get
            Return mStoreID
        End Get
        Set(ByVal value As String)
            mStoreID = value
        End Set
    End Property

    Friend Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    'Count = Frequency
    Friend Property Count() As Integer
        Get
            Return mCount
        End Get
        Set(ByVal value As Integer)
            mCount = value
        End Set
    End Property

    Friend Property Sum() As Integer
        Get
            Return mSum
        End Get
        Set(ByVal value As Integer)
            mSum = value
        End Set
    End Property
    Friend Property Sender() As PredictionSender
        Get
            Return mSender
        End Get
        Set(ByVal value As PredictionSender)
            mSender = value
        End Set
    End Property

    Friend Property IsCurrentFolder() As Boolean
        Get
            Return mIsCurrentFolder
        End Get
        Set(ByVal value As Boolean)
            mIsCurrentFolder = value
        End Set
    End Property
    Sub Debug()
        cDebug.Debug(String.Format("cPredictionResult.Debug: Count = {0} Folder name = {1} EntryID = {2} StoreID = {3} IsCurrentFolder = {4}", mCount, mName, mEntryID, mStoreID, IsCurrentFolder))
    End Sub


End Class

Public Class cPredictionResults
    Inherits List(Of cPredictionResult)
    Private Const MinCount As Integer = 6 'a folder with at least this count is kept even when not above the average

    ''' <summary>
    ''' Items come in through the base AddRange, so duplicate folders in the given list are not
    ''' merged the way Add merges them.
    ''' </summary>
    Sub New(Optional list As List(Of cPredictionResult) = Nothing)

        If Not list Is Nothing Then
            MyBase.AddRange(list)
        End If
    End Sub

    Friend Sub Debug()
        If Count = 0 Then
            cDebug.Debug("cPredictionResults.Debug: no items")
            Exit Sub
        End If

        Dim i As Integer = 0
        cDebug.Debug("cPredictionResults.Debug:")

        For Each itm As cPredictionResult In Me
            itm.Debug()
            i = i + 1
        Next
        cDebug.Debug("cPredictionResults.Debug: Count = " & i)
    End Sub
    'Prumerna frekvence vysledku
    Friend Function Average() As Single
        If Count = 0 Then
            Average = 0.0
            Exit Function
        End If
        Dim vSum As Integer = 0
        For Each prediction As cPredictionResult In Me
            vSum = vSum + prediction.Count
        Next

        If vSum > 0 Then
            Average = vSum / Count
        Else
            Average = 0.0
        End If

    End Function

    ''' <summary>
    ''' The filter keeps an entry if its count is strictly above the mean or is at least MinCount.
    ''' For counts 4, 5 and 5 the mean is about 4.67, so both 5s are kept and the 4 is dropped. The
    ''' kept objects are the same instances as in this list.
    ''' </summary>
    Friend Function ReturnAllAboveAverage() As cPredictionResults

        Dim results As New cPredictionResults

        If Count = 0 Then
            ReturnAllAboveAverage = results
            Exit Function

        End If

        ' With one entry, or with a zero mean, the method returns this list itself rather than a
        ' copy, so later changes to the result also change this list.
        If Count = 1 Then
            ReturnAllAboveAverage = Me
            Exit Function
        End If

        Dim vMean As Single = Average()
        If vMean = 0 Then
            ReturnAllAboveAverage = Me
            Exit Function

        End If
        For Each prediction As cPredictionResult In Me
            If prediction.Count > vMean Or prediction.Count >= MinCount Then
                results.Add(prediction, 1)

            End If
        Next
        ReturnAllAboveAverage = results

    End Function



    ''' <summary>
    ''' Each item goes through Add, so entries already present are merged. An item that is new is
    ''' stored as the same object with its Count multiplied by factor in place.
    ''' </summary>
    Friend Sub AddRange(list As cPredictionResults, Optional factor As Integer = 1)
        If Not list Is Nothing Then
            For Each itm As cPredictionResult In list
                Add(itm, factor)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A new folder starts at count factor, and each repeat adds factor, so adding the same folder
    ''' twice with factor 3 gives 6. IsCurrentFolder is set only on the first insert, and later
    ''' calls leave the flag unchanged.
    ''' </summary>
    Friend Shadows Sub Add(f As Outlook.Folder, Optional ByVal factor As Integer = 1, Optional IsCurrentFolder As Boolean = False)
        If Not f Is Nothing Then
            Dim itemFound As cPredictionResult
            itemFound = Find(Function(p) p.EntryID = f.EntryID And p.StoreID = f.StoreID)

            If itemFound Is Nothing Then
                Dim newitem As New cPredictionResult
                newitem.EntryID = f.EntryID
                newitem.StoreID = f.StoreID
                newitem.Count = 1 * factor   'initialize
                newitem.Name = f.Name
                newitem.IsCurrentFolder = IsCurrentFolder
                ' A factor of 1 keeps the count already set to factor above.
                Add(newitem, 1)
            Else
                itemFound.Count += 1 * factor
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the entry is new, the passed object itself is stored after its Count is scaled. When it
    ''' matches an existing entry, only its scaled count is added to that entry and the passed
    ''' object is not stored.
    ''' </summary>
    Friend Shadows Sub Add(prediction As cPredictionResult, Optional ByVal factor As Integer = 1)
        If Not prediction Is Nothing Then
            Dim itemFound As cPredictionResult
            itemFound = Find(Function(p) p.EntryID = prediction.EntryID And p.StoreID = prediction.StoreID)
            If itemFound Is Nothing Then
                prediction.Count = prediction.Count * factor
                MyBase.Add(prediction)
            Else
                itemFound.Count += prediction.Count * factor
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks the list from the start and returns at most the first three entries not flagged as the
    ''' current folder. This list is left unchanged. The Count check above guarantees that Item(0)
    ''' exists.
    ''' </summary>
    Friend Function RemoveAll_IsCurrentFolder_Return_Three() As cPredictionResults
        Dim results As New cPredictionResults

        If Count = 0 Then
            RemoveAll_IsCurrentFolder_Return_Three = results
            Exit Function
        End If

        Dim i As Integer = -1
        Do
            i = i + 1
            If Not Item(i).IsCurrentFolder Then
                results.Add(Item(i), 1)
            End If
        Loop Until results.Count = 3 Or i = Count - 1
        RemoveAll_IsCurrentFolder_Return_Three = results
    End Function

    ''' <summary>
    ''' topranking is 1-based. With includeCurrentFolder set it indexes the list directly. Otherwise
    ''' only unflagged entries are counted, so for [A current, B, C] a topranking of 2 returns C.
    ''' </summary>
    Friend Function ReturnResultNo(topranking As Integer, includeCurrentFolder As Boolean) As cPredictionResult
        If includeCurrentFolder Then
            If Count >= topranking Then
                ReturnResultNo = Item(topranking - 1)
            Else
                ReturnResultNo = Nothing
            End If
            Exit Function
        End If


        Dim i As Integer = 0
        Dim ii As Integer = 0
        Do Until i > Count - 1
            If Item(i).IsCurrentFolder = False Then
                ii = ii + 1
            End If
            If topranking = ii Then
                ReturnResultNo = Item(i)
                Exit Function
            End If
            i = i + 1
        Loop
        ReturnResultNo = Nothing
    End Function

    Public ReadOnly Property Count_WithoutCurrentFolder As Integer
        Get
            Dim i As Integer = 0
            For Each itm As cPredictionResult In Me
                If itm.IsCurrentFolder = False Then
                    i = i + 1
                End If
            Next
            Count_WithoutCurrentFolder = i
        End Get
    End Property


End Class
