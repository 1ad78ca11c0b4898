' Stand-in for the maker's EPC Global tag type (NorthernApex.RFID.EPCGlobal), which no registry
' serves: a 128-bit EPC held as 32 upper-case hex digits.
Namespace NorthernApex.RFID.EPCGlobal

    Public Class EPCEncoding

        ''' <summary>The protocol-control word of a 128-bit EPC, put in front by GetHexStringFull.</summary>
        Public Const PC_WORD_128 As String = "4000"

        Private ReadOnly mHex As String

        Public Sub New(epcHex As String)
            mHex = epcHex.ToUpperInvariant()
        End Sub

        Public Function GetHexString() As String
            Return mHex
        End Function

        Public Function GetHexStringFull() As String
            Return PC_WORD_128 & mHex
        End Function

    End Class

End Namespace
