' Stand-in for the maker's licence check (NorthernApex.DorreLio.Logic.CodeProtect), which no
' registry serves. The licence it checks cannot be had, so HasAccess ALWAYS returns False,
' whatever it is given: there is no key, bypass or setting that changes that.
Namespace NorthernApex.DorreLio.Logic

    Public Enum Key
        ENCRYPT
        DECRYPT
    End Enum

    Public NotInheritable Class CodeProtect

        Private Sub New()
        End Sub

        Public Shared Sub Start(k As Key)
        End Sub

        Public Shared Sub Reset()
        End Sub

        ''' <summary>Always False: no licence is available to this stand-in.</summary>
        Public Shared Function HasAccess(keyCode As String, encryptionKey As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
