Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Messaging
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic.ControlChars
Public Class clsEncryption

    Public Class SimpleHash
        Public Shared Function ComputeHash( _
     ByVal plainText As String, _
     ByVal hashAlgorithm As String, _
     ByVal saltBytes() As Byte) As String
            If saltBytes Is Nothing Then
                Dim minSaltSize As Integer = 4
                Dim maxSaltSize As Integer = 8

                Dim rnbValue As New Random

                ' Allocate a byte array, which will hold the salt.
                Dim saltLenght As Integer = rnbValue.Next(minSaltSize, maxSaltSize)
                saltBytes = New Byte(saltLenght - 1) {}

                Dim rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()
                rng.GetNonZeroBytes(saltBytes)
            End If
            Dim plainTextBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(plainText)

            Dim plainTextWithSaltBytes(plainTextBytes.Length + saltBytes.Length - 1) As Byte

            For i As Integer = 0 To plainTextBytes.Length - 1
                plainTextWithSaltBytes(i) = plainTextBytes(i)
            Next

            For i As Integer = 0 To saltBytes.Length - 1
                plainTextWithSaltBytes(plainTextBytes.Length + i) = saltBytes(i)
            Next
            ' Business that de the cryptography message digets
            If hashAlgorithm Is Nothing Then
                hashAlgorithm = ""
            End If

            Dim hash As HashAlgorithm
            Select Case hashAlgorithm.ToUpper
                Case "SHA1"
                    hash = New SHA1Managed
                Case "SHA256"
                    hash = New SHA256Managed
                Case "SHA384"
                    hash = New SHA384Managed
                Case "SHA512"
                    hash = New SHA512Managed
                Case Else
                    hash = New MD5CryptoServiceProvider()
            End Select
            Dim hashBytes() As Byte = hash.ComputeHash(plainTextWithSaltBytes)

            ' Arrange Matrix
            Dim hashWithSalt(hashBytes.Length + saltBytes.Length - 1) As Byte

            For i As Integer = 0 To hashBytes.Length - 1
                hashWithSalt(i) = hashBytes(i)
            Next
            For i As Integer = 0 To saltBytes.Length - 1
                hashWithSalt(hashBytes.Length + i) = saltBytes(i)
            Next
            ' Convert result into string
            Dim hashValue As String = Convert.ToBase64String(hashWithSalt)

            ' Return the result.
            Return hashValue

        End Function

        Public Shared Function VerifyHash( _
         ByVal plainText As String, _
         ByVal hashAlgorithm As String, _
         ByVal hashValue As String) As Boolean

            ' Convert base64-encoded hash value into a byte array.
            Dim hashWithSaltBytes() As Byte = Convert.FromBase64String(hashValue)

            ' We must know size of hash (without salt).
            Dim hashSizeInBits As Integer
            Dim hashSizeInBytes As Integer

            ' Size of hash is based on the specified algorithm.
            If hashAlgorithm Is Nothing Then
                hashAlgorithm = ""
            End If
            Select Case hashAlgorithm.ToUpper()
                Case "SHA1"
                    hashSizeInBits = 160
                Case "SHA256"
                    hashSizeInBits = 256
                Case "SHA384"
                    hashSizeInBits = 384
                Case "SHA512"
                    hashSizeInBits = 512
                Case Else
                    hashSizeInBits = 128
            End Select

            hashSizeInBytes = hashSizeInBits / 8

            ' Make sure that the specified hash value is long enough.
            If hashWithSaltBytes.Length < hashSizeInBytes Then
                Return False
            End If

            ' Allocate array to hold original salt bytes retrieved from hash.
            Dim saltBytes(hashWithSaltBytes.Length - hashSizeInBytes - 1) As Byte

            ' Copy salt from the end of the hash to the new array.
            For i As Integer = 0 To saltBytes.Length - 1
                saltBytes(i) = hashWithSaltBytes(hashSizeInBytes + i)
            Next

            ' Compute a new hash string.
            Dim expectedHashString As String = ComputeHash(plainText, _
                                                           hashAlgorithm, _
                                                           saltBytes)

            ' If the computed hash matches the specified hash,
            ' the plain text value must be correct.
            Return (hashValue = expectedHashString)
        End Function

    End Class
End Class
