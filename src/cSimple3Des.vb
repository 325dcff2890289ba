Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public NotInheritable Class cSimple3Des
	Private TripleDes As New TripleDESCryptoServiceProvider

	''' <summary>
	''' SHA1 yields 20 bytes, and ReDim Preserve cuts or zero-pads them to length. A 24-byte key
	''' gets 4 zero bytes appended, and an 8-byte IV keeps the first 8 hash bytes.
	''' </summary>
	Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
		cDebug.Debug("cSimple3Des.TruncateHash: Start")
		Dim sha1 As New SHA1CryptoServiceProvider

		' Hash the key 
		Dim keyBytes() As Byte = _
			System.Text.Encoding.Unicode.GetBytes(key)
		Dim hash() As Byte = sha1.ComputeHash(keyBytes)

		' Truncate or pad the hash 
		ReDim Preserve hash(length - 1)
		Return hash
	End Function
	Sub New(ByVal key As String)
		cDebug.Debug("cSimple3Des.New: Start")
		' Initialize the crypto provider.
		TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
		' The IV does not depend on the key, so the same key and plaintext always give the same
		' ciphertext.
		TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
	End Sub

	Public Function EncryptData( _
	ByVal plaintext As String) As String

		' Convert the plaintext string to a byte array. 
		Try
			' Encrypt and decrypt must both use Unicode (UTF-16) bytes, or the round trip garbles
			' the text.
			Dim plaintextBytes() As Byte = _
				System.Text.Encoding.Unicode.GetBytes(plaintext)

			' Create the stream.
			Dim ms As New System.IO.MemoryStream
			' Create the encoder to write to the stream.
			Dim encStream As New CryptoStream(ms, _
				TripleDes.CreateEncryptor(), _
				System.Security.Cryptography.CryptoStreamMode.Write)

			' Use the crypto stream to write the byte array to the stream.
			encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
			' Writes the final padded block; without it the last block is missing from ms. "ab" is
			' 4 bytes, padded to 8, which is 12 Base64 characters.
			encStream.FlushFinalBlock()

			' Convert the encrypted stream to a printable string. 
			Return Convert.ToBase64String(ms.ToArray)
		Catch ex As Exception
			cDebug.Debug("cSimple3Des.EncryptData: Error encrypting Err= " & Err.Description)
			' Failure returns "", which callers cannot tell from an empty result.
			Return ""
		End Try
	End Function

	Public Function DecryptData( _
	ByVal encryptedtext As String) As String

		Try
			' Convert the encrypted text string to a byte array. 
			Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

			' Create the stream.
			Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream
			' Create the decoder to write to the stream.
			Dim decStream As New CryptoStream(ms, _
				TripleDes.CreateDecryptor(), _
				CryptoStreamMode.Write)

			' Use the crypto stream to write the byte array to the stream.
			decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
			' Strips the padding and usually throws on a wrong key or damaged text, which the
			' Catch turns into "".
			decStream.FlushFinalBlock()

			' Convert the plaintext stream to a string. 
			Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
		Catch ex As Exception
			cDebug.Debug("cSimple3Des.DecryptData: Error decrypting " & encryptedtext & " Err= " & Err.Description)
			Return ""
		End Try
	End Function

End Class
