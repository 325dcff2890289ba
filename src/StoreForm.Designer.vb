<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StoreForm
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
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelTop = New System.Windows.Forms.Label()
        Me.PanelListview = New System.Windows.Forms.Panel()
        Me.ListViewStores = New System.Windows.Forms.ListView()
        Me.ColumnHeaderStoreName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderLocalFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PanelTop.SuspendLayout()
        Me.PanelListview.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelTop)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Padding = New System.Windows.Forms.Padding(13, 13, 13, 2)
        Me.PanelTop.Size = New System.Drawing.Size(630, 28)
        Me.PanelTop.TabIndex = 1
        '
        'LabelTop
        '
        Me.LabelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelTop.Location = New System.Drawing.Point(13, 13)
        Me.LabelTop.Name = "LabelTop"
        Me.LabelTop.Size = New System.Drawing.Size(604, 13)
        Me.LabelTop.TabIndex = 0
        Me.LabelTop.Text = "LabelTop"
        '
        'PanelListview
        '
        Me.PanelListview.Controls.Add(Me.ListViewStores)
        Me.PanelListview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelListview.Location = New System.Drawing.Point(0, 28)
        Me.PanelListview.Name = "PanelListview"
        Me.PanelListview.Padding = New System.Windows.Forms.Padding(13)
        Me.PanelListview.Size = New System.Drawing.Size(630, 258)
        Me.PanelListview.TabIndex = 2
        '
        'ListViewStores
        '
        Me.ListViewStores.CheckBoxes = True
        Me.ListViewStores.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderStoreName, Me.ColumnHeaderLocalFileName})
        Me.ListViewStores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewStores.FullRowSelect = True
        Me.ListViewStores.GridLines = True
        Me.ListViewStores.Location = New System.Drawing.Point(13, 13)
        Me.ListViewStores.MultiSelect = False
        Me.ListViewStores.Name = "ListViewStores"
        Me.ListViewStores.Size = New System.Drawing.Size(604, 232)
        Me.ListViewStores.TabIndex = 0
        Me.ListViewStores.UseCompatibleStateImageBehavior = False
        Me.ListViewStores.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderStoreName
        '
        Me.ColumnHeaderStoreName.Width = 200
        '
        'ColumnHeaderLocalFileName
        '
        Me.ColumnHeaderLocalFileName.Width = 400
        '
        'StoreForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 286)
        Me.Controls.Add(Me.PanelListview)
        Me.Controls.Add(Me.PanelTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StoreForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "StoreForm"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelListview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelTop As System.Windows.Forms.Label
    Friend WithEvents PanelListview As System.Windows.Forms.Panel
    Friend WithEvents ListViewStores As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderStoreName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderLocalFileName As System.Windows.Forms.ColumnHeader
End Class
