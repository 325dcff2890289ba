' Host side of the Outlook stand-in: reads a mailbox file into the in-memory object model.
' Format (XML):
'   <mailbox user="me@example.org">
'     <store id="A1" name="Personal" file="personal.pst">
'       <folder name="Inbox" default="Inbox">            default: Inbox, SentMail, Drafts, DeletedItems, Outbox, Junk, Calendar, Contacts, Tasks
'         <mail id="m1" subject="..." from="a@x.org" to="b@x.org;c@x.org" conversation="c1" reply="m0" class="43" read="true"/>
'         <folder name="Projects"> ... </folder>
' EntryIDs are numbered in the order of the file, so they stay the same from run to run for the same file.
Imports System.Collections.Generic
Imports System.Xml.Linq
Imports Microsoft.Office.Interop.Outlook

Namespace HostStandIn

    Public NotInheritable Class Mailbox
        Private Sub New()
        End Sub

        ''' <summary>Reads the file and returns the Outlook application over its session.</summary>
        Public Shared Function Load(ByVal path As String) As Application
            Dim doc = XDocument.Load(path)
            Dim session As New [NameSpace](CStr(doc.Root.Attribute("user")))
            Dim byID As New Dictionary(Of String, OutlookItem)
            Dim replies As New List(Of KeyValuePair(Of OutlookItem, String))
            For Each xs In doc.Root.Elements("store")
                Dim s As New Store(CStr(xs.Attribute("id")), CStr(xs.Attribute("name")), CStr(xs.Attribute("file")))
                session.Stores.Add(s)
                ReadFolder(xs, CType(s.GetRootFolder(), Folder), s, byID, replies)
            Next
            For Each r In replies
                If byID.ContainsKey(r.Value) Then r.Key.SetConversation(r.Key.GetConversationID(), byID(r.Value))
            Next
            Return New Application(session)
        End Function

        Private Shared Sub ReadFolder(ByVal x As XElement, ByVal f As Folder, ByVal s As Store, ByVal byID As Dictionary(Of String, OutlookItem), ByVal replies As List(Of KeyValuePair(Of OutlookItem, String)))
            For Each e In x.Elements()
                If e.Name = "folder" Then
                    Dim def = CStr(e.Attribute("default"))
                    Dim type = OlItemType.olMailItem
                    Select Case def
                        Case "Calendar" : type = OlItemType.olAppointmentItem
                        Case "Contacts" : type = OlItemType.olContactItem
                        Case "Tasks" : type = OlItemType.olTaskItem
                    End Select
                    Dim child = CType(f.Folders.Add(CStr(e.Attribute("name")), type), Folder)
                    If def IsNot Nothing Then s.SetDefaultFolder(CType([Enum].Parse(GetType(OlDefaultFolders), "olFolder" & def), OlDefaultFolders), child)
                    ReadFolder(e, child, s, byID, replies)
                ElseIf e.Name = "mail" Then
                    Dim cls = If(e.Attribute("class") Is Nothing, 43, CInt(e.Attribute("class")))
                    Dim item = OutlookItem.Create(cls, f)
                    item.Subject = CStr(e.Attribute("subject"))
                    item.SenderEmailAddress = CStr(e.Attribute("from"))
                    item.UnRead = CStr(e.Attribute("read")) <> "true"
                    If e.Attribute("to") IsNot Nothing Then
                        For Each a In CStr(e.Attribute("to")).Split(";"c)
                            item.Recipients().Add(a.Trim())
                        Next
                    End If
                    item.SetConversation(CStr(e.Attribute("conversation")), Nothing)
                    item.Save()
                    If e.Attribute("id") IsNot Nothing Then byID(CStr(e.Attribute("id"))) = item
                    If e.Attribute("reply") IsNot Nothing Then replies.Add(New KeyValuePair(Of OutlookItem, String)(item, CStr(e.Attribute("reply"))))
                End If
            Next
        End Sub
    End Class

End Namespace
