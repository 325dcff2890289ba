''' <summary>
''' Shows the licence key stored in user settings and lets the user replace, remove or buy one.
''' </summary>
Public Class LicenseForm

    Private _lc As New LicenseKey

    Private Sub LicenseForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.ResourcesIconFiles.ClipboardChecked
        Me.Text = cLanguageManager.getRMValue("License_LicenseFormTitle")
        LabelCurrentLicense.Text = cLanguageManager.getRMValue("License_LabelCurrentLicense")
        LabelProductID.Text = cLanguageManager.getRMValue("License_ProductID")
        LabelSerialNo.Text = cLanguageManager.getRMValue("License_SerialNo")
        ButtonEnterNewLicense.Text = cLanguageManager.getRMValue("License_ButtonEnterNewLicense")
        ButtonGetALicense.Text = cLanguageManager.getRMValue("License_ButtonGetALicense")
        ButtonRemoveLicense.Text = cLanguageManager.getRMValue("License_ButtonRemoveLicense")
        ButtonSave.Text = cLanguageManager.getRMValue("License_ButtonSave")
        ' The form must see keys before its controls do, or Escape would not reach
        ' LicenseForm_KeyDown while a button has focus.
        Me.KeyPreview = True

        _lc.KeyCode = My.Settings.CurrentLicenseKey
        updateKeyInfo()

    End Sub
    Private Sub LicenseForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Escape closes as OK without saving, which is enough because entering or removing a
            ' key has already saved it.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Shared Function LicenseValid(l As LicenseKey) As Boolean
        ' A key counts as valid only if both ProductID and SerialNo are nonzero.
        If l.ProductID <> 0 And l.SerialNo <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub updateKeyInfo()
        If LicenseValid(_lc) Then
            ' The test key still counts as valid and only gets a different caption.
            LabelLicenseKey.Text = IIf(_lc.ProductID = My.Settings.LicenseTestProductID And _
                                       _lc.SerialNo = My.Settings.LicenseTestSerialNo, _
                                       cLanguageManager.getRMValue("License_UnlimitedTestVersion"), _
                                       cLanguageManager.getRMValue("License_LicenseKeyValid"))
            LabelProductID.Text = cLanguageManager.getRMValue("License_ProductID") & " " & _lc.ProductID
            LabelSerialNo.Text = cLanguageManager.getRMValue("License_SerialNo") & " " & _lc.SerialNo
            ButtonGetALicense.Enabled = False
            ButtonRemoveLicense.Enabled = True
        Else
            LabelLicenseKey.Text = cLanguageManager.getRMValue("License_LicenseKeyNotValid")
            LabelProductID.Text = cLanguageManager.getRMValue("License_ProductID") & " " & cLanguageManager.getRMValue("License_NotValid")
            LabelSerialNo.Text = cLanguageManager.getRMValue("License_SerialNo") & " " & cLanguageManager.getRMValue("License_NotValid")
            ButtonGetALicense.Enabled = True
            ButtonRemoveLicense.Enabled = False
        End If
    End Sub

    Private Sub ButtonEnterNewLicense_Click(sender As Object, e As EventArgs) Handles ButtonEnterNewLicense.Click
        Dim l As New LicenseKey
        Dim result As String
        ' Repeats until the key is valid, the input is empty (InputBox returns empty on Cancel),
        ' or the user answers No to retrying.
        Do
            result = InputBox(cLanguageManager.getRMValue("License_PleaseEnterKey"), cLanguageManager.getRMValue("License_MsgBoxTitleEnterKey"))
            l.KeyCode = result
            If Not LicenseValid(l) And result <> String.Empty Then
                If MsgBox(cLanguageManager.getRMValue("License_KeyNotValid"), MsgBoxStyle.YesNo, cLanguageManager.getRMValue("License_MsgBoxTitleEnterKey")) = MsgBoxResult.No Then
                    result = String.Empty
                End If
            End If
        Loop Until LicenseValid(l) Or result = String.Empty
        ' An empty result keeps the previous key untouched.
        If result <> String.Empty Then
            _lc.KeyCode = result
            updateKeyInfo()
            My.Settings.CurrentLicenseKey = _lc.KeyCode
            My.Settings.Save()
        End If
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' Also runs on Enter, since this button is the AcceptButton.
        My.Settings.CurrentLicenseKey = _lc.KeyCode
        My.Settings.Save()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ButtonRemoveLicense_Click(sender As Object, e As EventArgs) Handles ButtonRemoveLicense.Click
        If MsgBox(cLanguageManager.getRMValue("Options_License_ReallyRemoveKey"), MsgBoxStyle.YesNo, cLanguageManager.getRMValue("Options_License_MsgBoxTitleEnterKey")) = MsgBoxResult.Yes Then
            ' The key is replaced with this resource text instead of being cleared, and that text
            ' is saved as the key.
            _lc.KeyCode = cLanguageManager.getRMValue("License_RemovedKey")
            updateKeyInfo()
            My.Settings.CurrentLicenseKey = _lc.KeyCode
            My.Settings.Save()
        End If
    End Sub

    Private Sub ButtonGetALicense_Click(sender As Object, e As EventArgs) Handles ButtonGetALicense.Click
        System.Diagnostics.Process.Start(cLanguageManager.getRMValue("License_LinkToLicenseShop"))
    End Sub
End Class
