' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook): a mailbox held in memory, with
' only the types and members that the add-in calls, early or late bound, plus what a host program needs
' to drive it (marked "host side"). Type names are those the add-in compares with TypeName().
Imports System.Collections
Imports System.Collections.Generic

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
        olNoteItem = 5
    End Enum

    Public Enum OlDefaultFolders
        olFolderDeletedItems = 3
        olFolderOutbox = 4
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderCalendar = 9
        olFolderContacts = 10
        olFolderJournal = 11
        olFolderNotes = 12
        olFolderTasks = 13
        olFolderDrafts = 16
        olFolderJunk = 23
    End Enum

    ''' <summary>Raised where Outlook raises a COM error.</summary>
    Public Class OutlookException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class Application
        Private mSession As [NameSpace]
        Private mExplorer As Explorer
        Private mInspectors As New Inspectors(Me)
        Private mActiveWindow As Object

        Public Event ItemSend(ByVal Item As Object, ByRef Cancel As Boolean)

        Public Sub New(ByVal session As [NameSpace])
            mSession = session
            session.Application = Me
            mExplorer = New Explorer(Me)
            mActiveWindow = mExplorer
        End Sub

        Public ReadOnly Property Version As String = "16.0.0.0"

        Public ReadOnly Property Session As [NameSpace]
            Get
                Return mSession
            End Get
        End Property

        Public Function GetNamespace(ByVal type As String) As [NameSpace]
            Return mSession
        End Function

        Public Function ActiveExplorer() As Explorer
            Return mExplorer
        End Function

        Public Function ActiveInspector() As Inspector
            Return TryCast(mActiveWindow, Inspector)
        End Function

        Public Function ActiveWindow() As Object
            Return mActiveWindow
        End Function

        Public ReadOnly Property Inspectors As Inspectors
            Get
                Return mInspectors
            End Get
        End Property

        ''' <summary>Host side: the window that has the focus (the explorer or an inspector).</summary>
        Public Sub Activate(ByVal window As Object)
            mActiveWindow = window
        End Sub

        ''' <summary>Host side: a new mail in the default store's Drafts, not yet saved.</summary>
        Public Function CreateMail() As MailItem
            Return New MailItem(mSession.DefaultStore.DefaultFolder(OlDefaultFolders.olFolderDrafts)) With {.Sent = False, .SenderEmailAddress = mSession.CurrentUser.Address}
        End Function

        ''' <summary>Host side: ItemSend, then the sent copy goes to SaveSentMessageFolder or Sent Items.</summary>
        Public Function Send(ByVal mail As MailItem) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent ItemSend(mail, cancel)
            If cancel Then Return False
            Dim target As MAPIFolder = mail.SaveSentMessageFolder
            If target Is Nothing Then target = mSession.DefaultStore.DefaultFolder(OlDefaultFolders.olFolderSentMail)
            mail.Sent = True
            mail.UnRead = False
            mail.Move(target)
            Return True
        End Function
    End Class

    Public Class [NameSpace]
        Friend Application As Application
        Private mStores As Stores
        Private mCurrentUser As Recipient

        Public Sub New(ByVal currentUser As String)
            mStores = New Stores(Me)
            mCurrentUser = New Recipient(currentUser)
        End Sub

        Public ReadOnly Property Stores As Stores
            Get
                Return mStores
            End Get
        End Property

        Public ReadOnly Property CurrentUser As Recipient
            Get
                Return mCurrentUser
            End Get
        End Property

        Friend ReadOnly Property DefaultStore As Store
            Get
                Return mStores.Item(1)
            End Get
        End Property

        Public Function GetDefaultFolder(ByVal type As OlDefaultFolders) As MAPIFolder
            Return DefaultStore.GetDefaultFolder(type)
        End Function

        Public Function GetFolderFromID(ByVal EntryIDFolder As String, Optional ByVal EntryIDStore As Object = Nothing) As MAPIFolder
            For Each s As Store In mStores
                If EntryIDStore Is Nothing OrElse CStr(EntryIDStore) = s.StoreID Then
                    Dim f = s.FindFolder(EntryIDFolder)
                    If f IsNot Nothing Then Return f
                End If
            Next
            Throw New OutlookException("The folder " & EntryIDFolder & " cannot be found.")
        End Function
    End Class

    Public Class Stores
        Implements IEnumerable
        Private mList As New List(Of Store)
        Private mSession As [NameSpace]
        Friend Sub New(ByVal session As [NameSpace])
            mSession = session
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Store
            Get
                Return mList(index - 1)
            End Get
        End Property
        ''' <summary>Host side.</summary>
        Public Sub Add(ByVal store As Store)
            store.Session = mSession
            mList.Add(store)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Store
        Private mRoot As Folder
        Private mDefaults As New Dictionary(Of OlDefaultFolders, Folder)
        Friend NextID As Integer = 0
        Friend Session As [NameSpace]

        Public Sub New(ByVal storeID As String, ByVal displayName As String, ByVal filePath As String)
            Me.StoreID = storeID
            Me.DisplayName = displayName
            Me.FilePath = filePath
            mRoot = New Folder(Me, Nothing, displayName, OlItemType.olMailItem)
        End Sub

        Public ReadOnly Property StoreID As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property FilePath As String

        Public Function GetRootFolder() As MAPIFolder
            Return mRoot
        End Function

        Public Function GetDefaultFolder(ByVal type As OlDefaultFolders) As MAPIFolder
            Dim f As Folder = Nothing
            If Not mDefaults.TryGetValue(type, f) OrElse f.Removed Then Throw New OutlookException("The store has no such default folder.")
            Return f
        End Function

        Friend Function DefaultFolder(ByVal type As OlDefaultFolders) As Folder
            Return CType(GetDefaultFolder(type), Folder)
        End Function

        ''' <summary>Host side: marks a folder as one of the store's default folders.</summary>
        Public Sub SetDefaultFolder(ByVal type As OlDefaultFolders, ByVal folder As Folder)
            mDefaults(type) = folder
        End Sub

        Friend Function NewEntryID(ByVal prefix As String) As String
            NextID += 1
            Return prefix & StoreID & "-" & NextID.ToString("X8")
        End Function

        Friend Function FindFolder(ByVal entryID As String) As Folder
            Return mRoot.Find(entryID)
        End Function
    End Class

    ''' <summary>The folder as the add-in sees it; every folder is a Folder.</summary>
    Public MustInherit Class MAPIFolder
        Friend mStore As Store
        Friend mParent As Folder
        Private mName As String
        Private mFolders As Folders
        Private mItems As New Items
        Friend Removed As Boolean

        Friend Sub New(ByVal store As Store, ByVal parent As Folder, ByVal name As String, ByVal itemType As OlItemType)
            mStore = store
            mParent = parent
            mName = name
            DefaultItemType = itemType
            EntryID = store.NewEntryID("F")
            mFolders = New Folders(CType(Me, Folder))
        End Sub

        Public ReadOnly Property EntryID As String
        Public ReadOnly Property DefaultItemType As OlItemType

        Public ReadOnly Property StoreID As String
            Get
                Return mStore.StoreID
            End Get
        End Property

        Public ReadOnly Property Store As Store
            Get
                Return mStore
            End Get
        End Property

        Public Property Name As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                mName = value
                If mParent IsNot Nothing Then mParent.Folders.OnChange(CType(Me, Folder))
            End Set
        End Property

        Public ReadOnly Property FolderPath As String
            Get
                If mParent Is Nothing Then Return "\\" & mName
                Return mParent.FolderPath & "\" & mName
            End Get
        End Property

        Public ReadOnly Property Folders As Folders
            Get
                If Removed Then Throw New OutlookException("The folder has been deleted.")
                Return mFolders
            End Get
        End Property

        Public ReadOnly Property Items As Items
            Get
                Return mItems
            End Get
        End Property

        ''' <summary>The parent folder; the root folder's parent is the session.</summary>
        Public ReadOnly Property Parent As Object
            Get
                If mParent Is Nothing Then Return mStore.Session
                Return mParent
            End Get
        End Property

        ''' <summary>Host side: removes the folder from its parent, raising FolderRemove.</summary>
        Public Sub Delete()
            Removed = True
            mParent.Folders.Remove(CType(Me, Folder))
        End Sub

        Friend Function Find(ByVal id As String) As Folder
            If id = EntryID Then Return CType(Me, Folder)
            For Each f As Folder In mFolders
                Dim r = f.Find(id)
                If r IsNot Nothing Then Return r
            Next
            Return Nothing
        End Function
    End Class

    Public Class Folder
        Inherits MAPIFolder
        Friend Sub New(ByVal store As Store, ByVal parent As Folder, ByVal name As String, ByVal itemType As OlItemType)
            MyBase.New(store, parent, name, itemType)
        End Sub
    End Class

    Public Delegate Sub FoldersEvents_FolderAddEventHandler(ByVal Folder As MAPIFolder)
    Public Delegate Sub FoldersEvents_FolderChangeEventHandler(ByVal Folder As MAPIFolder)
    Public Delegate Sub FoldersEvents_FolderRemoveEventHandler()

    Public Class Folders
        Implements IEnumerable
        Private mOwner As Folder
        Private mList As New List(Of Folder)

        Public Event FolderAdd As FoldersEvents_FolderAddEventHandler
        Public Event FolderChange As FoldersEvents_FolderChangeEventHandler
        Public Event FolderRemove As FoldersEvents_FolderRemoveEventHandler

        Friend Sub New(ByVal owner As Folder)
            mOwner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Object) As Folder
            Get
                If TypeOf index Is String Then Return mList.Find(Function(f) f.Name = CStr(index))
                Return mList(CInt(index) - 1)
            End Get
        End Property

        ''' <summary>Adds a subfolder (holding mail unless told otherwise) and raises FolderAdd.</summary>
        Public Function Add(ByVal Name As String, Optional ByVal Type As Object = Nothing) As MAPIFolder
            Dim itemType = OlItemType.olMailItem
            If Type IsNot Nothing Then itemType = CType(Type, OlItemType)
            Dim f As New Folder(mOwner.mStore, mOwner, Name, itemType)
            mList.Add(f)
            RaiseEvent FolderAdd(f)
            Return f
        End Function

        Friend Sub Remove(ByVal f As Folder)
            mList.Remove(f)
            RaiseEvent FolderRemove()
        End Sub

        Friend Sub OnChange(ByVal f As Folder)
            RaiseEvent FolderChange(f)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Items
        Implements IEnumerable
        Friend mList As New List(Of Object)
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class AddressEntry
        Private mAddress As String
        Private mExchange As Boolean
        Friend Sub New(ByVal address As String, ByVal exchange As Boolean)
            mAddress = address
            mExchange = exchange
        End Sub
        Public ReadOnly Property Address As String
            Get
                Return mAddress
            End Get
        End Property
        ''' <summary>Nothing for an address that is not an Exchange user, as in Outlook.</summary>
        Public Function GetExchangeUser() As ExchangeUser
            If mExchange Then Return New ExchangeUser(mAddress)
            Return Nothing
        End Function
    End Class

    Public Class ExchangeUser
        Friend Sub New(ByVal address As String)
            PrimarySmtpAddress = address
        End Sub
        Public ReadOnly Property PrimarySmtpAddress As String
    End Class

    Public Class Recipient
        Private mEntry As AddressEntry
        Public Sub New(ByVal address As String)
            mEntry = New AddressEntry(address, False)
        End Sub
        Public ReadOnly Property Address As String
            Get
                Return mEntry.Address
            End Get
        End Property
        Public ReadOnly Property AddressEntry As AddressEntry
            Get
                Return mEntry
            End Get
        End Property
    End Class

    Public Class Recipients
        Implements IEnumerable
        Private mList As New List(Of Recipient)
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
        Public Function Add(ByVal Name As String) As Recipient
            Dim r As New Recipient(Name)
            mList.Add(r)
            Return r
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>What mail, meeting, sharing and report items have in common (not a type of Outlook's).</summary>
    Public MustInherit Class OutlookItem
        Private mParent As Folder
        Private mEntryID As String = ""
        Private mRecipients As New Recipients
        Friend ConversationID As String
        Friend ReplyTo As OutlookItem

        Protected Sub New(ByVal parent As Folder, ByVal objectClass As Integer)
            mParent = parent
            [Class] = objectClass
        End Sub

        ''' <summary>The OlObjectClass number (olMail 43, olReport 46, olMeetingRequest 53, olSharing 104 ...).</summary>
        Public ReadOnly Property [Class] As Integer
        Public Property Subject As String = ""
        Public Property SenderEmailAddress As String = ""
        Public Property Sent As Boolean = True
        Public Property UnRead As Boolean = True

        ''' <summary>"" until the item is saved in a folder.</summary>
        Public ReadOnly Property EntryID As String
            Get
                Return mEntryID
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return mParent
            End Get
        End Property

        Public Function Recipients() As Recipients
            Return mRecipients
        End Function

        ''' <summary>Saves the item into its folder; a new item gets its EntryID.</summary>
        Public Sub Save()
            If mEntryID = "" Then
                mEntryID = mParent.mStore.NewEntryID("I")
                mParent.Items.mList.Add(Me)
            End If
        End Sub

        ''' <summary>Moves the item and returns it as it stands in the target folder, with a new EntryID.</summary>
        Public Function Move(ByVal DestFldr As MAPIFolder) As Object
            Dim target = CType(DestFldr, Folder)
            If target.Removed Then Throw New OutlookException("The folder has been deleted.")
            mParent.Items.mList.Remove(Me)
            mParent = target
            mEntryID = ""
            Save()
            Return Me
        End Function

        ''' <summary>Nothing for an item that belongs to no conversation.</summary>
        Public Function GetConversation() As Conversation
            If String.IsNullOrEmpty(ConversationID) Then Return Nothing
            Return New Conversation(Me)
        End Function

        ''' <summary>Host side: an item as the mailbox file gives it.</summary>
        Public Shared Function Create(ByVal objectClass As Integer, ByVal parent As Folder) As OutlookItem
            Select Case objectClass
                Case 43
                    Return New MailItem(parent)
                Case 46
                    Return New ReportItem(parent)
                Case 104
                    Return New SharingItem(parent)
                Case Else
                    Return New MeetingItem(parent, objectClass)
            End Select
        End Function

        Public Function GetConversationID() As String
            Return ConversationID
        End Function

        ''' <summary>Host side: sets the conversation and the item this one answers.</summary>
        Public Sub SetConversation(ByVal id As String, ByVal replyTo As OutlookItem)
            ConversationID = id
            Me.ReplyTo = replyTo
        End Sub
    End Class

    Public Class MailItem
        Inherits OutlookItem
        Public Sub New(ByVal parent As Folder)
            MyBase.New(parent, 43)
        End Sub
        ''' <summary>Where the sent copy is filed; Nothing means Sent Items.</summary>
        Public Property SaveSentMessageFolder As MAPIFolder

        ''' <summary>A new reply draft, not saved: "RE: " and the subject, the sender as recipient, in this mail's
        ''' conversation as an answer to it.</summary>
        Public Function Reply() As MailItem
            Dim draft = CType(Parent, Folder).mStore.Session.Application.CreateMail()
            draft.Subject = "RE: " & Subject
            draft.Recipients().Add(SenderEmailAddress)
            draft.SetConversation(ConversationID, Me)
            Return draft
        End Function
    End Class

    Public Class MeetingItem
        Inherits OutlookItem
        Public Sub New(ByVal parent As Folder, Optional ByVal objectClass As Integer = 53)
            MyBase.New(parent, objectClass)
        End Sub
    End Class

    Public Class SharingItem
        Inherits OutlookItem
        Public Sub New(ByVal parent As Folder)
            MyBase.New(parent, 104)
        End Sub
        Public ReadOnly Property Sender As AddressEntry
            Get
                Return New AddressEntry(SenderEmailAddress, False)
            End Get
        End Property
    End Class

    Public Class ReportItem
        Inherits OutlookItem
        Public Sub New(ByVal parent As Folder)
            MyBase.New(parent, 46)
        End Sub
    End Class

    Public Class SimpleItems
        Implements IEnumerable
        Private mList As List(Of OutlookItem)
        Friend Sub New(ByVal list As List(Of OutlookItem))
            mList = list
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ''' <summary>The items of all stores that share the item's conversation.</summary>
    Public Class Conversation
        Private mItems As New List(Of OutlookItem)

        Friend Sub New(ByVal item As OutlookItem)
            For Each s As Store In CType(item.Parent, Folder).mStore.Session.Stores
                Collect(CType(s.GetRootFolder(), Folder), item.ConversationID)
            Next
        End Sub

        Private Sub Collect(ByVal f As Folder, ByVal id As String)
            For Each o As OutlookItem In f.Items
                If o.ConversationID = id Then mItems.Add(o)
            Next
            For Each c As Folder In f.Folders
                Collect(c, id)
            Next
        End Sub

        Public Function GetRootItems() As SimpleItems
            Return New SimpleItems(mItems.FindAll(Function(i) i.ReplyTo Is Nothing OrElse Not mItems.Contains(i.ReplyTo)))
        End Function

        Public Function GetChildren(ByVal Item As Object) As SimpleItems
            Return New SimpleItems(mItems.FindAll(Function(i) i.ReplyTo Is Item))
        End Function
    End Class

    Public Class Selection
        Implements IEnumerable
        Private mList As New List(Of Object)
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                Return mList(CInt(index) - 1)
            End Get
        End Property
        Friend Sub SetItems(ByVal items As IEnumerable(Of Object))
            mList = New List(Of Object)(items)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToArray().GetEnumerator()
        End Function
    End Class

    Public Delegate Sub ExplorerEvents_10_SelectionChangeEventHandler()
    Public Delegate Sub ExplorerEvents_10_FolderSwitchEventHandler()
    Public Delegate Sub ExplorerEvents_10_InlineResponseEventHandler(ByVal Item As Object)

    Public Class Explorer
        Private mApp As Application
        Private mFolder As MAPIFolder
        Private mSelection As New Selection
        Private mInlineResponse As Object

        Public Event SelectionChange As ExplorerEvents_10_SelectionChangeEventHandler
        Public Event FolderSwitch As ExplorerEvents_10_FolderSwitchEventHandler
        Public Event InlineResponse As ExplorerEvents_10_InlineResponseEventHandler

        Friend Sub New(ByVal app As Application)
            mApp = app
        End Sub

        ''' <summary>Setting it shows that folder, empties the selection and raises FolderSwitch.</summary>
        Public Property CurrentFolder As MAPIFolder
            Get
                If mFolder Is Nothing Then mFolder = mApp.Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox)
                Return mFolder
            End Get
            Set(ByVal value As MAPIFolder)
                mFolder = value
                mSelection.SetItems(New Object() {})
                RaiseEvent FolderSwitch()
                RaiseEvent SelectionChange()
            End Set
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return mSelection
            End Get
        End Property

        ''' <summary>The draft of the reply open inline in the explorer, or Nothing.</summary>
        Public ReadOnly Property ActiveInlineResponse As Object
            Get
                Return mInlineResponse
            End Get
        End Property

        ''' <summary>Host side: a reply opens inline (raising InlineResponse), or Nothing once it is closed.</summary>
        Public Sub SetInlineResponse(ByVal item As Object)
            mInlineResponse = item
            If item IsNot Nothing Then RaiseEvent InlineResponse(item)
        End Sub

        ''' <summary>Host side: the user selects items of the current folder.</summary>
        Public Sub SelectItems(ByVal items As IEnumerable(Of Object))
            mSelection.SetItems(items)
            RaiseEvent SelectionChange()
        End Sub
    End Class

    Public Class Inspector
        Friend Sub New(ByVal item As Object)
            CurrentItem = item
        End Sub
        Public ReadOnly Property CurrentItem As Object
    End Class

    Public Delegate Sub InspectorsEvents_NewInspectorEventHandler(ByVal Inspector As Inspector)

    Public Class Inspectors
        Private mApp As Application
        Public Event NewInspector As InspectorsEvents_NewInspectorEventHandler
        Friend Sub New(ByVal app As Application)
            mApp = app
        End Sub
        ''' <summary>Host side: opens a window on the item; it becomes the active window.</summary>
        Public Function Add(ByVal item As Object) As Inspector
            Dim i As New Inspector(item)
            mApp.Activate(i)
            RaiseEvent NewInspector(i)
            Return i
        End Function
    End Class

End Namespace
