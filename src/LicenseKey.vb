Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reads a licence key of the form PPPP-SSSSSSSS-CCCCCCCC, written in hexadecimal digits: the
''' product ID, the serial number and a check value over both. Case, dashes and spaces do not
''' matter. Setting KeyCode decodes the key; ProductID and SerialNo stay 0 unless the check value
''' fits. This class only reads keys.
''' </summary>
Public Class LicenseKey

    Private Const mCheckPrefix As String = "Folders_V1 licence "
    Private mKeyCode As String = ""
    Private mProductID As Integer = 0
    Private mSerialNo As Integer = 0

    ''' <summary>
    ''' Returns the text as it was set, so a key that is not valid is kept as typed. Nothing is
    ''' kept as an empty string.
    ''' </summary>
    Public Property KeyCode() As String
        Get
            Return mKeyCode
        End Get
        Set(ByVal value As String)
            mKeyCode = If(value, "")
            Decode()
        End Set
    End Property

    ''' <summary>
    ''' 0 while the key is not valid.
    ''' </summary>
    Public ReadOnly Property ProductID() As Integer
        Get
            Return mProductID
        End Get
    End Property

    ''' <summary>
    ''' 0 while the key is not valid.
    ''' </summary>
    Public ReadOnly Property SerialNo() As Integer
        Get
            Return mSerialNo
        End Get
    End Property

    ''' <summary>
    ''' 20 hex digits: 4 for the product, 8 for the serial number (at most 7FFFFFFF) and 8 for the
    ''' first 4 bytes of SHA1 over the prefix and both numbers. A product or serial of 0 is not
    ''' valid.
    ''' </summary>
    Private Sub Decode()
        mProductID = 0
        mSerialNo = 0
        Dim digits As String = mKeyCode.Replace("-", "").Replace(" ", "").ToUpperInvariant()
        If digits.Length <> 20 Then
            cDebug.Debug("LicenseKey.Decode: wrong length")
            Return
        End If
        For Each c As Char In digits
            If "0123456789ABCDEF".IndexOf(c) < 0 Then
                cDebug.Debug("LicenseKey.Decode: not a hex digit")
                Return
            End If
        Next

        Dim product As Integer = Convert.ToInt32(digits.Substring(0, 4), 16)
        Dim serial As Long = Convert.ToInt64(digits.Substring(4, 8), 16)
        If product = 0 Or serial = 0 Or serial > Integer.MaxValue Then
            cDebug.Debug("LicenseKey.Decode: product or serial out of range")
            Return
        End If

        Dim sha1 As New SHA1CryptoServiceProvider
        Dim hash() As Byte = sha1.ComputeHash(Encoding.UTF8.GetBytes(mCheckPrefix & product & " " & serial))
        For i As Integer = 0 To 3
            If Convert.ToByte(digits.Substring(12 + i * 2, 2), 16) <> hash(i) Then
                cDebug.Debug("LicenseKey.Decode: check value does not fit")
                Return
            End If
        Next

        mProductID = product
        mSerialNo = CInt(serial)
    End Sub

End Class
