' Stand-in for Outlook's inspector window on a received item: its subject, sender and recipients under the
' read ribbon, and Reply, which opens a compose window on a reply draft of a mail.
Imports System.Collections
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class ReadForm
    Inherits Form

    Private mHost As AddInHost
    Private mInspector As Outlook.Inspector
    Private mRibbon As RibbonBar
    Private WithEvents mReply As New ToolStripButton("Reply")

    Public Sub New(ByVal host As AddInHost, ByVal inspector As Outlook.Inspector)
        mHost = host
        mInspector = inspector
        Dim item As Object = inspector.CurrentItem
        Text = CStr(item.Subject)
        Size = New Size(800, 400)
        KeyPreview = True
        Dim recipients = String.Join("; ", CType(item.Recipients(), IEnumerable).Cast(Of Object)().Select(Function(r) CStr(r.Address)))
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(8),
                     .Text = "From: " & CStr(item.SenderEmailAddress) & vbCrLf & "To: " & recipients & vbCrLf & "Subject: " & CStr(item.Subject)})
        mRibbon = host.CreateRibbonBar("Microsoft.Outlook.Mail.Read")
        Controls.Add(mRibbon)
        Dim hostBar As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden}
        hostBar.Items.Add(mReply)
        Controls.Add(hostBar)
        mReply.Enabled = TypeOf item Is Outlook.MailItem
    End Sub

    ''' <summary>Opens a compose window on a reply draft of the mail, as the Reply button does.</summary>
    Public Function Reply() As ComposeForm
        Dim f As New ComposeForm(mHost, CType(mInspector.CurrentItem, Outlook.MailItem).Reply())
        f.Show()
        Return f
    End Function

    Private Sub mReply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mReply.Click
        Reply()
    End Sub

    Public ReadOnly Property Inspector As Outlook.Inspector
        Get
            Return mInspector
        End Get
    End Property

    Public ReadOnly Property Ribbon As RibbonBar
        Get
            Return mRibbon
        End Get
    End Property

    ''' <summary>Esc closes the window, as in Outlook.</summary>
    Private Sub ReadForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub ReadForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        mHost.Application.Activate(mInspector)
    End Sub

    ''' <summary>The explorer is the active window again.</summary>
    Private Sub ReadForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If mHost.Application.ActiveWindow() Is mInspector Then mHost.Application.Activate(mHost.Application.ActiveExplorer())
    End Sub
End Class
