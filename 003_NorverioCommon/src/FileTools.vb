Namespace Norverio.Common
    Public Class FileTools

        ''' <summary>
        ''' SHA-512 of the file's bytes as 128 upper-case hex digits, the form the add-ins compare
        ''' with their fixed values.
        ''' </summary>
        Public Shared Function FileHash(ByVal Path As String) As String
            Using lStream As IO.FileStream = IO.File.OpenRead(Path), lSha As New Security.Cryptography.SHA512Managed()
                Return BitConverter.ToString(lSha.ComputeHash(lStream)).Replace("-", "")
            End Using
        End Function

    End Class
End Namespace
