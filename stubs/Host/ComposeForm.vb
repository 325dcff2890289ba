' Stand-in for Outlook's inspector window on a new mail or a reply draft: recipient, subject and Send under
' the compose ribbon; or, inline, the same fields inside the explorer, without an inspector or a ribbon of its
' own. Opening it on no mail creates one; Send raises ItemSend and files the sent copy.
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class ComposeForm
    Inherits Form

    Private mHost As AddInHost
    Private mMail As Outlook.MailItem
    Private mInspector As Outlook.Inspector
    Private mRibbon As RibbonBar
    Public ReadOnly ToBox As New TextBox With {.Dock = DockStyle.Fill}
    Public WithEvents SubjectBox As New TextBox With {.Dock = DockStyle.Fill}
    Private WithEvents mSend As New Button With {.Text = "Send"}

    Public Sub New(ByVal host As AddInHost, Optional ByVal mail As Outlook.MailItem = Nothing, Optional ByVal inline As Boolean = False)
        mHost = host
        mMail = If(mail, host.Application.CreateMail())
        ToBox.Text = String.Join("; ", mMail.Recipients().Cast(Of Outlook.Recipient)().Select(Function(r) r.Address))
        SubjectBox.Text = mMail.Subject
        If Not inline Then mInspector = host.Application.Inspectors.Add(mMail)
        Text = If(mail Is Nothing, "New mail", mMail.Subject)
        Size = New Size(800, 400)
        KeyPreview = True
        Dim grid As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .AutoSize = True}
        grid.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        grid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        grid.Controls.Add(New Label With {.Text = "To", .AutoSize = True})
        grid.Controls.Add(ToBox)
        grid.Controls.Add(New Label With {.Text = "Subject", .AutoSize = True})
        grid.Controls.Add(SubjectBox)
        grid.Controls.Add(mSend)
        Controls.Add(grid)
        If inline Then
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
            Dock = DockStyle.Bottom
            Height = grid.PreferredSize.Height
        Else
            mRibbon = host.CreateRibbonBar("Microsoft.Outlook.Mail.Compose")
            Controls.Add(mRibbon)
        End If
    End Sub

    Public ReadOnly Property Mail As Outlook.MailItem
        Get
            Return mMail
        End Get
    End Property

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

    ''' <summary>As the Send button: the recipients go into the mail, Outlook sends it; the window closes
    ''' unless ItemSend cancelled. Returns whether it was sent.</summary>
    Public Function Send() As Boolean
        If mMail.Recipients().Count = 0 Then
            For Each a In ToBox.Text.Split(";"c)
                If a.Trim() <> "" Then mMail.Recipients().Add(a.Trim())
            Next
        End If
        If Not mHost.Application.Send(mMail) Then Return False
        Close()
        Return True
    End Function

    Private Sub mSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mSend.Click
        Send()
    End Sub

    Private Sub SubjectBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SubjectBox.TextChanged
        mMail.Subject = SubjectBox.Text
    End Sub

    ''' <summary>Esc closes the window, as in Outlook.</summary>
    Private Sub ComposeForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub ComposeForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        mHost.Application.Activate(mInspector)
    End Sub

    ''' <summary>The explorer is the active window again.</summary>
    Private Sub ComposeForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If mHost.Application.ActiveWindow() Is mInspector Then mHost.Application.Activate(mHost.Application.ActiveExplorer())
    End Sub
End Class
