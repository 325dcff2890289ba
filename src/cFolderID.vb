''' <summary>
''' Identifies an Outlook folder by entry ID and store ID.
''' </summary>
Public Class cFolderID
	''' <summary>
	''' The human name of the folder such as Inbox, Sent items, ...
	''' </summary>
	Private mName As String
	Friend Property Name() As String
		Get
			Return mName
		End Get
		Set(ByVal value As String)
			mName = value
		End Set
	End Property

	''' <summary>
	''' The entry ID
	''' </summary>
	Private mEntryID As String
	Friend Property EntryID() As String
		Get
			Return mEntryID
		End Get
		Set(ByVal value As String)
			mEntryID = value
		End Set
	End Property

	''' <summary>
	''' The store ID
	''' </summary>
	Private mStoreID As String
	Friend Property StoreID() As String
		Get
			Return mStoreID
		End Get
		Set(ByVal value As String)
			mStoreID = value
		End Set
	End Property

	''' <summary>
	''' Default Constructor
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Parametered Constructor 
	''' </summary>
	Public Sub New(ByRef storeid As String, ByRef entryid As String)
		' The order is store first, then entry. Name stays Nothing until set.
		Me.mStoreID = storeid
		Me.mEntryID = entryid
	End Sub

End Class
