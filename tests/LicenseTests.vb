Imports Folders_V1

' The licence trial. Every test begins behind the trial, with no key or an invalid one
' (no valid key exists anywhere), and removes the licence file again so the next start is fresh.
Public Class LicenseTests
    Implements IDisposable

    Private Class RibbonControl
        Implements Microsoft.Office.Core.IRibbonControl
        Private mTag As String
        Sub New(tag As String)
            mTag = tag
        End Sub
        Public ReadOnly Property Id As String Implements Microsoft.Office.Core.IRibbonControl.Id
            Get
                Return mTag
            End Get
        End Property
        Public ReadOnly Property Tag As String Implements Microsoft.Office.Core.IRibbonControl.Tag
            Get
                Return mTag
            End Get
        End Property
    End Class

    Private Class RibbonUI
        Implements Microsoft.Office.Core.IRibbonUI
        Public Invalidated As Integer
        Public Sub Invalidate() Implements Microsoft.Office.Core.IRibbonUI.Invalidate
            Threading.Interlocked.Increment(Invalidated)
        End Sub
    End Class

    Private ReadOnly mLicenseFile As String = cDataPath.getFullDataPath(Folders_V1.My.Resources.General.SaveLicenseFileName)
    Private ReadOnly mSettings As Folders_V1.My.MySettings = Folders_V1.My.MySettings.Default
    Private mRibbonUI As New RibbonUI
    Private mRibbon As New Ribbon

    Sub New()
        IO.File.Delete(mLicenseFile)
        mRibbon.Ribbon_Load(mRibbonUI)
        mRibbon.FolderListAvailable = True
    End Sub

    ' What the add-in's start does; the reminder timer is stopped so no message box opens later.
    Private Sub StartAddinLicenceCheck()
        Assert.True(cLicenseManager.CheckLicenseOnStartup(mRibbon))
        Assert.True(cLicenseManager.LicenseMessageTimer.Enabled)
        Assert.Equal(mSettings.LicenseMessageDelayInSeconds * 1000, cLicenseManager.LicenseMessageTimer.Interval)
        cLicenseManager.LicenseMessageTimer.Stop()
    End Sub

    Private Function StoredEvaluationStart() As String
        Return New cSimple3Des(mSettings.SK).DecryptData(IO.File.ReadAllLines(mLicenseFile)(1))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not cLicenseManager.LicenseTimer Is Nothing Then
            cLicenseManager.LicenseTimer.Dispose()
            cLicenseManager.LicenseTimer = Nothing
        End If
        IO.File.Delete(mLicenseFile)
    End Sub

    <Fact>
    Public Sub FreshStartIsInItsTrial()
        StartAddinLicenceCheck()

        Assert.False(cLicenseManager.LicenseValid())
        ' The day of the first start counts as day 1 of the evaluation.
        Assert.Equal(mSettings.LicenseEnableLicenseFeaturesMaxDays - 1, cLicenseManager.DaysLeftForEvaluation())
        Assert.True(IO.File.Exists(mLicenseFile))
        ' Within the trial a move does not pause the licensed buttons.
        cLicenseManager.disableLicenseFeaturesInRibbon()
        Assert.True(mRibbon.GetEnabled(New RibbonControl("FolderSwitch")))
    End Sub

    <Fact>
    Public Sub InvalidOrEmptyKeyLeavesTheTrialRunning()
        StartAddinLicenceCheck()
        Dim daysLeft As Integer = cLicenseManager.DaysLeftForEvaluation()
        Dim evaluationStart As String = StoredEvaluationStart()

        ' Options, licence tab: an invalid key, Yes to try again, then Cancel (an empty reply).
        Dim form As New OptionsForm(True)
        form.Show()
        Dim answers As New Queue(Of Action(Of Form))
        answers.Enqueue(Sub(f) f.Controls.OfType(Of TextBox).Single().Text = "FV1-NOT-A-KEY")
        answers.Enqueue(Sub(f) f.DialogResult = DialogResult.Yes)
        answers.Enqueue(Sub(f) f.DialogResult = DialogResult.Cancel)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing OrElse dialog.DialogResult <> DialogResult.None Or answers.Count = 0 Then Return
                                   answers.Dequeue()(dialog)
                                   If dialog.DialogResult = DialogResult.None Then dialog.AcceptButton.PerformClick()
                               End Sub
        timer.Start()
        Try
            form.ButtonLicenseEnterRemove.PerformClick()
        Finally
            timer.Dispose()
        End Try
        Assert.Empty(answers)
        Assert.Equal(String.Format(cLanguageManager.getRMValue("Options_CurrentLicenseLabel_NotValid", ""), daysLeft), form.TextBoxLicenseValid.Text)
        form.Dispose()

        ' Keys given straight to ChangeLicenseKey (the last with the settings' test product and serial
        ' but a wrong check value): refused, and the evaluation start is kept.
        For Each key In {"FV1-NOT-A-KEY", "", "97-1-AAAAAAAA"}
            Assert.False(cLicenseManager.ChangeLicenseKey(key))
            Assert.False(cLicenseManager.LicenseValid())
        Next
        Assert.Equal(evaluationStart, StoredEvaluationStart())
        StartAddinLicenceCheck()
        Assert.False(cLicenseManager.LicenseValid())
        Assert.Equal(daysLeft, cLicenseManager.DaysLeftForEvaluation())
    End Sub

    <Fact>
    Public Sub AfterTheTrialAMovePausesTheLicensedButtonsUntilTheTimer()
        Dim crypt As New cSimple3Des(mSettings.SK)
        IO.File.WriteAllLines(mLicenseFile, {crypt.EncryptData(Folders_V1.My.Resources.General.LicenseKeyNotValid),
                                             crypt.EncryptData(CStr(Now.AddDays(-mSettings.LicenseEnableLicenseFeaturesMaxDays)))})
        StartAddinLicenceCheck()
        Assert.Equal(0, cLicenseManager.DaysLeftForEvaluation())
        Dim licensed = {"FolderSwitch", "ReadMessageMove", "FolderMoveAfterSending"}
        Assert.All(licensed, Sub(t) Assert.True(mRibbon.GetEnabled(New RibbonControl(t))))

        ' A move, as ThisAddIn.MovetoCFolder reports it.
        cLicenseManager.disableLicenseFeaturesInRibbon()
        Assert.All(licensed, Sub(t) Assert.False(mRibbon.GetEnabled(New RibbonControl(t))))
        Assert.True(mRibbon.GetEnabled(New RibbonControl("Options")))
        Assert.Equal(mSettings.LicenseEnableLicenseFeaturesIntervallInMinutes * 60000, cLicenseManager.LicenseTimer.Interval)
        Assert.Equal(1, mRibbonUI.Invalidated)

        ' The pause is shortened so that the timer elapses within the test.
        cLicenseManager.LicenseTimer.Interval = 100
        Dim waited = Stopwatch.StartNew()
        Do Until mRibbonUI.Invalidated = 2 Or waited.ElapsedMilliseconds > 5000
            Threading.Thread.Sleep(20)
        Loop
        Assert.All(licensed, Sub(t) Assert.True(mRibbon.GetEnabled(New RibbonControl(t))))
        Assert.Equal(2, mRibbonUI.Invalidated)
    End Sub
End Class
