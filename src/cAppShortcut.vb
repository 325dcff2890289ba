''' <summary>
''' One keyboard shortcut: modifiers plus one key. ThisAddIn, the ribbon and the Options form hold the
''' same instances and compare them by reference, so a new combination is applied with Change.
''' </summary>
Public Class cAppShortcutv2
    Private mName As String
    Private mCtrl As Boolean
    Private mAlt As Boolean
    Private mShift As Boolean
    Private mKey As Keys
    Private mActive As Boolean
    Private mValid As Boolean = True

    Public Sub New(ByVal name As String, ByVal ctrl As Boolean, ByVal alt As Boolean, ByVal shift As Boolean, ByVal key As Keys, ByVal active As Boolean)
        mName = name
        Change(ctrl, alt, shift, key, active)
    End Sub

    ''' <summary>
    ''' Updates this instance in place. Valid stays as the last CheckSimilarityAndInvalidate left it.
    ''' </summary>
    Public Sub Change(ByVal ctrl As Boolean, ByVal alt As Boolean, ByVal shift As Boolean, ByVal key As Keys, ByVal active As Boolean)
        mCtrl = ctrl
        mAlt = alt
        mShift = shift
        mKey = key And Keys.KeyCode
        mActive = active
    End Sub

    Public ReadOnly Property Ctrl As Boolean
        Get
            Return mCtrl
        End Get
    End Property

    Public ReadOnly Property Alt As Boolean
        Get
            Return mAlt
        End Get
    End Property

    Public ReadOnly Property Shift As Boolean
        Get
            Return mShift
        End Get
    End Property

    Public ReadOnly Property Key As Keys
        Get
            Return mKey
        End Get
    End Property

    Public Property Active As Boolean
        Get
            Return mActive
        End Get
        Set(value As Boolean)
            mActive = value
        End Set
    End Property

    ''' <summary>
    ''' False while another active shortcut of the same collection has the same keys.
    ''' </summary>
    Public Property Valid As Boolean
        Get
            Return mValid
        End Get
        Friend Set(value As Boolean)
            mValid = value
        End Set
    End Property

    ''' <summary>
    ''' True for a shortcut with a key and the same modifiers and key. Keys.None matches nothing.
    ''' </summary>
    Friend Function SameKeys(ByVal ctrl As Boolean, ByVal alt As Boolean, ByVal shift As Boolean, ByVal key As Keys) As Boolean
        Return mKey <> Keys.None And mKey = key And mCtrl = ctrl And mAlt = alt And mShift = shift
    End Function

    ''' <summary>
    ''' The combination as the user reads it, e.g. "Ctrl + Shift + A", in the current language.
    ''' "" while there is no key.
    ''' </summary>
    Public Overrides Function ToString() As String
        If mKey = Keys.None Then Return ""
        Dim parts As New List(Of String)
        If mCtrl Then parts.Add(cLanguageManager.getRMValue("Shortcut_Ctrl", ""))
        If mAlt Then parts.Add(cLanguageManager.getRMValue("Shortcut_Alt", ""))
        If mShift Then parts.Add(cLanguageManager.getRMValue("Shortcut_Shift", ""))
        If mKey >= Keys.D0 And mKey <= Keys.D9 Then
            parts.Add(ChrW(mKey))
        Else
            parts.Add(mKey.ToString)
        End If
        Return String.Join(cLanguageManager.getRMValue("Shortcut_Connector", ""), parts)
    End Function
End Class

''' <summary>
''' The add-in's shortcuts. Windows keyboard hooks are not available under Mono, so key presses are
''' caught by a message filter on the host's UI thread: it sees WM_KEYDOWN and WM_SYSKEYDOWN of
''' every window of this thread, that is while one of the host's windows has the focus.
''' </summary>
Public Class cAppShortcutsv2
    Inherits List(Of cAppShortcutv2)
    Implements IMessageFilter

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104
    Private mHooked As Boolean = False
    Private mEnabled As Boolean = True

    Public Event ShortcutPressed(ByVal s As cAppShortcutv2)

    ''' <summary>
    ''' Starts catching key presses. The thread argument is kept for the callers; the filter always
    ''' runs on the thread of the message loop, which is the host's UI thread.
    ''' </summary>
    Public Sub SetHook(ByVal threadID As Integer)
        If mHooked Then Exit Sub
        Application.AddMessageFilter(Me)
        mHooked = True
        cDebug.Debug("cAppShortcutsv2.SetHook: " & threadID)
    End Sub

    Public Sub ReleaseHook()
        If Not mHooked Then Exit Sub
        Application.RemoveMessageFilter(Me)
        mHooked = False
        cDebug.Debug("cAppShortcutsv2.ReleaseHook")
    End Sub

    Public Sub Disable()
        mEnabled = False
    End Sub

    Public Sub Enable()
        mEnabled = True
    End Sub

    ''' <summary>
    ''' An active shortcut whose keys equal those of another active shortcut is set invalid; every
    ''' other shortcut is valid again.
    ''' </summary>
    Public Sub CheckSimilarityAndInvalidate()
        For Each s As cAppShortcutv2 In Me
            Dim valid As Boolean = True
            If s.Active Then
                For Each other As cAppShortcutv2 In Me
                    If Not other Is s AndAlso other.Active AndAlso other.SameKeys(s.Ctrl, s.Alt, s.Shift, s.Key) Then
                        valid = False
                        cDebug.Debug("cAppShortcutsv2.CheckSimilarityAndInvalidate: clash " & s.ToString)
                        Exit For
                    End If
                Next
            End If
            s.Valid = valid
        Next
    End Sub

    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg <> WM_KEYDOWN And m.Msg <> WM_SYSKEYDOWN Then Return False
        Return KeyPressed(CType(m.WParam.ToInt32, Keys) Or Control.ModifierKeys)
    End Function

    ''' <summary>
    ''' Raises ShortcutPressed for the first enabled, active and valid shortcut matching keyData
    ''' (key code plus modifier flags). True when one matched, so the key press is swallowed.
    ''' </summary>
    Private Function KeyPressed(ByVal keyData As Keys) As Boolean
        If Not mEnabled Then Return False
        For Each s As cAppShortcutv2 In Me
            If s.Active AndAlso s.Valid AndAlso s.SameKeys((keyData And Keys.Control) = Keys.Control, (keyData And Keys.Alt) = Keys.Alt, (keyData And Keys.Shift) = Keys.Shift, keyData And Keys.KeyCode) Then
                cDebug.Debug("cAppShortcutsv2.KeyPressed: " & s.ToString)
                RaiseEvent ShortcutPressed(s)
                Return True
            End If
        Next
        Return False
    End Function
