Imports Microsoft.Office.Interop

''' <summary>
''' Snapshot of one Outlook store's identity and processing state.
''' </summary>
Public Class cStore
	''' <summary>
	'''Unique entry ID, which is used as the result of this store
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
	'''The Name of the Store or name of the OST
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
	''' The file path of the store
	''' </summary>
	Private mPath As String
	Friend Property Path() As String
		Get
			Return mPath
		End Get
		Set(ByVal value As String)
			mPath = value
		End Set
	End Property

	''' <summary>
	''' The last time, the store was detected by MoFolders
	''' </summary>
	Private mLastDetected As Date?
	Friend Property Lastdetected() As Date?
		Get
			Return mLastDetected
		End Get
		Set(ByVal value As Date?)
			mLastDetected = value
		End Set
	End Property

	''' <summary>
	''' Time to laod a store for the first time (in 100 ms)
	''' </summary>
	Private mTimeToLoad As Integer
	''' <summary>
	''' In units of 100 ms, so 25 means 2.5 seconds.
	''' </summary>
	Friend Property TimeToLoad() As Integer
		Get
			Return mTimeToLoad
		End Get
		Set(ByVal value As Integer)
			mTimeToLoad = value
		End Set
	End Property

	''' <summary>
	''' Is this store excluded from processing where 
	''' Store is excluded if 
	'''    PST and VSTO was  loaded with Firstlevel suppression or 
	''' </summary>
	Private mExcluded As Boolean = False
	Friend Property Excluded() As Boolean
		Get
			Return mExcluded
		End Get
		Set(ByVal value As Boolean)
			mExcluded = value
		End Set
	End Property

	''' <summary>
	''' Is this store in error
	''' </summary>
	Private mError As Boolean = False
	Friend Property StoreError() As Boolean
		Get
			Return mError
		End Get
		Set(ByVal value As Boolean)
			mError = value
		End Set
	End Property

	''' <summary>
	''' A Nothing store leaves every field Nothing and StoreError False.
	''' </summary>
	Public Sub New(ByRef store As Outlook.Store)
		Try
			If store Is Nothing Then
				Exit Sub
			End If
			Me.mStoreID = store.StoreID
			Me.mName = store.DisplayName
			Me.mPath = store.FilePath
		Catch ex As System.Exception
			' Properties read before the failure keep their values, so a store in error may still
			' carry an ID or name.
			cDebug.Debug("cStore.New: Err = " & Err.Description)
			Me.mError = True
		End Try

	End Sub
End Class
