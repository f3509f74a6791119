' Working replacement of the maker's NorthernApex.Utility library: only the members the program calls.
Imports System.Security.Cryptography
Imports System.Text

Namespace NorthernApex.Utility

    Public Class Security

        ''' <summary>
        ''' The SHA-256 of the UTF-8 text as lower-case hex, as sha256sum prints it.
        ''' </summary>
        Public Shared Function EncryptStringSHA256(ByVal text As String) As String
            Using sha As SHA256 = SHA256.Create()
                Dim hash() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes(text))
                Return BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant()
            End Using
        End Function

    End Class

End Namespace
