' Stand-in for the maker's DorreLio tag-data scheme (NorthernApex.DorreLio.Core.DorreLio128),
' which no registry serves: decodes the 128-bit EPC of a DorreLio tag.
'
' The converters take 36 hex digits: a 4-digit PC word (e.g. "4000") and then the 32-digit EPC.
' Layout by hex-digit position within the 32 EPC digits:
'    0-1   header "D7", marks the DorreLio128 scheme
'    2     FilterValue (0-15)
'    3     TagType (1 Pump, 2 Fan, 3 Vacuum, 15 Unknown; other values allowed)
'    4-11  job number, 32-bit unsigned; JobNbr is its decimal text (000003E9 -> "1001")
'    12-15 AssemblyPrefix, 16-bit (0064 -> 100)
'    16-17 assembly suffix letter, ASCII (41 -> "A")
'    18-19 assembly suffix number, 8-bit (03 -> 3); AssemblySuffix = letter & number ("A3")
'    20-23 Component, 16-bit
'    24-25 HeightIN, 26-27 Height32nd, 28-29 WidthIN, 30-31 Width32nd, 8-bit each
' Example: "4000" & "D701000003E900644103000118080C00" -> filter 0, type 1, job "1001",
' prefix 100, suffix "A3", component 1, height 24 in 8/32, width 12 in 0/32.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports NorthernApex.RFID.EPCGlobal

Namespace NorthernApex.DorreLio.Core

    Public Class DorreLio128

        Friend Const HEADER As String = "D7"

        Private Shared ReadOnly mWellFormed As New Regex("^[0-9A-Fa-f]{36}\z")
        Friend Shared ReadOnly RegisteredHeaders As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property FilterValue As Short
        Public ReadOnly Property TagType As Short
        Public ReadOnly Property JobNbr As String
        Public ReadOnly Property AssemblyPrefix As Integer
        Public ReadOnly Property AssemblySuffix As String
        Public ReadOnly Property Component As Integer
        Public ReadOnly Property HeightIN As Integer
        Public ReadOnly Property Height32nd As Integer
        Public ReadOnly Property WidthIN As Integer
        Public ReadOnly Property Width32nd As Integer

        Private Sub New(epc As String)
            FilterValue = CShort(Field(epc, 2, 1))
            TagType = CShort(Field(epc, 3, 1))
            JobNbr = Field(epc, 4, 8).ToString(CultureInfo.InvariantCulture)
            AssemblyPrefix = CInt(Field(epc, 12, 4))
            AssemblySuffix = ChrW(CInt(Field(epc, 16, 2))) & Field(epc, 18, 2).ToString(CultureInfo.InvariantCulture)
            Component = CInt(Field(epc, 20, 4))
            HeightIN = CInt(Field(epc, 24, 2))
            Height32nd = CInt(Field(epc, 26, 2))
            WidthIN = CInt(Field(epc, 28, 2))
            Width32nd = CInt(Field(epc, 30, 2))
        End Sub

        ''' <summary>The decoded fields, or Nothing for malformed hex or a header not registered for this scheme.</summary>
        Public Shared Function TryConvertTagHexToDorreLio128(fullHex As String) As DorreLio128
            Dim epc As String = EpcDigits(fullHex)
            If epc Is Nothing Then Return Nothing
            Dim head As String = epc.Substring(0, 2)
            If Not String.Equals(head, HEADER, StringComparison.OrdinalIgnoreCase) Then Return Nothing
            SyncLock RegisteredHeaders
                If Not RegisteredHeaders.Contains(head) Then Return Nothing
            End SyncLock
            Return New DorreLio128(epc)
        End Function

        ''' <summary>The EPC of a well-formed 36-hex-digit read, or Nothing.</summary>
        Public Shared Function TryConvertTagHexToEPCEncoding(fullHex As String) As EPCEncoding
            Dim epc As String = EpcDigits(fullHex)
            Return If(epc Is Nothing, Nothing, New EPCEncoding(epc))
        End Function

        ' The 32 EPC digits after the PC word, or Nothing when fullHex is not 36 hex digits.
        Private Shared Function EpcDigits(fullHex As String) As String
            If fullHex Is Nothing OrElse Not mWellFormed.IsMatch(fullHex) Then Return Nothing
            Return fullHex.Substring(4).ToUpperInvariant()
        End Function

        Private Shared Function Field(epc As String, start As Integer, length As Integer) As UInteger
            Return UInteger.Parse(epc.Substring(start, length), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture)
        End Function

    End Class

    Public NotInheritable Class DorreLio128Factory

        Private Sub New()
        End Sub

        ''' <summary>Registers the DorreLio128 header so the converters know the scheme; registering twice is harmless.</summary>
        Public Shared Sub Register()
            SyncLock DorreLio128.RegisteredHeaders
                DorreLio128.RegisteredHeaders.Add(DorreLio128.HEADER)
            End SyncLock
        End Sub

    End Class

End Namespace
