' Stand-in for the maker's utility library (NorthernApex.Utility.Security), which no registry
' serves: SHA-256 of a text's UTF-8 bytes, as 64 upper-case hex digits.
Imports System.Security.Cryptography
Imports System.Text

Namespace NorthernApex.Utility

    Public NotInheritable Class Security

        Private Sub New()
        End Sub

        Public Shared Function EncryptStringSHA256(text As String) As String
            Using sha As SHA256 = SHA256.Create()
                Dim hash() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes(If(text, "")))
                Return String.Concat(hash.Select(Function(b) b.ToString("X2")))
            End Using
        End Function

    End Class

End Namespace
