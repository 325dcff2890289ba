<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonEnterNewLicense = New System.Windows.Forms.Button()
        Me.ButtonRemoveLicense = New System.Windows.Forms.Button()
        Me.ButtonGetALicense = New System.Windows.Forms.Button()
        Me.LabelCurrentLicense = New System.Windows.Forms.Label()
        Me.LabelLicenseKey = New System.Windows.Forms.Label()
        Me.LabelProductID = New System.Windows.Forms.Label()
        Me.LabelSerialNo = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ButtonEnterNewLicense
        '
        Me.ButtonEnterNewLicense.Location = New System.Drawing.Point(12, 106)
        Me.ButtonEnterNewLicense.Name = "ButtonEnterNewLicense"
        Me.ButtonEnterNewLicense.Size = New System.Drawing.Size(380, 34)
        Me.ButtonEnterNewLicense.TabIndex = 0
        Me.ButtonEnterNewLicense.Text = "Enter new License Key"
        Me.ButtonEnterNewLicense.UseVisualStyleBackColor = True
        '
        'ButtonRemoveLicense
        '
        Me.ButtonRemoveLicense.Location = New System.Drawing.Point(141, 146)
        Me.ButtonRemoveLicense.Name = "ButtonRemoveLicense"
        Me.ButtonRemoveLicense.Size = New System.Drawing.Size(123, 34)
        Me.ButtonRemoveLicense.TabIndex = 1
        Me.ButtonRemoveLicense.Text = "Remove License Key"
        Me.ButtonRemoveLicense.UseVisualStyleBackColor = True
        '
        'ButtonGetALicense
        '
        Me.ButtonGetALicense.Location = New System.Drawing.Point(12, 146)
        Me.ButtonGetALicense.Name = "ButtonGetALicense"
        Me.ButtonGetALicense.Size = New System.Drawing.Size(123, 34)
        Me.ButtonGetALicense.TabIndex = 2
        Me.ButtonGetALicense.Text = "Get a License Key"
        Me.ButtonGetALicense.UseVisualStyleBackColor = True
        '
        'LabelCurrentLicense
        '
        Me.LabelCurrentLicense.AutoSize = True
        Me.LabelCurrentLicense.Location = New System.Drawing.Point(13, 13)
        Me.LabelCurrentLicense.Name = "LabelCurrentLicense"
        Me.LabelCurrentLicense.Size = New System.Drawing.Size(105, 13)
        Me.LabelCurrentLicense.TabIndex = 3
        Me.LabelCurrentLicense.Text = "Current License Key:"
        '
        'LabelLicenseKey
        '
        Me.LabelLicenseKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicenseKey.Location = New System.Drawing.Point(16, 30)
        Me.LabelLicenseKey.Name = "LabelLicenseKey"
        Me.LabelLicenseKey.Size = New System.Drawing.Size(376, 33)
        Me.LabelLicenseKey.TabIndex = 4
        Me.LabelLicenseKey.Text = "LabelCurrentLicenseKey"
        Me.LabelLicenseKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelProductID
        '
        Me.LabelProductID.AutoSize = True
        Me.LabelProductID.Location = New System.Drawing.Point(12, 74)
        Me.LabelProductID.Name = "LabelProductID"
        Me.LabelProductID.Size = New System.Drawing.Size(61, 13)
        Me.LabelProductID.TabIndex = 5
        Me.LabelProductID.Text = "Product ID:"
        '
        'LabelSerialNo
        '
        Me.LabelSerialNo.AutoSize = True
        Me.LabelSerialNo.Location = New System.Drawing.Point(175, 74)
        Me.LabelSerialNo.Name = "LabelSerialNo"
        Me.LabelSerialNo.Size = New System.Drawing.Size(56, 13)
        Me.LabelSerialNo.TabIndex = 6
        Me.LabelSerialNo.Text = "Serial No.:"
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(268, 146)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(124, 34)
        Me.ButtonSave.TabIndex = 8
        Me.ButtonSave.Text = "Close"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'LicenseForm
        '
        Me.AcceptButton = Me.ButtonSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 192)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.LabelSerialNo)
        Me.Controls.Add(Me.LabelProductID)
        Me.Controls.Add(Me.LabelLicenseKey)
        Me.Controls.Add(Me.LabelCurrentLicense)
        Me.Controls.Add(Me.ButtonGetALicense)
        Me.Controls.Add(Me.ButtonRemoveLicense)
        Me.Controls.Add(Me.ButtonEnterNewLicense)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonEnterNewLicense As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveLicense As System.Windows.Forms.Button
    Friend WithEvents ButtonGetALicense As System.Windows.Forms.Button
    Friend WithEvents LabelCurrentLicense As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseKey As System.Windows.Forms.Label
    Friend WithEvents LabelProductID As System.Windows.Forms.Label
    Friend WithEvents LabelSerialNo As System.Windows.Forms.Label
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
End Class
