' Stand-in for the maker's Impinj reader control (NorthernApex.RFID.Impinj.LLRPControl): a TCP
' client of the reader stand-in (stubs/StandIns, ReaderStandIn) over a small line protocol, not
' LLRP. Also holds LineSocket, the line-based TCP link shared by the three client stand-ins.
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Text
Imports NorthernApex.Net
Imports NorthernApex.RFID.EPCGlobal

Namespace NorthernApex.RFID.Impinj

    Public Class LLRPControl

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

        Private ReadOnly mHost As String
        Private ReadOnly mPort As Integer
        Private ReadOnly mCfgLock As New Object
        Private ReadOnly mMode As New RFIDMode
        Private ReadOnly mAntennas As New SortedDictionary(Of Integer, AntennaConfig)
        Private ReadOnly mStopEvent As New ManualResetEvent(False)
        Private mThread As Thread
        Private mSock As LineSocket
        Private mStop As Boolean
        Private mStarted As Boolean
        Private mConnected As Boolean
        Private mKey As String = ""

        Public Sub New(address As String)
            LineSocket.SplitAddress(address, DEFAULT_PORT, mHost, mPort)
        End Sub

        Public ReadOnly Property ActivationKey As String
            Get
                Return mKey
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mConnected
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return mStarted AndAlso mConnected
            End Get
        End Property

        Public Sub Start()
            If mThread IsNot Nothing AndAlso mThread.IsAlive Then
                If Not mStop Then Return
                mThread.Join()
            End If
            mStop = False
            mStopEvent.Reset()
            mStarted = True
            mThread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "LLRPControl " & mHost & ":" & mPort}
            mThread.Start()
        End Sub

        ''' <summary>Stops the control; no events are raised after this.</summary>
        Public Sub Shutdown()
            mStarted = False
            mStop = True
            mStopEvent.Set()
        End Sub

        Public Sub ShutdownWithWait(ms As Integer)
            Shutdown()
            Dim t As Thread = mThread
            If t IsNot Nothing AndAlso t IsNot Thread.CurrentThread Then t.Join(Math.Max(ms, 0))
        End Sub

        Public Sub SetRFIDConfig(mode As RFIDMode.RFIDModeIdentifier, session As RFIDMode.RFIDSession, search As RFIDMode.RFIDSearchMode)
            SyncLock mCfgLock
                mMode.ReaderMode = mode
                mMode.Session = session
                mMode.SearchMode = search
                If mConnected Then Send(ModeLine())
            End SyncLock
        End Sub

        Public Sub ClearAntennaConfiguration()
            SyncLock mCfgLock
                mAntennas.Clear()
                If mConnected Then Send("ANTCLEAR")
            End SyncLock
        End Sub

        Public Sub SetAntennaConfiguration(port As Integer, enabled As Boolean, txPower As Double, rxSens As Integer)
            SyncLock mCfgLock
                Dim a As New AntennaConfig With {.Port = port, .Enabled = enabled, .TxPower = txPower, .RxSensitivity = rxSens}
                mAntennas(port) = a
                If mConnected Then Send(AntennaLine(a))
            End SyncLock
        End Sub

        ''' <summary>The enabled antennas: key port, value its AntennaConfig.</summary>
        Public Function GetAntennaList() As Hashtable
            Dim list As New Hashtable
            SyncLock mCfgLock
                For Each a As AntennaConfig In mAntennas.Values
                    If a.Enabled Then list(a.Port) = a
                Next
            End SyncLock
            Return list
        End Function

        Public Sub EnableRead(id As CtrlEventId)
            If id = CtrlEventId.DisableRead Then
                DisableRead()
            ElseIf mConnected Then
                Send("START")
            End If
        End Sub

        Public Sub DisableRead()
            If mConnected Then Send("STOP")
        End Sub

        Private Function ModeLine() As String
            Return String.Format("MODE {0} {1} {2}", mMode.ReaderMode, mMode.Session, mMode.SearchMode)
        End Function

        Private Shared Function AntennaLine(a As AntennaConfig) As String
            Return String.Format(CultureInfo.InvariantCulture, "ANT {0} {1} {2} {3}", a.Port, If(a.Enabled, 1, 0), a.TxPower, a.RxSensitivity)
        End Function

        Private Sub Send(line As String)
            Dim s As LineSocket = mSock
            If s Is Nothing Then Return
            Try
                s.SendLine(line)
            Catch ex As Exception
                s.Abort()
            End Try
        End Sub

        ''' <summary>The connection thread: connect, greet, resend the settings, then read.</summary>
        Private Sub Run()
            Do While Not mStop
                Dim sock As LineSocket = LineSocket.Connect(mHost, mPort, 2000)
                If sock Is Nothing Then
                    mStopEvent.WaitOne(1000)
                    Continue Do
                End If
                Try
                    Dim hello As String = sock.ReadLine(2000)
                    If hello Is Nothing OrElse Not hello.StartsWith("KEY") Then Throw New IOException("no greeting from the reader")
                    mKey = hello.Substring(3).Trim()
                    SyncLock mCfgLock
                        sock.SendLine(ModeLine())
                        sock.SendLine("ANTCLEAR")
                        For Each a As AntennaConfig In mAntennas.Values
                            sock.SendLine(AntennaLine(a))
                        Next
                        mSock = sock
                        mConnected = True
                    End SyncLock
                    RaiseConnection(True)
                    RaiseStatus(CtrlState.Idle)
                    Dim batch As New ArrayList
                    Do While Not mStop
                        Dim line As String = sock.ReadLine(If(batch.Count > 0, 0, 200))
                        Dim tag As TagActivity = If(line Is Nothing, Nothing, ParseTag(line))
                        If tag IsNot Nothing Then
                            batch.Add(tag)
                            Continue Do
                        End If
                        If batch.Count > 0 Then
                            If Not mStop Then RaiseTags(batch)
                            batch = New ArrayList
                        End If
                        If line IsNot Nothing AndAlso line.StartsWith("STATE ") Then
                            Dim state As CtrlState
                            If [Enum].TryParse(line.Substring(6).Trim(), True, state) Then RaiseStatus(state)
                        End If
                    Loop
                Catch ex As Exception
                    ' Lost, refused or garbled: drop the connection and retry.
                End Try
                Dim wasConnected As Boolean
                SyncLock mCfgLock
                    wasConnected = mConnected
                    mConnected = False
                    mSock = Nothing
                End SyncLock
                sock.Close()
                If wasConnected Then RaiseConnection(False)
                If Not mStop Then mStopEvent.WaitOne(1000)
            Loop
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
            If mStop Then Return
            Try
                RaiseEvent ConnectionStatusChanged(connected)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub RaiseStatus(state As CtrlState)
            ' Never while disconnected: the portal treats that as a reason to kill processes.
            If mStop OrElse Not mConnected Then Return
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

Namespace NorthernApex.Net

    ''' <summary>
    ''' A line-based TCP link: UTF-8 text, one message per line ending in LF. Reads wait at most
    ''' the given time, so the owning thread can look at its stop flag.
    ''' </summary>
    Friend Class LineSocket

        Private ReadOnly mSocket As Socket
        Private ReadOnly mDecoder As Decoder = Encoding.UTF8.GetDecoder()
        Private ReadOnly mPending As New StringBuilder
        Private ReadOnly mLines As New Queue(Of String)
        Private ReadOnly mBuffer(4095) As Byte
        Private ReadOnly mWriteLock As New Object

        Private Sub New(s As Socket)
            mSocket = s
        End Sub

        ''' <summary>"host" or "host:port"; a port in the address wins over the default.</summary>
        Public Shared Sub SplitAddress(address As String, defaultPort As Integer, ByRef host As String, ByRef port As Integer)
            host = If(address, "").Trim()
            port = defaultPort
            Dim i As Integer = host.LastIndexOf(":"c)
            If i >= 0 AndAlso host.IndexOf(":"c) = i Then
                Dim p As Integer
                If Integer.TryParse(host.Substring(i + 1), p) AndAlso p > 0 AndAlso p < 65536 Then port = p
                host = host.Substring(0, i).Trim()
            End If
        End Sub

        ''' <summary>Connects within timeoutMs, or returns Nothing.</summary>
        Public Shared Function Connect(host As String, port As Integer, timeoutMs As Integer) As LineSocket
            If String.IsNullOrEmpty(host) Then Return Nothing
            Dim client As New TcpClient(AddressFamily.InterNetwork)
            Try
                Dim ar As IAsyncResult = client.BeginConnect(host, port, Nothing, Nothing)
                If Not ar.AsyncWaitHandle.WaitOne(timeoutMs) Then
                    client.Close()
                    Return Nothing
                End If
                client.EndConnect(ar)
                client.NoDelay = True
                Return New LineSocket(client.Client)
            Catch ex As Exception
                client.Close()
                Return Nothing
            End Try
        End Function

        Public Sub SendLine(line As String)
            Dim data As Byte() = Encoding.UTF8.GetBytes(line.Replace(vbCr, " ").Replace(vbLf, " ") & vbLf)
            SyncLock mWriteLock
                mSocket.Send(data)
            End SyncLock
        End Sub

        ''' <summary>The next line, or Nothing when none came within timeoutMs; throws when closed.</summary>
        Public Function ReadLine(timeoutMs As Integer) As String
            Dim deadline As DateTime = DateTime.UtcNow.AddMilliseconds(timeoutMs)
            Do
                If mLines.Count > 0 Then Return mLines.Dequeue()
                Dim left As Integer = CInt(Math.Max(0, (deadline - DateTime.UtcNow).TotalMilliseconds))
                If Not mSocket.Poll(left * 1000, SelectMode.SelectRead) Then Return Nothing
                Dim n As Integer = mSocket.Receive(mBuffer)
                If n = 0 Then Throw New IOException("connection closed")
                Dim chars(mDecoder.GetCharCount(mBuffer, 0, n) - 1) As Char
                mDecoder.GetChars(mBuffer, 0, n, chars, 0)
                For Each c As Char In chars
                    If c = vbLf Then
                        mLines.Enqueue(mPending.ToString().TrimEnd(ChrW(13)))
                        mPending.Clear()
                    Else
                        mPending.Append(c)
                    End If
                Next
            Loop
        End Function

        ''' <summary>Ends the link at once; a thread reading it fails on its next read.</summary>
        Public Sub Abort()
            Try
                mSocket.Shutdown(SocketShutdown.Both)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>Closes gracefully: sent lines reach the peer before the link goes.</summary>
        Public Sub Close()
            Try
                mSocket.Shutdown(SocketShutdown.Send)
                Dim deadline As DateTime = DateTime.UtcNow.AddMilliseconds(300)
                Do While DateTime.UtcNow < deadline
                    If mSocket.Poll(50000, SelectMode.SelectRead) AndAlso mSocket.Receive(mBuffer) = 0 Then Exit Do
                Loop
            Catch ex As Exception
            End Try
            mSocket.Close()
        End Sub

    End Class

End Namespace
