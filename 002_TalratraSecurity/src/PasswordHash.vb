Imports System.Text
Imports System.Security.Cryptography

Public Class PasswordHash

    ' These constants may be changed without breaking existing hashes.
    Public Shared Property SALT_BYTE_SIZE As Integer = 24
    Public Shared Property HASH_BYTE_SIZE As Integer = 24
    Public Shared Property PBKDF2_ITERATIONS As Integer = 1000

    ' These constants define the encoding and may not be changed.
    Private Const ITERATION_INDEX As Integer = 0
    Private Const SALT_INDEX As Integer = 1
    Private Const PBKDF2_INDEX As Integer = 2

    ''' <summary>
    ''' Creates a salted PBKDF2 hash of the password.
    ''' </summary>
    ''' <param name="password">The password to hash.</param>
    ''' <returns>The hash of the password.</returns>
    Public Shared Function CreateHash(ByVal Password As String)


        ' Generate a random salt
        Dim csprng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()
        Dim Salt As Byte() = New Byte(SALT_BYTE_SIZE) {}
        csprng.GetBytes(Salt)

        ' Hash the password and encode the parameters
        Dim Hash As Byte() = PBKDF2(Password, Salt, PBKDF2_ITERATIONS, HASH_BYTE_SIZE)
        Return (PBKDF2_ITERATIONS & ":" & Convert.ToBase64String(Salt) & ":" & Convert.ToBase64String(Hash))
    End Function

    Public Shared Function CreateTestHash(ByVal Password As String, ByVal CorrectHash As String) As String

        Dim PBKDF2_ITERATIONS As Integer
        Dim HASH_BYTE_SIZE As Integer
        Dim params() As String = CorrectHash.Split(":")

        PBKDF2_ITERATIONS = Integer.Parse(params(ITERATION_INDEX))
        Dim Salt As Byte() = Convert.FromBase64String(params(SALT_INDEX))
        Dim Hash As Byte() = Convert.FromBase64String(params(PBKDF2_INDEX))

        HASH_BYTE_SIZE = Hash.Length

        Dim testHash As Byte() = PBKDF2(Password, Salt, PBKDF2_ITERATIONS, HASH_BYTE_SIZE)

        Return (PBKDF2_ITERATIONS & ":" & Convert.ToBase64String(Salt) & ":" & Convert.ToBase64String(testHash))
    End Function


    ''' <summary>
    ''' Validates a password given a hash of the correct one.
    ''' </summary>
    ''' <param name="password">The password to check.</param>
    ''' <param name="correctHash">A hash of the correct password.</param>
    ''' <returns>True if the password is correct. False otherwise.</returns>
    Public Shared Function ValidatePassword(ByVal Password As String, ByVal CorrectHash As String) As Boolean

        ' Extract the parameters from the hash
        Dim PBKDF2_ITERATIONS As Integer
        Dim HASH_BYTE_SIZE As Integer
        Dim params() As String = CorrectHash.Split(":")
        ' A stored value that is no such hash (e.g. the settings' placeholder) matches no password.
        If params.Length <> 3 Then Return False

        PBKDF2_ITERATIONS = Integer.Parse(params(ITERATION_INDEX))
        Dim Salt As Byte() = Convert.FromBase64String(params(SALT_INDEX))
        Dim Hash As Byte() = Convert.FromBase64String(params(PBKDF2_INDEX))

        HASH_BYTE_SIZE = Hash.Length

        Dim testHash As Byte() = PBKDF2(Password, Salt, PBKDF2_ITERATIONS, HASH_BYTE_SIZE)

        Return Hash.SequenceEqual(testHash)

    End Function

    Private Shared Function PBKDF2(ByVal Password As String, ByVal Salt As Byte(), ByVal Iterations As Integer, ByVal OutputLength As Integer) As Byte()

        Dim deriveBytes As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(Password, Salt)
        deriveBytes.IterationCount = Iterations
        Return deriveBytes.GetBytes(OutputLength)
    End Function

End Class
