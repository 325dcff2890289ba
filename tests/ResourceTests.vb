Imports System.Text.RegularExpressions
Imports Folders_V1

' The English and German texts: the language setting picks the set, and every key that src/ asks for
' has a text in both with the same placeholders. The keys are read from the sources, found from the
' test assembly (tests/bin/Debug/net48).
<Collection("AddIn")>
Public Class ResourceTests
    Implements IDisposable

    Private Const NotFound As String = "STRING NOT FOUND"
    Private ReadOnly mSystemLanguage As String = cLanguageManager.SystemLanguage

    Public Sub Dispose() Implements IDisposable.Dispose
        AddInSession.Settings.Reload()
        cLanguageManager.SystemLanguage = mSystemLanguage
        cLanguageManager.ReloadSetting()
    End Sub

    Private Shared Function TextIn(ByVal language As String) As String
        AddInSession.Settings.Language = language
        cLanguageManager.ReloadSetting()
        Return cLanguageManager.getRMValue("Ribbon_Options", "")
    End Function

    <Fact>
    Public Sub LanguageSettingPicksTheTexts()
        Assert.Equal("Optionen", TextIn("DE"))
        Assert.Equal("Options", TextIn("EN"))
        cLanguageManager.SystemLanguage = "DE"
        Assert.Equal("Optionen", TextIn("SYSTEM"))
        cLanguageManager.SystemLanguage = "FR"
        Assert.Equal("Options", TextIn("SYSTEM"))
        Assert.Equal(NotFound, cLanguageManager.getRMValue("No_Such_Key", ""))
        ' A language forced for one text, with arguments for its placeholders.
        Assert.Equal("Mail verschieben", cLanguageManager.getRMValue("Ribbon_MoveMail", {"2"}, "DE"))
        Assert.Equal("Options", cLanguageManager.getRMValue("Ribbon_Options", ""))
    End Sub

    <Fact>
    Public Sub EveryKeyAskedForHasATextInBothLanguages()
        Dim src = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ResourceTests).Assembly.Location), "..", "..", "..", "..", "src"))
        Dim keys As New SortedSet(Of String)
        ' LicenseForm is opened from nowhere; its License_* keys are left out on purpose.
        For Each file In IO.Directory.GetFiles(src)
            If file.ToLower.EndsWith(".vb") And Not IO.Path.GetFileName(file).StartsWith("LicenseForm") Then
                For Each m As Match In Regex.Matches(IO.File.ReadAllText(file), "getRMValue\(""(\w+)""")
                    keys.Add(m.Groups(1).Value)
                Next
            End If
        Next
        For Each designer In {"English", "Deutsch"}
            For Each m As Match In Regex.Matches(IO.File.ReadAllText(IO.Path.Combine(src, "My", "Resources", designer & ".Designer.vb")), "GetString\(""(\w+)""")
                keys.Add(m.Groups(1).Value)
            Next
        Next
        Assert.Contains("Ribbon_UpdateCheckForUpdate", keys)

        Dim faults As New List(Of String)
        For Each key In keys
            Dim en = cLanguageManager.getRMValue(key, "EN")
            Dim de = cLanguageManager.getRMValue(key, "DE")
            If en = NotFound Or de = NotFound Then
                faults.Add(key & ": missing")
            ElseIf Placeholders(en) <> Placeholders(de) Then
                faults.Add(key & ": " & en & " / " & de)
            End If
        Next
        Assert.Empty(faults)
    End Sub

    Private Shared Function Placeholders(ByVal text As String) As String
        Return String.Join(",", Regex.Matches(text, "\{\d+\}").Cast(Of Match).Select(Function(m) m.Value).Distinct.OrderBy(Function(s) s))
    End Function

    <Fact>
    Public Sub FormsReadTheirResx()
        Using choose As New ChooseFolderForm(ChooseFolderForm.ChooseFolderFormMode.ModeSelectFolder)
            Assert.NotNull(choose.ButtonSearch.Image)
        End Using
        Using options As New OptionsForm()
            Assert.False(String.IsNullOrEmpty(options.LabelRefresh.Text))
        End Using
    End Sub
End Class
