Imports Westwind.Utilities.Configuration

''' <summary>
''' The program's settings, read from and written to the exe's .config, and the product data that
''' the licence check (CodeProtect.HasAccess) is given. No licence key is held here.
''' </summary>
Public NotInheritable Class App

    Public Shared Configuration As ApplicationConfiguration

    Public Shared ReadOnly Product As New ProductInfo

    Public Shared ReadOnly EncryptionKey As String = ""

    Shared Sub New()
        Configuration = New ApplicationConfiguration
        Configuration.Initialize(Nothing, Nothing, Nothing)
    End Sub

    Public Class ProductInfo
        Public ReadOnly KeyCode As String = ""
    End Class

End Class

''' <summary>
''' Every setting the forms read or write, with plain working defaults: the reader, IO device and
''' core server on this machine (the stand-ins' ports), and the Options password "dorrelio".
''' </summary>
Public Class ApplicationConfiguration
    Inherits AppConfiguration

    Public Property StationName As String = "Dock Door 1"
    Public Property CoreEndPointName As String = "127.0.0.1:5090"
    Public Property Impinj_Reader_Address As String = "127.0.0.1"
    Public Property G120IPAddress As String = "127.0.0.1"
    Public Property UserG120 As Boolean = True

    Public Property RFID_ReaderMode As String = "AutoSet"
    Public Property RFID_SearchMode As String = "Single_Target"
    Public Property RFID_Session As String = "Session 1"

    Public Property Ant1Enabled As Boolean = True
    Public Property Ant2Enabled As Boolean
    Public Property Ant3Enabled As Boolean
    Public Property Ant4Enabled As Boolean
    Public Property Ant5Enabled As Boolean
    Public Property Ant6Enabled As Boolean
    Public Property Ant7Enabled As Boolean
    Public Property Ant8Enabled As Boolean

    Public Property Ant1TxPower_dBm As Double = 30
    Public Property Ant2TxPower_dBm As Double = 30
    Public Property Ant3TxPower_dBm As Double = 30
    Public Property Ant4TxPower_dBm As Double = 30
    Public Property Ant5TxPower_dBm As Double = 30
    Public Property Ant6TxPower_dBm As Double = 30
    Public Property Ant7TxPower_dBm As Double = 30
    Public Property Ant8TxPower_dBm As Double = 30

    Public Property Ant1RxSens_dBm As Integer = -70
    Public Property Ant2RxSens_dBm As Integer = -70
    Public Property Ant3RxSens_dBm As Integer = -70
    Public Property Ant4RxSens_dBm As Integer = -70
    Public Property Ant5RxSens_dBm As Integer = -70
    Public Property Ant6RxSens_dBm As Integer = -70
    Public Property Ant7RxSens_dBm As Integer = -70
    Public Property Ant8RxSens_dBm As Integer = -70

    Public Property RescanResetTmr As Integer = 10
    Public Property RFID_ScanTime_Sec As Integer = 3
    Public Property RFID_DisableReadDelay As Double = 1.5
    Public Property Time_Reset_Count As Double = 30

    Public Property Assembly_Suffixes As String = "A3, A11, A15"
    Public Property Destination As String = "Unloading"
    Public Property VerboseLoggingEnabled As Boolean
    Public Property MsgToggle As Boolean
    Public Property View_Font_Size As String = "Medium"

    ''' <summary>The SHA-256 of the Options password.</summary>
    Public Property InstalledResourceCode As String = "18EF08DF23A6C885CA42353BA78B11F7CB0F3CC567586121390EBBEC9FF22A9B"

    Public Property Bounds As Rectangle
    Public Property WindowState As FormWindowState = FormWindowState.Normal
    Public Property Previous_Time_Interval As DateTime

End Class
