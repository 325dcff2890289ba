''' <summary>
''' The folder and the conversation of one Outlook item. It never throws: when either cannot be
''' read, ExtractError is set.
''' </summary>
Public Class cConversationExtract

    Private mParent As Outlook.Folder = Nothing
    Private mConversation As Outlook.Conversation = Nothing
    Private mExtractError As Boolean = False

    Friend ReadOnly Property Parent As Outlook.Folder
        Get
            Return mParent
        End Get
    End Property

    Friend ReadOnly Property Conversation As Outlook.Conversation
        Get
            Return mConversation
        End Get
    End Property

    Friend ReadOnly Property ExtractError As Boolean
        Get
            Return mExtractError
        End Get
    End Property

    ''' <summary>
    ''' The item is read late-bound, so any kind of item (or Nothing) can be passed. GetConversation
    ''' exists from Outlook 2010 on and returns Nothing on stores without conversations.
    ''' </summary>
    Public Sub New(ByVal item As Object)
        Try
            mParent = TryCast(item.Parent, Outlook.Folder)
            mConversation = item.GetConversation()
        Catch ex As Exception
            cDebug.Debug("cConversationExtract.New: Err = " & Err.Description)
            mExtractError = True
        End Try
    End Sub

End Class
