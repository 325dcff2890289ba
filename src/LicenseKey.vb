Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reads a licence key of the form product-serial-signature: the product ID and the serial number
''' in decimal digits, then the maker's RSA signature (SHA-256, Base64) over "product-serial".
''' Only the maker's private key can sign, so this class can check a key but not make one.
''' Setting KeyCode decodes the key; ProductID and SerialNo stay 0 unless the signature fits.
''' </summary>
Public Class LicenseKey

    Private Const mPublicKey As String = "<RSAKeyValue><Modulus>0wWlII97tRstrIpT7YSvf8e2FH7e3PqKdv3Hs6UFFqtqHjeEeUONA+Tfr2OjZZE+1uq0V7+ydBTADqInzOm0zKIF+cVOGQRmsNqyQZDtkbh8eqUN1emDQoALi/3x1CEqOSl+Ov6zSctkoEAsniMAfJFv/8ijswoAd4h6V55VNyk=</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"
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
    ''' A product or serial of 0, a part that is not a number, or a signature that does not fit
    ''' leaves the key not valid.
    ''' </summary>
    Private Sub Decode()
        mProductID = 0
        mSerialNo = 0
        Dim parts() As String = mKeyCode.Replace(" ", "").Split(New Char() {"-"c}, 3)
        Dim product, serial As Integer
        If parts.Length <> 3 OrElse Not Integer.TryParse(parts(0), product) OrElse Not Integer.TryParse(parts(1), serial) OrElse product <= 0 OrElse serial <= 0 Then
            cDebug.Debug("LicenseKey.Decode: not a key")
            Return
        End If

        Try
            Using rsa As New RSACryptoServiceProvider
                rsa.FromXmlString(mPublicKey)
                If Not rsa.VerifyData(Encoding.ASCII.GetBytes(product & "-" & serial), "SHA256", Convert.FromBase64String(parts(2))) Then
                    cDebug.Debug("LicenseKey.Decode: signature does not fit")
                    Return
                End If
            End Using
        Catch ex As Exception
            cDebug.Debug("LicenseKey.Decode: Err = " & ex.Message)
            Return
        End Try

        mProductID = product
        mSerialNo = serial
    End Sub

End Class
