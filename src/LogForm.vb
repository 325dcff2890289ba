''' <summary>
''' Shows the shared log in a two-column list view, filled once on load and showing only normal
''' entries unless admin mode is on. The log column is kept stretched to the list's client width.
''' The resize and column-width handlers recompute that width, and a flag raised only around those
''' code-driven changes lets the width-changing handler block users from dragging that column.
''' Escape closes the form with Cancel, and the save button passes the log to the log manager for
''' writing.
''' </summary>
Public Class LogForm

    Private ColumnWidthChangingAllowed As Boolean = True

    Private Sub LogForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.ResourcesIconFiles.Note

        Me.Text = cLanguageManager.getRMValue("Log_FormTitle", "")
        Me.ColumnHeaderDateTime.Text = cLanguageManager.getRMValue("Log_Header_DateTime", "")
        Me.ColumnHeaderLogEntry.Text = cLanguageManager.getRMValue("Log_Header_Log", "")
        Me.ButtonSave.Text = cLanguageManager.getRMValue("Log_Save", "")

        Dim LogEntry As cLog.cLogEntry
        Dim litem As ListViewItem

        ' Sort first so the rows appear in the log's sort order.
        Call cLogManager.Log.Sort()

        For Each LogEntry In cLogManager.Log
            ' Admin mode lists every entry type, not just normal ones.
            If LogEntry.Type = cLog.cLogEntry.LogType.Normal Or My.Settings.AdminMode Then
                litem = New ListViewItem(LogEntry.DateTime.ToString)
                litem.SubItems.Add(LogEntry.Text)
                Me.ListViewLog.Items.Add(litem)
            End If
        Next

        Me.ColumnWidthChangingAllowed = True
        ' Size the log column once the rows are in, before any resize event has fired.
        Call Form_Resize(Nothing, Nothing)

        Me.ColumnWidthChangingAllowed = False
    End Sub

    Private Sub FormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub LogForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub


    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click

        cLogManager.SaveToDisk("")

    End Sub

    Private Sub Form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        Me.ColumnWidthChangingAllowed = True

        ' The log column takes whatever the date column leaves. For example, a client width of 500
        ' and a date column of 150 give 350.
        Me.ColumnHeaderLogEntry.Width = Me.ListViewLog.ClientSize.Width - Me.ColumnHeaderDateTime.Width

        Me.ColumnWidthChangingAllowed = False

    End Sub

    Private Sub ListView_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles ListViewLog.ColumnWidthChanged

        Me.ColumnWidthChangingAllowed = True

        Call Form_Resize(Nothing, Nothing)

        Me.ColumnWidthChangingAllowed = False

    End Sub

    Private Sub ListViewLog_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles ListViewLog.ColumnWidthChanging

        ' Only code-driven changes to the log column pass. Dragging the date column instead refits
        ' the log column to the remaining width.
        If e.ColumnIndex = Me.ColumnHeaderLogEntry.Index And Me.ColumnWidthChangingAllowed = False Then
            e.Cancel = True
        ElseIf e.ColumnIndex <> Me.ColumnHeaderLogEntry.Index Then
            Call Form_Resize(Nothing, Nothing)
        End If

    End Sub

End Class
