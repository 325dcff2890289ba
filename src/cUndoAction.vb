''' <summary>
''' Records one move of mail items from a source folder to a target folder so the move can be undone
''' later, along with when the record was made. Items arrive either all at once through the
''' three-argument constructor or one at a time through AddMail. isComplete checks that both folders
''' and at least one item are present before the record is relied on. MoveBackToOriginalFolder is
''' only stored and returned here.
''' </summary>
Public Class cUndoAction
    Private mFolderFrom As cFolder
    Private mFolderTo As cFolder
    Private mMails As List(Of Object)

    Private mCreated As Nullable(Of Date)
    Private mMoveBack As Boolean

    Public Sub New()
        mCreated = Now
        mMails = New List(Of Object)
    End Sub

    Public Sub New(folderFrom As cFolder, folderTo As cFolder, mails As List(Of Object))
        ' The caller's list is kept as the same object, not copied. If it is Nothing, AddMail and
        ' count will throw.
        mMails = mails
        mFolderFrom = folderFrom
        mFolderTo = folderTo
        mCreated = Now
        mMoveBack = False
    End Sub

    Public Property FolderFrom As cFolder
        Get
            Return mFolderFrom
        End Get
        Set(value As cFolder)
            mFolderFrom = value
        End Set
    End Property

    Public Property FolderTo As cFolder
        Get
            Return mFolderTo
        End Get
        Set(value As cFolder)
            mFolderTo = value
        End Set
    End Property

    Public Property Mails As List(Of Object)
        Get
            Return mMails
        End Get
        Set(value As List(Of Object))
            mMails = value
        End Set
    End Property

    Public ReadOnly Property Created As Nullable(Of Date)
        Get
            Return mCreated
        End Get
    End Property

    Public Property MoveBackToOriginalFolder As Boolean
        Get
            Return mMoveBack
        End Get
        Set(value As Boolean)
            mMoveBack = value
        End Set
    End Property
    '
    '   add a moved email
    '
    Public Sub AddMail(m As Object)
        mMails.Add(m)
    End Sub
    '
    '   some debugging
    '
    Public Sub debug()

        ' Both constructors set mCreated to Now, and nothing else writes it, so it always has a
        ' value.
        cDebug.Debug("cUndoAction.debug: created " & mCreated.ToString())

        If mMails Is Nothing Then
            cDebug.Debug("cUndoAction.debug: No mails are available")
            Exit Sub
        End If
        cDebug.Debug("cUndoAction.debug: Number of mails that were moved: " & mMails.Count)
        For Each m As Object In mMails
            ' m is typed Object, so Subject is looked up at run time. An item without that member
            ' fails here.
            cDebug.Debug("cUndoAction.debug: Mail: " & m.Subject)
        Next
        If mFolderFrom Is Nothing Then
            cDebug.Debug("cUndoAction.debug: origin folder not known")
        Else
            cDebug.Debug("cUndoAction.debug: moved from folder " & mFolderFrom.EntryID)
        End If
        If FolderTo Is Nothing Then
            cDebug.Debug("cUndoAction.debug: target folder not known")
            Exit Sub
        End If
        cDebug.Debug("cUndoAction.debug: moved to folder " & mFolderTo.Name & " " & mFolderTo.EntryID)
    End Sub
    '
    '   cross-check whether this undo-task has all information
    '
    Public Function isComplete()
        ' And, And and AndAlso are applied left to right. Count is therefore read only once the
        ' list is known not to be Nothing. For example, with both folders set and an empty list,
        ' the result is False.
        If mFolderFrom IsNot Nothing And mFolderTo IsNot Nothing And Mails IsNot Nothing AndAlso mMails.Count > 0 Then
            isComplete = True
        Else
            cDebug.Debug("cUndoAction.isComplete: UndoItem is not complete")
            isComplete = False
        End If
    End Function

    Public Function count()
        count = mMails.Count
    End Function

End Class
