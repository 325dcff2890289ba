' Shows a dialog that lists mail stores with check boxes, where a checked store is included and an
' unchecked one is excluded. Each check change sets that store's Excluded flag, writes the store
' through cSQLiteHandler.WriteStore and raises SomethingChanged, which the caller reads after the
' dialog closes. Rows are matched to stores by index, so the list view order must stay the same as
' the order of the stores list.
Option Explicit On
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.ComponentModel

Public Class StoreForm

#Region "Class Members"
    Private mStores As List(Of cStore)
    Private mFirstLoad As Boolean
    Private mSomethingChanged As Boolean = False
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The list is held by reference, so the caller sees any Excluded changes made here. FirstLoad
    ''' only chooses the intro text.
    ''' </summary>
    Public Sub New(ByRef stores As List(Of cStore), Optional FirstLoad As Boolean = False)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        mStores = stores
        mFirstLoad = FirstLoad

    End Sub
#End Region

#Region "Properties"
    Friend ReadOnly Property SomethingChanged As Boolean
        Get
            Return mSomethingChanged
        End Get
    End Property
#End Region

#Region "Form behaviour"
    Private Sub StoreForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = My.Resources.ResourcesIconFiles.BoxFilled

        Me.Text = cLanguageManager.getRMValue("Store_Title", "")
        ColumnHeaderStoreName.Text = cLanguageManager.getRMValue("Store_ColumnHeaderStoreName", "")
        ColumnHeaderLocalFileName.Text = cLanguageManager.getRMValue("Store_ColumnHeaderLocalFileName", "")

        If mFirstLoad Then
            LabelTop.Text = cLanguageManager.getRMValue("Store_FormStartText", "")
        Else
            LabelTop.Text = cLanguageManager.getRMValue("Store_FormMainText", "")
        End If

        Dim lvitm As ListViewItem

        ' With no store list, one error row is shown without check boxes. The ItemChecked handler
        ' is never attached in that case, so nothing can be written.
        If mStores Is Nothing Then
            ListViewStores.CheckBoxes = False
            lvitm = New ListViewItem(cLanguageManager.getRMValue("Store_Error_Loading", ""))
            ListViewStores.Items.Add(lvitm)
            Return
        End If

        For Each store As cStore In mStores
            lvitm = New ListViewItem(store.Name.ToString)
            ' IIf evaluates both branches. It shows a localized placeholder when the store has no
            ' path.
            lvitm.SubItems.Add(IIf(store.Path = String.Empty, cLanguageManager.getRMValue("Store_StorePathNone", ""), store.Path))
            lvitm.SubItems.Add(store.StoreID)
            lvitm.Checked = Not store.Excluded
            ListViewStores.Items.Add(lvitm)
        Next

        ' The handler is attached only after the rows are filled, so the initial Checked states
        ' cannot trigger database writes.
        AddHandler ListViewStores.ItemChecked, AddressOf ListViewStores_ItemChecked
    End Sub

    Private Sub StoreForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub ListViewStores_ItemChecked(sender As Object, e As ItemCheckedEventArgs)
        Try
            Dim checkedCount As Integer = 0
            For Each itm As ListViewItem In ListViewStores.Items
                If itm.Checked Then
                    checkedCount += 1
                End If
            Next

            ' Unchecking the last checked row is undone here. Setting Checked back to True raises
            ' ItemChecked again; the count is then 1, so the nested call writes the store with
            ' Excluded False and sets SomethingChanged.
            If checkedCount = 0 Then
                MsgBox(cLanguageManager.getRMValue("Store_OneMailboxSelect", ""), MsgBoxStyle.Critical)
                e.Item.Checked = True
            Else
                ' The row index is used as the index into mStores, which holds because rows were
                ' added in list order.
                mStores(e.Item.Index).Excluded = Not e.Item.Checked

                cSQLiteHandler.WriteStore(mStores(e.Item.Index), Nothing, False)
                mSomethingChanged = True
            End If
        Catch ex As Exception
            cDebug.Debug("StoreForm.ListViewStores_ItemChecked: Err = " & Err.Description)
        End Try
    End Sub

    Private Sub StoreForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Setting DialogResult on a modal form closes it, so Escape closes the dialog with OK
            ' rather than Cancel.
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
#End Region

End Class
