' Stands in for the RFID reader at the dock door (the portal's LLRPControl connects to it).
'
' Protocol (not LLRP): UTF-8 text lines ending in LF, fields separated by spaces.
'   reader -> client  KEY <activation key>                    first line after connecting
'                     STATE IDLE | STATE RUNNING              answer to STOP / START
'                     TAG <epc> <tid> <antenna> <rssi>        one read, only to clients that sent START;
'                                                             epc is 32 hex digits, tid "-" when empty
'                     PONG                                    answer to PING
'                     ERR <text>                              unknown or malformed command
'   client -> reader  MODE <reader mode> <session> <search mode>   names of LLRPControl.RFIDMode enums
'                     ANTCLEAR                                every antenna unset (so disabled)
'                     ANT <port> <1|0> <tx power dBm> <rx sensitivity dBm>
'                     START | STOP                            reading on / off for this client
'                     PING
' The mode is printed; antennas belong to the reader (the last client to set them wins); reading is per client.
' A read goes out when its antenna is enabled and its rssi is at least that antenna's rx sensitivity.
Imports System.Globalization

Public Class ReaderStandIn
    Inherits LineServer

    Public Class AntennaSetting
        Public Property Port As Integer
        Public Property Enabled As Boolean
        Public Property TxPower As Double
        Public Property RxSensitivity As Integer

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "antenna {0} {1}, tx {2} dBm, rx sensitivity {3} dBm",
                                 Port, If(Enabled, "enabled", "disabled"), TxPower, RxSensitivity)
        End Function
    End Class

    Private ReadOnly mKey As String
    Private ReadOnly mAntennas As New SortedDictionary(Of Integer, AntennaSetting)

    Public Sub New(port As Integer, activationKey As String)
        MyBase.New("reader", port)
        mKey = If(activationKey, "")
    End Sub

    Public ReadOnly Property ActivationKey As String
        Get
            Return mKey
        End Get
    End Property

    ''' <summary>True while any client has reading enabled.</summary>
    Public ReadOnly Property Reading As Boolean
        Get
            Return Clients().Any(Function(c) c.Reading)
        End Get
    End Property

    ''' <summary>
    ''' One tag seen by the reader: sent to the reading clients when its antenna is enabled and rssi
    ''' reaches that antenna's rx sensitivity. epcHex is 32 hex digits (36 with a leading PC word).
    ''' True when it went to at least one client; otherwise the console says why not.
    ''' </summary>
    Public Function ReadTag(epcHex As String, tid As String, antenna As Integer, rssi As Integer) As Boolean
        Dim epc As String = If(epcHex, "").Trim().ToUpperInvariant()
        If epc.Length = 36 Then epc = epc.Substring(4)
        If epc.Length <> 32 OrElse Not epc.All(Function(ch) Uri.IsHexDigit(ch)) Then
            Log("tag dropped: the EPC must be 32 hex digits (or 36 with the PC word): " & epcHex)
            Return False
        End If
        Dim setting As AntennaSetting = Nothing
        SyncLock mAntennas
            mAntennas.TryGetValue(antenna, setting)
        End SyncLock
        Dim readers As List(Of Connection) = Clients().Where(Function(c) c.Reading).ToList()
        If readers.Count = 0 Then
            Log("tag " & epc & " dropped: reading is not enabled")
            Return False
        ElseIf setting Is Nothing OrElse Not setting.Enabled Then
            Log("tag " & epc & " dropped: antenna " & antenna & " is not enabled")
            Return False
        ElseIf rssi < setting.RxSensitivity Then
            Log("tag " & epc & " dropped: rssi " & rssi & " is below antenna " & antenna & "'s rx sensitivity " & setting.RxSensitivity)
            Return False
        End If
        tid = If(tid, "").Trim().Replace(" ", "")
        Dim line As String = String.Format("TAG {0} {1} {2} {3}", epc, If(tid = "", "-", tid), antenna, rssi)
        For Each c As Connection In readers
            c.Send(line)
        Next
        Log("tag " & epc & " read on antenna " & antenna & ", rssi " & rssi & ", sent to " & readers.Count & " client(s)")
        Return True
    End Function

    Protected Overrides Sub OnConnected(c As Connection)
        c.Send("KEY " & mKey)
    End Sub

    Protected Overrides Sub OnLine(c As Connection, line As String)
        Dim f As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Select Case f(0).ToUpperInvariant()
            Case "PING"
                c.Send("PONG")
            Case "MODE"
                Log("mode " & String.Join(" ", f.Skip(1)))
            Case "ANTCLEAR"
                SyncLock mAntennas
                    mAntennas.Clear()
                End SyncLock
                Log("antennas cleared")
            Case "ANT"
                Dim a As New AntennaSetting
                Dim tx As Double
                If f.Length < 5 OrElse Not Integer.TryParse(f(1), a.Port) OrElse
                        Not Double.TryParse(f(3), NumberStyles.Float, CultureInfo.InvariantCulture, tx) OrElse
                        Not Integer.TryParse(f(4), a.RxSensitivity) Then
                    c.Send("ERR bad antenna setting")
                    Return
                End If
                a.Enabled = f(2) = "1"
                a.TxPower = tx
                SyncLock mAntennas
                    mAntennas(a.Port) = a
                End SyncLock
                Log(a.ToString())
            Case "START"
                c.Reading = True
                c.Send("STATE RUNNING")
                Log("start reading (" & c.Name & ")")
            Case "STOP"
                c.Reading = False
                c.Send("STATE IDLE")
                Log("stop reading (" & c.Name & ")")
            Case Else
                c.Send("ERR unknown command")
                Log("unknown command: " & line)
        End Select
    End Sub

End Class
