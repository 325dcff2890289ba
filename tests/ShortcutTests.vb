Imports System.Reflection

' The keyboard shortcuts. Key presses go through the collection's message filter as the
' host's message loop would pass them; typing goes through the text box's OnKeyDown.
Public Class ShortcutTests
    Private Const WM_KEYDOWN As Integer = &H100

    Private Shared Function Press(shortcuts As Folders_V1.cAppShortcutsv2, key As Keys) As Folders_V1.cAppShortcutv2
        Dim pressed As Folders_V1.cAppShortcutv2 = Nothing
        Dim handler As Folders_V1.cAppShortcutsv2.ShortcutPressedEventHandler = Sub(s) pressed = s
        AddHandler shortcuts.ShortcutPressed, handler
        Dim m = Message.Create(IntPtr.Zero, WM_KEYDOWN, New IntPtr(CInt(key)), IntPtr.Zero)
        Dim swallowed = DirectCast(shortcuts, IMessageFilter).PreFilterMessage(m)
        RemoveHandler shortcuts.ShortcutPressed, handler
        Assert.Equal(Not pressed Is Nothing, swallowed)
        Return pressed
    End Function

    <Fact>
    Public Sub KeyPressRaisesMatchingShortcutUnlessDisabledOrInactive()
        ' No modifier is held under the test display, so the shortcuts here have none.
        Dim f7 As New Folders_V1.cAppShortcutv2("", False, False, False, Keys.F7, True)
        Dim f8 As New Folders_V1.cAppShortcutv2("", False, False, False, Keys.F8, False)
        Dim shortcuts As New Folders_V1.cAppShortcutsv2
        shortcuts.AddRange({f7, f8})
        shortcuts.SetHook(-1)
        Try
            Assert.Same(f7, Press(shortcuts, Keys.F7))
            Assert.Null(Press(shortcuts, Keys.F8))
            shortcuts.Disable()
            Assert.Null(Press(shortcuts, Keys.F7))
            shortcuts.Enable()
            Assert.Same(f7, Press(shortcuts, Keys.F7))
        Finally
            shortcuts.ReleaseHook()
        End Try
    End Sub

    <Fact>
    Public Sub EqualActiveShortcutsAreInvalidAndDoNotFire()
        Dim a As New Folders_V1.cAppShortcutv2("", False, False, False, Keys.F9, True)
        Dim b As New Folders_V1.cAppShortcutv2("", False, False, False, Keys.F9, True)
        Dim other As New Folders_V1.cAppShortcutv2("", True, False, False, Keys.F9, True)
        Dim shortcuts As New Folders_V1.cAppShortcutsv2
        shortcuts.AddRange({a, b, other})
        shortcuts.CheckSimilarityAndInvalidate()
        Assert.False(a.Valid)
        Assert.False(b.Valid)
        Assert.True(other.Valid)
        Assert.Null(Press(shortcuts, Keys.F9))

        ' Once one of them is inactive, the other is valid again.
        b.Active = False
        shortcuts.CheckSimilarityAndInvalidate()
        Assert.True(a.Valid)
        Assert.Same(a, Press(shortcuts, Keys.F9))
    End Sub

    <Fact>
    Public Sub CombinationTypedInOptionsChangesTheSavedShortcut()
        Dim settings = Folders_V1.My.MySettings.Default
        Dim shortcuts As New Folders_V1.cAppShortcutsv2
        Dim form As New Folders_V1.OptionsForm
        ' The same fields ThisAddIn.OpenOptionsForm fills before it shows the form.
        For Each name In {"ShortcutGotoV2", "ShortcutMoveV2", "ShortcutUndoV2", "ShortcutFolder1", "ShortcutFolder2", "ShortcutFolder3"}
            Dim s As New Folders_V1.cAppShortcutv2("", True, False, True, Keys.A + shortcuts.Count, True)
            shortcuts.Add(s)
            GetType(Folders_V1.OptionsForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, s)
        Next
        GetType(Folders_V1.OptionsForm).GetField("ShortcutColl", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, shortcuts)
        Try
            form.Show()
            Dim box = DirectCast(GetType(Folders_V1.OptionsForm).GetField("TextboxShortcutMove", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), TextBox)
            Dim onKeyDown = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)

            onKeyDown.Invoke(box, {New KeyEventArgs(Keys.Control Or Keys.Alt Or Keys.K)})
            Assert.Same(shortcuts(1), DirectCast(box, Folders_V1.cAppShortcutTextBox).Shortcut)
            Assert.True(settings("ShortcutMoveCtrl") And settings("ShortcutMoveAlt") And Not settings("ShortcutMoveShift") And settings("ShortcutMoveActive"))
            Assert.Equal(Keys.K, CType(settings("ShortcutMoveKey"), Keys))
            Assert.Equal(Keys.K, shortcuts(1).Key)
            Assert.Equal(String.Join(Folders_V1.cLanguageManager.getRMValue("Shortcut_Connector", ""), Folders_V1.cLanguageManager.getRMValue("Shortcut_Ctrl", ""), Folders_V1.cLanguageManager.getRMValue("Shortcut_Alt", ""), "K"), box.Text)

            ' Typing the keys of another shortcut makes both invalid; Delete removes this one.
            onKeyDown.Invoke(box, {New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.A)})
            Assert.False(shortcuts(0).Valid)
            onKeyDown.Invoke(box, {New KeyEventArgs(Keys.Delete)})
            Assert.False(settings("ShortcutMoveActive"))
            Assert.True(shortcuts(0).Valid)
        Finally
            form.Dispose()
            settings.Reload()
        End Try
    End Sub
End Class
