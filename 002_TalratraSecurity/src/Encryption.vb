Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class Encryption

    Public Shared Function Encrypt(ByVal plainText As String, ByVal key() As Byte, ByVal iv() As Byte) As Byte()

        ' Declare the streams used
        ' to encrypt to an in memory
        ' array of bytes.
        Dim msEncrypt As MemoryStream
        Dim csEncrypt As CryptoStream

        ' Declare the TripleDESCryptoServiceProvider used
        ' to encrypt the data.
        Dim tdsProvider As TripleDESCryptoServiceProvider

        ' Declare the ICryptoTransform used
        ' to encrypt the data.
        Dim cryptoTransform As ICryptoTransform

        Dim EncodedText() As Byte
        Dim EncryptedData() As Byte

        ' Create a UTF8Encoding object used to translate the string
        ' into a byte array.
        Dim utfEncoder As New System.Text.UTF8Encoding

        ' Translate the string into a byte array.
        EncodedText = utfEncoder.GetBytes(plainText)

        ' Create a TripleDESCryptoServiceProvider object 
        ' to perform the encryption/decryption.
        tdsProvider = New TripleDESCryptoServiceProvider

        ' Create an ICryptoTransform that can be used to encrypt our data.
        cryptoTransform = tdsProvider.CreateEncryptor(key, iv)

        ' Instantiate a new MemoryStream object to contain the encrypted bytes.
        msEncrypt = New MemoryStream

        ' Instantiate a new encryptor from our memorystream and transform objects.
        csEncrypt = New CryptoStream(msEncrypt, cryptoTransform, CryptoStreamMode.Write)

        ' Write the encoded Byte value to the CryptoStream.
        csEncrypt.Write(EncodedText, 0, EncodedText.Length)

        ' Flush the final block of data
        csEncrypt.FlushFinalBlock()

        ' Set the position of the output stream to zero.
        msEncrypt.Position = 0

        ReDim EncryptedData(msEncrypt.Length - 1)

        ' Read the entire array of crypto'd data
        ' from the memory stream.
        msEncrypt.Read(EncryptedData, 0, msEncrypt.Length)

        ' Release resources associated with the
        ' cryptostream object.
        csEncrypt.Close()

        ' Return the encrypted array of bytes.
        Return EncryptedData

    End Function

    Public Shared Function Decrypt(ByVal inputInBytes() As Byte, ByVal key() As Byte, ByVal iv() As Byte) As String

        ' Create a variable to contain the resulting decrypted data.
        Dim ResultString As String = ""

        ' Verify that we have actually have been given data to decrypt.
        If Not (inputInBytes Is Nothing) Then

            ' Declare our MemoryStream object used as the wrapper
            ' for our decrypted data.
            Dim msDecrypt As MemoryStream

            ' Declare our CryptoStream object used to 
            ' actually decrypt our data.
            Dim csDecrypt As CryptoStream

            ' Declare the TripleDESCryptoServiceProvider used
            ' to decrypt the data.
            Dim tdsProvider As TripleDESCryptoServiceProvider

            ' Declare the ICryptoTransform used
            ' to decrypt the data.
            Dim cryptoTransform As ICryptoTransform

            ' Declare our UTF8Encoding object
            Dim encodingObj As System.Text.UTF8Encoding

            ' Declare our byte array to hold the decrypted data.
            Dim decryptedData() As Byte

            ' Create a UTF8Encoding object.
            encodingObj = New System.Text.UTF8Encoding

            ' Instantiate a new TripleDESCryptoServiceProvider object
            tdsProvider = New TripleDESCryptoServiceProvider

            ' Create an ICryptoTransform that can be used to decrypt our data.
            cryptoTransform = tdsProvider.CreateDecryptor(key, iv)

            ' Instantiate the wrapper MemoryStream object.
            msDecrypt = New MemoryStream()

            ' Instantiate our CryptoStream object used for the actual decryption.
            csDecrypt = New CryptoStream(msDecrypt, cryptoTransform, CryptoStreamMode.Write)

            ' Write the recieved bytes into the CryptoStream for decryption.
            csDecrypt.Write(inputInBytes, 0, inputInBytes.Length)

            ' Flush the final block of data
            csDecrypt.FlushFinalBlock()

            ' Set the MemoryStream's position to 0.
            msDecrypt.Position = 0

            ReDim decryptedData(msDecrypt.Length - 1)

            ' Read the entire array of decrypted data
            ' from the memory stream.
            msDecrypt.Read(decryptedData, 0, msDecrypt.Length)

            ' Release the resources associated with the CryptoStream object.
            csDecrypt.Close()

            ' Instantiate a new UTF8Encoding object
            encodingObj = New UTF8Encoding()

            ' Build the return string from the decrypted array of data.
            ResultString = encodingObj.GetString(decryptedData)

        End If

        ' Return the decrypted data.
        Return ResultString

    End Function


    Public Shared Function HexStrToByte(ByVal Input As String) As Byte()
        ' Length must be even
        Dim bArray As Byte() = Nothing, ni As Integer
        ni = Input.Length \ 2
        If ni > 0 Then
            ReDim bArray(ni - 1)
            For i As Integer = 0 To ni - 1
                bArray(i) = Byte.Parse(Mid(Input, i * 2 + 1, 2), System.Globalization.NumberStyles.HexNumber)
            Next
        End If
        Return bArray
    End Function

    Public Shared Function ByteToHexStr(ByVal Input As Byte()) As String

        Dim sHexStr As String = ""

        For lLoop As Integer = 0 To Input.GetLength(0) - 1

            If Hex(Input(lLoop)).Length = 1 Then
                sHexStr = sHexStr + "0" + Hex(Input(lLoop))
            Else
                sHexStr = sHexStr + Hex(Input(lLoop))
            End If
        Next

        Return sHexStr

    End Function

End Class