End Class

''' <summary>
''' Text box that takes a key combination as it is typed (Ctrl and/or Alt, optionally Shift, plus one
''' other key), writes it into its shortcut and raises ShortcutChanged. Back or Delete empties it
''' and raises ShortcutRemoved.
''' </summary>
Public Class cAppShortcutTextBox
    Inherits TextBox

    Private mShortcut As cAppShortcutv2
    Private mNoValidText As String = ""

    Public Event ShortcutChanged(ByVal sender As Object, ByVal shortcut As cAppShortcutv2)
    Public Event ShortcutRemoved(ByVal sender As Object)

    Public Sub New(ByVal shortcut As cAppShortcutv2)
        mShortcut = shortcut
        ' No cut, copy or paste keys: every combination goes to OnKeyDown.
        Me.ShortcutsEnabled = False
        ShowShortcut()
    End Sub

    Public ReadOnly Property Shortcut As cAppShortcutv2
        Get
            Return mShortcut
        End Get
    End Property

    ''' <summary>
    ''' Shown while the box holds no valid shortcut.
    ''' </summary>
    Public Property NoValidText As String
        Get
            Return mNoValidText
        End Get
        Set(value As String)
            mNoValidText = value
            ShowShortcut()
        End Set
    End Property

    Private Sub ShowShortcut()
        If mShortcut Is Nothing OrElse mShortcut.Key = Keys.None OrElse Not mShortcut.Valid Then
            Me.Text = mNoValidText
        Else
            Me.Text = mShortcut.ToString
        End If
    End Sub

    ''' <summary>
    ''' Combinations with Ctrl or Alt reach OnKeyDown instead of being taken as dialog keys or
    ''' mnemonics by the form.
    ''' </summary>
    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        If (keyData And (Keys.Control Or Keys.Alt)) <> Keys.None Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        e.Handled = True
        e.SuppressKeyPress = True
        If mShortcut Is Nothing Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                ' The keys are dropped; Active stays, so a combination typed next is active again.
                mShortcut.Change(False, False, False, Keys.None, mShortcut.Active)
                ShowShortcut()
                RaiseEvent ShortcutRemoved(Me)
            Case Keys.ControlKey, Keys.Menu, Keys.ShiftKey, Keys.LWin, Keys.RWin, Keys.None
                ' A modifier alone is not a combination yet.
            Case Else
                ' Without Ctrl or Alt a shortcut would catch ordinary typing.
                If Not (e.Control Or e.Alt) Then Exit Sub
                mShortcut.Change(e.Control, e.Alt, e.Shift, e.KeyCode, mShortcut.Active)
                RaiseEvent ShortcutChanged(Me, mShortcut)
                ShowShortcut()
        End Select
    End Sub
End Class
