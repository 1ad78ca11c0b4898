' The connection plumbing shared by the three client stand-ins (LLRPControl, G120_IO through
' IOControl, CoreClientControl): LineClient, a background thread that connects, serves and
' reconnects, and LineSocket, the line-based TCP link it runs on.
Imports System.Net.Sockets
Imports System.Text

Namespace NorthernApex.Net

    ''' <summary>
    ''' A client on its own connection thread: connect, let the client serve the link until it
    ''' drops, report the loss, wait a second and retry, until Shutdown.
    ''' </summary>
    Public MustInherit Class LineClient

        Protected ReadOnly mLock As New Object
        Private ReadOnly mHost As String
        Private ReadOnly mPort As Integer
        Private ReadOnly mStopEvent As New ManualResetEvent(False)
        Private mThread As Thread
        Private mStop As Boolean
        Private mStarted As Boolean
        Private mConnected As Boolean

        ''' <summary>address is "host" or "host:port"; a port in the address wins over defaultPort.</summary>
        Protected Sub New(address As String, defaultPort As Integer)
            LineSocket.SplitAddress(address, defaultPort, mHost, mPort)
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mConnected
            End Get
        End Property

        Public Overridable ReadOnly Property IsRunning As Boolean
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
            mThread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = Me.GetType().Name & " " & Address}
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

        ''' <summary>"host:port".</summary>
        Protected ReadOnly Property Address As String
            Get
                Return mHost & ":" & mPort
            End Get
        End Property

        ''' <summary>True once Shutdown was called: raise no more events.</summary>
        Protected ReadOnly Property Stopping As Boolean
            Get
                Return mStop
            End Get
        End Property

        ''' <summary>Waits up to ms; True when Shutdown was called.</summary>
        Protected Function WaitForStop(ms As Integer) As Boolean
            Return mStopEvent.WaitOne(ms)
        End Function

        ''' <summary>The link while connected (a client may drop it early), else Nothing.</summary>
        Friend Property Link As LineSocket

        ''' <summary>Marks the link up; Serve calls it once greeted, under mLock where it matters.</summary>
        Friend Sub Attach(sock As LineSocket)
            Link = sock
            mConnected = True
        End Sub

        ''' <summary>Written at once on the caller's thread when connected; dropped when not.</summary>
        Protected Sub Send(line As String)
            Dim s As LineSocket = Link
            If s Is Nothing OrElse Not mConnected Then Return
            Try
                s.SendLine(line)
            Catch ex As Exception
                s.Abort()
            End Try
        End Sub

        ''' <summary>
        ''' One connection: greet, Attach, raise the connect events, then talk until the link drops
        ''' (by throwing or returning) or Shutdown is called.
        ''' </summary>
        Friend MustOverride Sub Serve(sock As LineSocket)

        ''' <summary>Raises the loss events after an attached link dropped; never after Shutdown.</summary>
        Protected MustOverride Sub OnDisconnected()

        ''' <summary>The connection thread.</summary>
        Private Sub Run()
            Do While Not mStop
                Dim sock As LineSocket = LineSocket.Connect(mHost, mPort, 2000)
                If sock Is Nothing Then
                    mStopEvent.WaitOne(1000)
                    Continue Do
                End If
                Try
                    Serve(sock)
                Catch ex As Exception
                    ' Lost, refused or garbled: drop the connection and retry.
                End Try
                Dim wasConnected As Boolean
                SyncLock mLock
                    wasConnected = mConnected
                    mConnected = False
                    Link = Nothing
                End SyncLock
                sock.Close()
                If wasConnected AndAlso Not mStop Then OnDisconnected()
                If Not mStop Then mStopEvent.WaitOne(1000)
            Loop
        End Sub

    End Class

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
