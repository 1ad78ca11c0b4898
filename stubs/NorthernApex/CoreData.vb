' Stand-in for the data types of the maker's core-server library (NorthernApex.DorreLio.Core),
' which no registry serves: what the portal sends to and gets from the core server.
Imports NorthernApex.RFID.EPCGlobal

Namespace NorthernApex.DorreLio.Core

    Public Enum ErrorCode
        None = 0
        AuthServerNotRunning
        AuthenticationFailed
    End Enum

    Public Class CoreAuthResponse
        Public Property Code As ErrorCode
        Public Property ErrMsg As String

        Public Sub New(code As ErrorCode, message As String)
            Me.Code = code
            Me.ErrMsg = message
        End Sub

        Public ReadOnly Property IsError As Boolean
            Get
                Return Code <> ErrorCode.None
            End Get
        End Property
    End Class

    ''' <summary>One expected item of a job, as the core server lists it.</summary>
    Public Class AssetMaster
        Public Property Type As String
        Public Property RFIDEPC As String
        Public Property RFIDTID As String
        Public Property JobNbr As String
        Public Property Assembly As String
        Public Property Component As Integer
        Public Property Height As Decimal
        Public Property Width As Decimal
        Public Property LoadStatus As String
    End Class

    Public Class AssetMstrListResponse
        Public Property AssetList As New List(Of AssetMaster)
    End Class

    ''' <summary>One tag observation, recorded by the core server.</summary>
    Public Class Observation

        Public Enum ObservationType
            Expected
            Unexpected
            Unloading
            UnloadingRemoved
            UnexpectedRemoved
        End Enum

        Public Property ObsTime As DateTime
        Public Property EPC As EPCEncoding
        Public Property TID As String
        Public Property Antenna As Integer
        Public Property RSSI As Integer
        Public Property StationName As String
        Public Property CertType As String
        Public Property ObsType As ObservationType
        Public Property ReadPoint As String
        Public Property FilterValue As Short
        Public Property Sequence As Integer
        Public Property Location As String
        Public Property Comment As String
        Public Property TagType As Short

        Public Sub New(obsTime As DateTime, epc As EPCEncoding, tid As String, antenna As Integer, rssi As Integer,
                       stationName As String, certType As String, obsType As ObservationType, readPoint As String,
                       filterValue As Short, sequence As Integer, location As String, comment As String)
            Me.ObsTime = obsTime
            Me.EPC = epc
            Me.TID = tid
            Me.Antenna = antenna
            Me.RSSI = rssi
            Me.StationName = stationName
            Me.CertType = certType
            Me.ObsType = obsType
            Me.ReadPoint = readPoint
            Me.FilterValue = filterValue
            Me.Sequence = sequence
            Me.Location = location
            Me.Comment = comment
        End Sub

    End Class

End Namespace
