' Stand-in for the maker's Impinj reader control (NorthernApex.RFID.Impinj.LLRPControl): a TCP
' client of the reader stand-in (stubs/StandIns, ReaderStandIn) over a small line protocol, not
' LLRP. The connection thread and the link come from LineClient (LineClient.vb).
Imports System.Globalization
Imports NorthernApex.Net
Imports NorthernApex.RFID.EPCGlobal

Namespace NorthernApex.RFID.Impinj

    Public Class LLRPControl
        Inherits LineClient

        Public Const DEFAULT_PORT As Integer = 5084

        Public Enum CtrlEventId
            EnableRead
            DisableRead
        End Enum

        Public Enum CtrlState
            Idle
            Running
            Faulted
            Unknown
        End Enum

        Public Class RFIDMode
            Public Enum RFIDModeIdentifier
                MaxThroughput
                HybridMode
                DenseReader_M4
                DenseReader_M8
                MaxMiller
                AutoSet
                AutoSet_Statid
                AutoSet_Static_Fast
                AutoSet_Static_DRM
            End Enum

            Public Enum RFIDSearchMode
                Reader_Selected
                Single_Target
                Dual_Target
                Single_Target_With_Suppression
            End Enum

            Public Enum RFIDSession
                Session0
                Session1
                Session2
                Session3
            End Enum

            Public Property ReaderMode As RFIDModeIdentifier = RFIDModeIdentifier.AutoSet
            Public Property SearchMode As RFIDSearchMode = RFIDSearchMode.Single_Target
            Public Property Session As RFIDSession = RFIDSession.Session1
        End Class

        ''' <summary>One antenna's settings, the value type of GetAntennaList.</summary>
        Public Class AntennaConfig
            Public Property Port As Integer
            Public Property Enabled As Boolean
            Public Property TxPower As Double
            Public Property RxSensitivity As Integer
        End Class

        ''' <summary>One tag read, as TagsObserved carries it.</summary>
        Public Class TagActivity
            Public Property EPCTag As EPCEncoding
            Public Property SerializedTIDString As String
            Public Property Antenna As Integer
            Public Property RSSI As Integer
        End Class

        Public Delegate Sub ConnectionStatusChangedDelegate(isConnected As Boolean)
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Delegate Sub StatusChangeDelegate(caller As LLRPControl, state As CtrlState)
        Public Event StatusChange As StatusChangeDelegate
        Public Delegate Sub TagObservedDelegate(caller As Object, activity As ArrayList)
        Public Event TagsObserved As TagObservedDelegate

        Private ReadOnly mMode As New RFIDMode
        Private ReadOnly mAntennas As New SortedDictionary(Of Integer, AntennaConfig)
        Private mKey As String = ""

        Public Sub New(address As String)
            MyBase.New(address, DEFAULT_PORT)
        End Sub

        Public ReadOnly Property ActivationKey As String
            Get
                Return mKey
            End Get
        End Property

        Public Sub SetRFIDConfig(mode As RFIDMode.RFIDModeIdentifier, session As RFIDMode.RFIDSession, search As RFIDMode.RFIDSearchMode)
            SyncLock mLock
                mMode.ReaderMode = mode
                mMode.Session = session
                mMode.SearchMode = search
                If IsConnected Then Send(ModeLine())
            End SyncLock
        End Sub

        Public Sub ClearAntennaConfiguration()
            SyncLock mLock
                mAntennas.Clear()
                If IsConnected Then Send("ANTCLEAR")
            End SyncLock
        End Sub

        Public Sub SetAntennaConfiguration(port As Integer, enabled As Boolean, txPower As Double, rxSens As Integer)
            SyncLock mLock
                Dim a As New AntennaConfig With {.Port = port, .Enabled = enabled, .TxPower = txPower, .RxSensitivity = rxSens}
                mAntennas(port) = a
                If IsConnected Then Send(AntennaLine(a))
            End SyncLock
        End Sub

        ''' <summary>The enabled antennas: key port, value its AntennaConfig.</summary>
        Public Function GetAntennaList() As Hashtable
            Dim list As New Hashtable
            SyncLock mLock
                For Each a As AntennaConfig In mAntennas.Values
                    If a.Enabled Then list(a.Port) = a
                Next
            End SyncLock
            Return list
        End Function

        Public Sub EnableRead(id As CtrlEventId)
            If id = CtrlEventId.DisableRead Then
                DisableRead()
            ElseIf IsConnected Then
                Send("START")
            End If
        End Sub

        Public Sub DisableRead()
            If IsConnected Then Send("STOP")
        End Sub

        Private Function ModeLine() As String
            Return String.Format("MODE {0} {1} {2}", mMode.ReaderMode, mMode.Session, mMode.SearchMode)
        End Function

        Private Shared Function AntennaLine(a As AntennaConfig) As String
            Return String.Format(CultureInfo.InvariantCulture, "ANT {0} {1} {2} {3}", a.Port, If(a.Enabled, 1, 0), a.TxPower, a.RxSensitivity)
        End Function

        ''' <summary>One connection: greet, resend the settings, then read.</summary>
        Friend Overrides Sub Serve(sock As LineSocket)
            Dim hello As String = sock.ReadLine(2000)
            If hello Is Nothing OrElse Not hello.StartsWith("KEY") Then Throw New IOException("no greeting from the reader")
            mKey = hello.Substring(3).Trim()
            SyncLock mLock
                sock.SendLine(ModeLine())
                sock.SendLine("ANTCLEAR")
                For Each a As AntennaConfig In mAntennas.Values
                    sock.SendLine(AntennaLine(a))
                Next
                Attach(sock)
            End SyncLock
            RaiseConnection(True)
            RaiseStatus(CtrlState.Idle)
            Dim batch As New ArrayList
            Do While Not Stopping
                Dim line As String = sock.ReadLine(If(batch.Count > 0, 0, 200))
                Dim tag As TagActivity = If(line Is Nothing, Nothing, ParseTag(line))
                If tag IsNot Nothing Then
                    batch.Add(tag)
                    Continue Do
                End If
                If batch.Count > 0 Then
                    If Not Stopping Then RaiseTags(batch)
                    batch = New ArrayList
                End If
                If line IsNot Nothing AndAlso line.StartsWith("STATE ") Then
                    Dim state As CtrlState
                    If [Enum].TryParse(line.Substring(6).Trim(), True, state) Then RaiseStatus(state)
                End If
            Loop
        End Sub

        Protected Overrides Sub OnDisconnected()
            RaiseConnection(False)
        End Sub

        ''' <summary>"TAG epc tid antenna rssi" to a TagActivity; Nothing for any other line.</summary>
        Private Shared Function ParseTag(line As String) As TagActivity
            Dim f As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length < 5 OrElse f(0) <> "TAG" Then Return Nothing
            Dim epc As String = f(1)
            If epc.Length = 36 Then epc = epc.Substring(4)
            Dim ant, rssi As Integer
            Integer.TryParse(f(3), ant)
            Integer.TryParse(f(4), rssi)
            Return New TagActivity With {.EPCTag = New EPCEncoding(epc), .SerializedTIDString = If(f(2) = "-", "", f(2)), .Antenna = ant, .RSSI = rssi}
        End Function

        Private Sub RaiseConnection(connected As Boolean)
            If Stopping Then Return
            Try
                RaiseEvent ConnectionStatusChanged(connected)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub RaiseStatus(state As CtrlState)
            ' Never while disconnected: the portal treats that as a reason to kill processes.
            If Stopping OrElse Not IsConnected Then Return
            Try
                RaiseEvent StatusChange(Me, state)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub RaiseTags(batch As ArrayList)
            Try
                RaiseEvent TagsObserved(Me, batch)
            Catch ex As Exception
            End Try
        End Sub

    End Class

End Namespace
