''' <summary>
''' One keyword taken from an Outlook item (a sender or recipient address, or a subject word)
''' together with the folder that holds the item.
''' </summary>
Public Class cSQLiteKeyword

    Public Enum SQLKeywordType
        sender = 0
        recipient = 1
        subject = 2
    End Enum

    Private mKeyword As String = ""
    Private mKeywordType As SQLKeywordType = SQLKeywordType.subject
    Private mParentEntryID As String = ""
    Private mStoreID As String = ""
    Private mCount As Integer = 0

    Sub New(ByVal keyword As String, ByVal type As SQLKeywordType, ByVal parentEntryID As String, ByVal storeID As String, ByVal count As Integer)
        mKeyword = keyword
        mKeywordType = type
        mParentEntryID = parentEntryID
        mStoreID = storeID
        mCount = count
    End Sub

    Friend ReadOnly Property Keyword() As String
        Get
            Return mKeyword
        End Get
    End Property
    Friend ReadOnly Property KeywordType() As SQLKeywordType
        Get
            Return mKeywordType
        End Get
    End Property
    Friend Property ParentEntryID() As String
        Get
            Return mParentEntryID
        End Get
        Set(ByVal value As String)
            mParentEntryID = value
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
    Friend ReadOnly Property Count() As Integer
        Get
            Return mCount
        End Get
    End Property

End Class

''' <summary>
''' The keywords of one or more Outlook items. Keywords are compared without regard to case, and a
''' keyword is kept once per type and folder.
''' </summary>
Public Class cSQLiteKeywords
    Inherits List(Of cSQLiteKeyword)

    ''' <summary>
    ''' Adds an address, e.g. one of the user's own addresses to leave out. Empty addresses are
    ''' ignored.
    ''' </summary>
    Friend Overloads Sub Add(ByVal address As String)
        Add(address, cSQLiteKeyword.SQLKeywordType.sender, "", "", 0)
    End Sub

    Friend Overloads Sub Add(ByVal keyword As String, ByVal type As cSQLiteKeyword.SQLKeywordType, ByVal parentEntryID As String, ByVal storeID As String, ByVal count As Integer)
        If keyword Is Nothing OrElse keyword.Trim = "" Then Exit Sub
        keyword = keyword.Trim
        If Exists(Function(k) k.KeywordType = type And k.ParentEntryID = parentEntryID And k.StoreID = storeID And String.Equals(k.Keyword, keyword, StringComparison.OrdinalIgnoreCase)) Then Exit Sub
        MyBase.Add(New cSQLiteKeyword(keyword, type, parentEntryID, storeID, count))
    End Sub

    ''' <summary>
    ''' Removes every keyword whose text is in other, whatever its type or folder.
    ''' </summary>
    Friend Sub RemoveKeywords(ByVal other As cSQLiteKeywords)
        If other Is Nothing Then Exit Sub
        RemoveAll(Function(k) other.Contains(k.Keyword))
    End Sub

    Friend Overloads Function Contains(ByVal keyword As String) As Boolean
        Return Exists(Function(k) String.Equals(k.Keyword, keyword, StringComparison.OrdinalIgnoreCase))
    End Function

    Friend ReadOnly Property HasSubjectKeywords As Boolean
        Get
            Return Exists(Function(k) k.KeywordType = cSQLiteKeyword.SQLKeywordType.subject)
        End Get
    End Property
    Friend ReadOnly Property HasSenderKeywords As Boolean
        Get
            Return Exists(Function(k) k.KeywordType = cSQLiteKeyword.SQLKeywordType.sender)
        End Get
    End Property
    Friend ReadOnly Property HasRepicipentKeywords As Boolean
        Get
            Return Exists(Function(k) k.KeywordType = cSQLiteKeyword.SQLKeywordType.recipient)
        End Get
    End Property

    Friend ReadOnly Property SubjectKeywords As cSQLiteKeywords
        Get
            Return KeywordsOfType(cSQLiteKeyword.SQLKeywordType.subject)
        End Get
    End Property
    Friend ReadOnly Property SenderKeywords As cSQLiteKeywords
        Get
            Return KeywordsOfType(cSQLiteKeyword.SQLKeywordType.sender)
        End Get
    End Property
    Friend ReadOnly Property RecipientKeywords As cSQLiteKeywords
        Get
            Return KeywordsOfType(cSQLiteKeyword.SQLKeywordType.recipient)
        End Get
    End Property

    Private Function KeywordsOfType(ByVal type As cSQLiteKeyword.SQLKeywordType) As cSQLiteKeywords
        Dim l As New cSQLiteKeywords
        l.AddRange(FindAll(Function(k) k.KeywordType = type))
        Return l
    End Function

End Class
