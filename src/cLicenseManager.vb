' Keeps the add-in's license key and evaluation start date, stores them encrypted in a two-line
' file in the data folder, and switches the ribbon's license features on or off.
' CheckLicenseOnStartup takes the ribbon, loads or resets the stored data, and, when no valid key
' is present, schedules a one-time license message and, once the evaluation days are used up, a
' license timer. disableLicenseFeaturesInRibbon turns the features off and restarts that timer,
' and ElapsedLicenseTimer turns them back on. ChangeLicenseKey saves a new key and stops the
' timers once the key yields both a product ID and a serial number.
Imports System.Windows.Forms
Imports System.IO

Public Class cLicenseManager

    Private Shared mLicenseKey As New LicenseKey
    Private Shared mStartEvaluationDate As Date
    ''' <summary>
    ''' One crypt instance, built from a settings value, serves both reading and writing, so the
    ''' file is decrypted with the same setup it was encrypted with.
    ''' </summary>
    Private Shared cCrypt As New cSimple3Des(My.Settings.SK)

    Friend Shared LicenseMessageTimer As Timer
    Friend Shared LicenseTimer As Timers.Timer
    Private Shared WithEvents LicenseCheckBackgroundWorker As New System.ComponentModel.BackgroundWorker


    'load license key from file
    Private Shared Function ReadLicenseInfoFromDisk() As Boolean
        ' The file format is line one the encrypted key code and line two the encrypted start
        ' date. Any missing file, read error, decryption error or failed date conversion returns
        ' False; a failure on the date line leaves the already decrypted key in place.
        Dim filename As String = cDataPath.getFullDataPath(My.Resources.General.SaveLicenseFileName)
        Dim aFileReader As System.IO.StreamReader = Nothing
        Try
            If File.Exists(filename) Then
                aFileReader = My.Computer.FileSystem.OpenTextFileReader(filename)
                mLicenseKey.KeyCode = cCrypt.DecryptData(aFileReader.ReadLine)
                mStartEvaluationDate = CDate(cCrypt.DecryptData(aFileReader.ReadLine))
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        Finally
            If Not aFileReader Is Nothing Then
                aFileReader.Close()
            End If
        End Try
        Return True
    End Function
    Private Shared Function WriteLicenseInfoToDisk() As Boolean
        Dim filename As String = cDataPath.getFullDataPath(My.Resources.General.SaveLicenseFileName)
        Dim aFileWriter As System.IO.StreamWriter = Nothing
        Try
            ' Opening the writer replaces any existing file, so each save writes both values
            ' again.
            aFileWriter = New System.IO.StreamWriter(filename)
            aFileWriter.WriteLine(cCrypt.EncryptData(mLicenseKey.KeyCode))
            ' The date is written without a trailing newline; the reader's second ReadLine still
            ' returns it in full.
            aFileWriter.Write(cCrypt.EncryptData(mStartEvaluationDate))
        Catch ex As Exception
            Return False
        Finally
            If Not aFileWriter Is Nothing Then
                aFileWriter.Close()
            End If
        End Try
        Return True
    End Function

    Friend Shared ReadOnly Property LicenseKey() As String
        Get
            Return mLicenseKey.KeyCode
        End Get
    End Property

    ''' <summary>
    ''' Set new licensekey and store on disk. If already valid, disabled License Timer
    ''' </summary>
    ''' <param name="newkey"></param>
    ''' <remarks></remarks>
    Friend Shared Function ChangeLicenseKey(ByVal newkey As String)
        mLicenseKey.KeyCode = newkey
        ' The result of the save is ignored, and the return value depends only on whether the new
        ' key decodes.
        WriteLicenseInfoToDisk()
        If LicenseValid() Then
            DisableLicenseTimer()
            If Not LicenseMessageTimer Is Nothing Then
                LicenseMessageTimer.Stop()
                LicenseMessageTimer.Dispose()
            End If
        Else
            ' A license timer is created only if none exists, so repeated invalid keys do not
            ' stack timers and Elapsed handlers.
            If LicenseTimer Is Nothing Then
                StartLicenseTimer()
            End If
        End If
        Return LicenseValid()
    End Function

    Friend Shared Function DaysInUse() As Integer
        ' DateDiff counts the day boundaries crossed, and Math.Max makes the first day count as
        ' day 1. For example, a start at 23:00 yesterday and a check at 01:00 today give 1, and
        ' the same day gives 0, which is raised to 1.
        Return Math.Max(1, DateDiff(DateInterval.Day, mStartEvaluationDate, Now))
    End Function

    Friend Shared Function DaysLeftForEvaluation() As Integer
        ' With a maximum of 30 days and 12 days in use this returns 18. From day 30 onward it
        ' returns 0.
        Return Math.Max(0, My.Settings.LicenseEnableLicenseFeaturesMaxDays - Math.Max(1, DaysInUse))
    End Function

    Private Shared Function LicenseOverdue() As Boolean
        ' Overdue already on the last day itself: with a maximum of 30, day 30 counts as overdue
        ' while DaysLeftForEvaluation returns 0.
        If DaysInUse() >= My.Settings.LicenseEnableLicenseFeaturesMaxDays Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function LicenseValid() As Boolean
        ' A key counts as valid when LicenseKey decodes both a ProductID and a SerialNo from the
        ' key code. Both sides of the non-short-circuit And are evaluated.
        Return mLicenseKey.ProductID <> Nothing And mLicenseKey.SerialNo <> Nothing
    End Function
    ''' <summary>
    ''' Tests a candidate key on a separate LicenseKey, so the stored key and the file stay
    ''' unchanged.
    ''' </summary>
    Friend Shared Function IsLicenseValid(ByVal keystring As String)
        Dim l As New LicenseKey
        l.KeyCode = keystring
        Return l.ProductID <> Nothing And l.SerialNo <> Nothing
    End Function
    Friend Shared ReadOnly Property ProductID
        Get
            Return mLicenseKey.ProductID
        End Get
    End Property
    Friend Shared ReadOnly Property SerialNo
        Get
            Return mLicenseKey.SerialNo
        End Get
    End Property

    Friend Shared Event OpenLicenseFormRequested()

    'reset license key and evaluation start date and save license info on disk
    Friend Shared Sub RemoveLicenseKey()
        ' This also restarts the evaluation period from the current moment before saving.
        mLicenseKey.KeyCode = My.Resources.General.LicenseKeyNotValid
        mStartEvaluationDate = Now
        WriteLicenseInfoToDisk()
    End Sub

    Private Shared mRibbon As Ribbon
    ''' <summary>
    ''' Returns False only when no ribbon is given; in that case no license state is loaded and no
    ''' timers are started.
    ''' </summary>
    Friend Shared Function CheckLicenseOnStartup(ByRef ribbon As Ribbon) As Boolean
        Dim result As Boolean = True
        If ribbon Is Nothing Then
            cDebug.Debug("cLicenseManager.CheckLicenseOnStartup: ribbon is nothing, no license features available")
            result = False
        Else
            mRibbon = ribbon

            mRibbon.showRibbonButtonLicensing = My.Settings.LicenseEnabled

            mRibbon.enableLicenseFeaturesIntervall = My.Settings.LicenseEnableLicenseFeaturesIntervallInMinutes

            ' License features start enabled on every startup, even when the evaluation is
            ' overdue; disableLicenseFeaturesInRibbon turns them off later.
            mRibbon.enableLicenseFeatures = True

            ' With licensing disabled, the ribbon is only reloaded; the license file is not read
            ' and no timers are set up.
            If Not My.Settings.LicenseEnabled Then
                mRibbon.Reload()
            Else
                'read license informations from disk
                If Not ReadLicenseInfoFromDisk() Then
                    ' A missing or unreadable file resets the key and starts a new evaluation from
                    ' now. RemoveLicenseKey already saves, so the next line writes the same values
                    ' again.
                    RemoveLicenseKey()
                    WriteLicenseInfoToDisk()
                End If
                'if not valid, start timers
                If Not LicenseValid() Then
                    'are we over due already?
                    If LicenseOverdue() Then
                        StartLicenseTimer()
                    End If

                    'start timer for message
                    LicenseMessageTimer = New System.Windows.Forms.Timer
                    ' The setting is in seconds. For example, 30 becomes 30000 ms.
                    LicenseMessageTimer.Interval = My.Settings.LicenseMessageDelayInSeconds * 1000
                    LicenseMessageTimer.Start()
                    ' A Windows Forms timer ticks on the UI thread, so attaching the handler right
                    ' after Start still comes before the first tick.
                    AddHandler LicenseMessageTimer.Tick, AddressOf ShowLicenseMessage
                End If
            End If
        End If
        Return result
    End Function

    Private Shared Sub ShowLicenseMessage()
        ' The message timer is one-shot: it is stopped and disposed on its first tick.
        LicenseMessageTimer.Stop()
        LicenseMessageTimer.Dispose()

        'show license message
        If Not LicenseValid() Then

            Dim MsgString As String = ""
            ' Singular and plural resource strings are chosen by the start count, and the short
            ' evaluation start date is filled into both.
            If My.Settings.NumberOfTimesStarted = 1 Then
                MsgString = String.Format(cLanguageManager.getRMValue("ThisAddin_LicenseStartup1"), FormatDateTime(mStartEvaluationDate, DateFormat.ShortDate))
            Else
                MsgString = String.Format(cLanguageManager.getRMValue("ThisAddin_LicenseStartup1_Plural"), FormatDateTime(mStartEvaluationDate, DateFormat.ShortDate), My.Settings.NumberOfTimesStarted)
            End If
            If Math.Max(DaysInUse, 1) = 1 Then
                MsgString += vbCrLf & cLanguageManager.getRMValue("ThisAddin_LicenseStartup2")
            Else
                MsgString += vbCrLf & String.Format(cLanguageManager.getRMValue("ThisAddin_LicenseStartup2_Plural"), Math.Max(DaysInUse, 1))
            End If
            ' This is the same test as LicenseOverdue: the message either says that features are
            ' now being disabled for the interval or announces when that will happen.
            If DaysInUse() >= My.Settings.LicenseEnableLicenseFeaturesMaxDays Then
                'evaluation period over
                If My.Settings.LicenseEnableLicenseFeaturesMaxDays = 1 Then
                    MsgString += vbCrLf & cLanguageManager.getRMValue("ThisAddin_LicenseStartupDisableFeaturesActive1")
                Else
                    MsgString += vbCrLf & String.Format(cLanguageManager.getRMValue("ThisAddin_LicenseStartupDisableFeaturesActive1_Plural"), My.Settings.LicenseEnableLicenseFeaturesMaxDays)
                End If
                If My.Settings.LicenseEnableLicenseFeaturesIntervallInMinutes = 1 Then
                    MsgString += vbCrLf & cLanguageManager.getRMValue("ThisAddin_LicenseStartupDisableFeaturesActive2")
                Else
                    MsgString += vbCrLf & String.Format(cLanguageManager.getRMValue("ThisAddin_LicenseStartupDisableFeaturesActive2_Plural"), My.Settings.LicenseEnableLicenseFeaturesIntervallInMinutes)
                End If
            Else
                If My.Settings.LicenseEnableLicenseFeaturesMaxDays = 1 Then
                    MsgString += vbCrLf & cLanguageManager.getRMValue("ThisAddin_LicenseStartupDisableFeaturesNotice")
                Else
                    MsgString += vbCrLf & String.Format(cLanguageManager.getRMValue("ThisAddin_LicenseStartupDisableFeaturesNotice_Plural"), My.Settings.LicenseEnableLicenseFeaturesMaxDays)
                End If
            End If
            ' Only OK raises OpenLicenseFormRequested; Cancel just closes the message.
            If MsgBox(MsgString, vbOKCancel, cLanguageManager.getRMValue("MsgBox_Title")) = vbOK Then
                RaiseEvent OpenLicenseFormRequested()
            End If
        End If
    End Sub

    Friend Shared Sub StartLicenseTimer()
        cDebug.Debug("cLicenseManager.StartLicenseTimer")
        LicenseTimer = New Timers.Timer
        ' The setting is in minutes. For example, 5 becomes 5 × 60 × 1000 = 300000 ms.
        LicenseTimer.Interval = My.Settings.LicenseEnableLicenseFeaturesIntervallInMinutes * 60 * 1000
        ' The timer is created and wired here but not started; disableLicenseFeaturesInRibbon
        ' calls Start on it.
        AddHandler LicenseTimer.Elapsed, AddressOf ElapsedLicenseTimer
    End Sub

    Private Shared Sub ElapsedLicenseTimer()
        cDebug.Debug("cLicenseManager.ElapsedLicenseTimer")
        ' Reloads the ribbon only when the features are off, so repeated calls cause no extra
        ' reloads. It relies on mRibbon having been set by CheckLicenseOnStartup.
        If Not mRibbon.enableLicenseFeatures Then
            mRibbon.enableLicenseFeatures = True
            mRibbon.Reload()
        End If
    End Sub

    'license checked successfully
    Friend Shared Sub DisableLicenseTimer()
        cDebug.Debug("cLicenseManager.DisableLicenseTimer")
        If Not LicenseTimer Is Nothing Then
            LicenseTimer.Stop()
            LicenseTimer.Dispose()
            LicenseTimer = Nothing
        End If
        ' Called directly so the features come back at once after a valid key, without waiting for
        ' an interval.
        ElapsedLicenseTimer()
    End Sub

    'start timer for every license feature click
    Friend Shared Sub disableLicenseFeaturesInRibbon()
        ' This acts only when the evaluation is overdue and a license timer exists. Stop followed
        ' by Start restarts the full interval, so each license feature click keeps the features
        ' disabled for another whole interval.
        If LicenseOverdue() Then
            If Not LicenseTimer Is Nothing Then
                cDebug.Debug("cLicenseManager.disableLicenseFeatures")
                LicenseTimer.Stop()
                LicenseTimer.Start()
                mRibbon.enableLicenseFeatures = False
                mRibbon.Reload()
            End If
        End If
    End Sub

End Class
