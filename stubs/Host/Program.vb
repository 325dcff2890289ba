' Stand-in for starting Outlook: reads the mailbox file (the argument, or the sample next to the program),
' loads the add-in, shows the explorer window; closing it shuts the add-in down.
Imports System.IO
Imports System.Windows.Forms
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Module Program
    <STAThread>
    Public Sub Main(ByVal args As String())
        Dim path = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-mailbox.xml"))
        Dim host As New AddInHost(HostStandIn.Mailbox.Load(path))
        host.Start()
        Application.AddMessageFilter(New cClickActivates(host.Application))
        Application.Run(New ExplorerForm(host))
        host.Shutdown()
    End Sub

    ''' <summary>Without a window manager (xvfb) clicking a window does not activate it and Activated never
    ''' comes; so a click into a window makes it Outlook's active window, as Activated does.</summary>
    Private Class cClickActivates
        Implements IMessageFilter

        Private mApp As Outlook.Application

        Friend Sub New(ByVal app As Outlook.Application)
            mApp = app
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg <> &H201 AndAlso m.Msg <> &H204 Then Return False ' WM_LBUTTONDOWN, WM_RBUTTONDOWN
            Dim f = Control.FromHandle(m.HWnd)?.TopLevelControl
            If TypeOf f Is ExplorerForm Then
                mApp.Activate(mApp.ActiveExplorer())
            ElseIf TypeOf f Is ReadForm Then
                mApp.Activate(CType(f, ReadForm).Inspector)
            ElseIf TypeOf f Is ComposeForm Then
                mApp.Activate(CType(f, ComposeForm).Inspector)
            End If
            Return False
        End Function
    End Class
End Module
