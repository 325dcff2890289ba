' Stand-in for the add-in's part of an Office ribbon in one window: the controls of one customUI markup
' (group, button, menu with its buttons, separator); the groups of a contextual tab set only while the window
' shows that tab set. Each control asks the callbacks named in the markup, by name, for its label, image,
' enabled, visible, screentip and supertip; a click calls its onAction.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Public Class RibbonBar
    Inherits ToolStrip

    Private mCallbacks As Object
    Private mControls As New List(Of cRibbonControl)
    Private mTabSets As New List(Of String)

    ''' <summary>Raised after a control's onAction has run.</summary>
    Public Event ControlClicked As EventHandler

    Public Sub New(ByVal callbacks As IRibbonExtensibility, ByVal markup As String)
        MyBase.New()
        mCallbacks = callbacks
        GripStyle = ToolStripGripStyle.Hidden
        ShowItemToolTips = True
        ImageScalingSize = New Size(32, 32)
        LayoutStyle = ToolStripLayoutStyle.Flow
        If Not String.IsNullOrEmpty(markup) Then
            For Each g In XDocument.Parse(markup).Descendants()
                If g.Name.LocalName = "group" Then AddControl(g, Nothing, Items)
            Next
        End If
        Reload()
    End Sub

    Private Sub AddControl(ByVal e As XElement, ByVal parent As cRibbonControl, ByVal into As ToolStripItemCollection)
        Dim item As ToolStripItem
        Select Case e.Name.LocalName
            Case "group"
                item = New ToolStripLabel With {.Font = New Font(Font, FontStyle.Bold)}
            Case "button"
                If TypeOf parent?.Item Is ToolStripDropDownButton Then
                    item = New ToolStripMenuItem
                Else
                    item = New ToolStripButton
                End If
            Case "menu"
                item = New ToolStripDropDownButton
            Case "separator"
                item = New ToolStripSeparator
            Case Else
                Return
        End Select
        Dim c As New cRibbonControl(e, item, parent)
        If CStr(e.Attribute("size")) = "large" Then item.TextImageRelation = TextImageRelation.ImageAboveText
        mControls.Add(c)
        into.Add(item)
        AddHandler item.Click, Sub() If TypeOf item IsNot ToolStripDropDownButton Then OnAction(c)
        For Each child In e.Elements()
            If TypeOf item Is ToolStripDropDownButton Then
                AddControl(child, c, CType(item, ToolStripDropDownButton).DropDownItems)
            Else
                AddControl(child, c, into)
            End If
        Next
    End Sub

    ''' <summary>Asks every callback again, as Office does after IRibbonUI.Invalidate.</summary>
    Public Sub Reload()
        If IsDisposed Then Return
        For Each c In mControls
            c.Visible = CBool(Ask(c, "getVisible", CStr(c.Markup.Attribute("visible")) <> "false"))
            c.Enabled = CBool(Ask(c, "getEnabled", CStr(c.Markup.Attribute("enabled")) <> "false"))
            c.Item.Text = CStr(Ask(c, "getLabel", CStr(c.Markup.Attribute("label"))))
            Dim tip = CStr(Ask(c, "getScreentip", CStr(c.Markup.Attribute("screentip"))))
            Dim super = CStr(Ask(c, "getSupertip", CStr(c.Markup.Attribute("supertip"))))
            c.Item.ToolTipText = If(String.IsNullOrEmpty(super), tip, tip & vbCrLf & super)
            If c.Markup.Attribute("getImage") IsNot Nothing Then
                Dim img = TryCast(Ask(c, "getImage", Nothing), Image)
                ' normal size buttons show a small image
                If img IsNot Nothing AndAlso TypeOf c.Item Is ToolStripButton AndAlso CStr(c.Markup.Attribute("size")) <> "large" Then
                    img = New Bitmap(img, 16, 16)
                    c.Item.ImageScaling = ToolStripItemImageScaling.None
                End If
                c.Item.Image = img
            End If
            c.Item.Enabled = c.Enabled
        Next
        For Each c In mControls
            c.Item.Available = IsShown(c)
        Next
        ' Mono lays the bar out anew only when asked, so a control shown now would stay without a place.
        PerformLayout()
    End Sub

    ''' <summary>Shows or hides the contextual tab set with this idMso, as Office does while the window has
    ''' what it is for (TabComposeTools: an inline reply).</summary>
    Public Sub ShowTabSet(ByVal idMso As String, ByVal shown As Boolean)
        mTabSets.Remove(idMso)
        If shown Then mTabSets.Add(idMso)
        Reload()
    End Sub

    ''' <summary>Clicks the control with this tag as a user does: only if it is shown and enabled, and so is
    ''' the menu it is in. Returns whether the click happened.</summary>
    Public Function ClickControl(ByVal tag As String) As Boolean
        Dim c = Find(tag)
        If Not IsShown(c) Then Return False
        Dim p = c
        While p IsNot Nothing
            If Not p.Enabled Then Return False
            p = p.Parent
        End While
        OnAction(c)
        Return True
    End Function

    Public Function LabelOf(ByVal tag As String) As String
        Return Find(tag).Item.Text
    End Function

    Public Function EnabledOf(ByVal tag As String) As Boolean
        Return Find(tag).Enabled
    End Function

    ''' <summary>Whether the control is shown: it and the group or menu it is in are visible, and so is the
    ''' contextual tab set it is in, if any.</summary>
    Public Function VisibleOf(ByVal tag As String) As Boolean
        Return IsShown(Find(tag))
    End Function

    Private Function Find(ByVal tag As String) As cRibbonControl
        Dim c = mControls.Find(Function(x) x.Tag = tag)
        If c Is Nothing Then Throw New ArgumentException("No control with the tag " & tag & " in this ribbon.")
        Return c
    End Function

    Private Function IsShown(ByVal c As cRibbonControl) As Boolean
        While c IsNot Nothing
            If Not c.Visible OrElse (c.TabSet IsNot Nothing AndAlso Not mTabSets.Contains(c.TabSet)) Then Return False
            c = c.Parent
        End While
        Return True
    End Function

    Private Sub OnAction(ByVal c As cRibbonControl)
        Dim name = CStr(c.Markup.Attribute("onAction"))
        If name IsNot Nothing Then CallBack(name, c)
        RaiseEvent ControlClicked(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The callback the markup names for this property, or the fallback when it names none.</summary>
    Private Function Ask(ByVal c As cRibbonControl, ByVal attribute As String, ByVal fallback As Object) As Object
        Dim name = CStr(c.Markup.Attribute(attribute))
        If name Is Nothing Then Return fallback
        Dim r = CallBack(name, c)
        Return If(r, fallback)
    End Function

    ''' <summary>As in Office, a failing callback does not stop the host; it is written to the error output.</summary>
    Private Function CallBack(ByVal name As String, ByVal c As cRibbonControl) As Object
        Try
            Return mCallbacks.GetType().GetMethod(name).Invoke(mCallbacks, New Object() {c})
        Catch ex As Exception
            Console.Error.WriteLine("RibbonBar: callback " & name & " for " & c.Id & " failed: " & If(ex.InnerException, ex).ToString())
            Return Nothing
        End Try
    End Function

    ''' <summary>The IRibbonControl Office hands to the callbacks.</summary>
    Private Class cRibbonControl
        Implements IRibbonControl

        Friend ReadOnly Markup As XElement
        Friend ReadOnly Item As ToolStripItem
        Friend ReadOnly Parent As cRibbonControl
        Friend Visible As Boolean = True
        Friend Enabled As Boolean = True
        ''' <summary>The idMso of the contextual tab set the control is in, or Nothing.</summary>
        Friend ReadOnly TabSet As String

        Friend Sub New(ByVal markup As XElement, ByVal item As ToolStripItem, ByVal parent As cRibbonControl)
            Me.Markup = markup
            Me.Item = item
            Me.Parent = parent
            TabSet = CStr(markup.Ancestors().FirstOrDefault(Function(a) a.Name.LocalName = "tabSet")?.Attribute("idMso"))
        End Sub

        Public ReadOnly Property Id As String Implements IRibbonControl.Id
            Get
                Return CStr(Markup.Attribute("id"))
            End Get
        End Property

        Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
            Get
                Return If(CStr(Markup.Attribute("tag")), "")
            End Get
        End Property
    End Class
End Class
