<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListViewLog = New System.Windows.Forms.ListView()
        Me.ColumnHeaderDateTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderLogEntry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListViewLog
        '
        Me.ListViewLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderDateTime, Me.ColumnHeaderLogEntry})
        Me.ListViewLog.FullRowSelect = True
        Me.ListViewLog.GridLines = True
        Me.ListViewLog.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewLog.Location = New System.Drawing.Point(12, 12)
        Me.ListViewLog.Name = "ListViewLog"
        Me.ListViewLog.Size = New System.Drawing.Size(504, 402)
        Me.ListViewLog.TabIndex = 1
        Me.ListViewLog.UseCompatibleStateImageBehavior = False
        Me.ListViewLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderDateTime
        '
        Me.ColumnHeaderDateTime.Text = "ColumnHeaderDateTime"
        Me.ColumnHeaderDateTime.Width = 155
        '
        'ColumnHeaderLogEntry
        '
        Me.ColumnHeaderLogEntry.Text = "ColumnHeaderLogEntry"
        Me.ColumnHeaderLogEntry.Width = 344
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(330, 420)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(186, 32)
        Me.ButtonSave.TabIndex = 2
        Me.ButtonSave.Text = "Save to Desktop"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'LogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 464)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ListViewLog)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LogForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LogForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListViewLog As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderLogEntry As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
End Class
