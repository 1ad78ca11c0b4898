' Stands in for the network side of the three hosts the portal talks to (reader, IO device, core
' server): a loopback TCP server of UTF-8 text lines ending in LF, several clients at a time, one
' thread per client. ReaderStandIn, IODeviceStandIn and CoreServerStandIn build on it.
Imports System.Text

Public MustInherit Class LineServer

    ''' <summary>One connected client.</summary>
    Protected Class Connection
        Public ReadOnly Property Socket As Socket
        Public ReadOnly Property Name As String
        ''' <summary>Reader: this client enabled reading.</summary>
        Public Property Reading As Boolean
        ''' <summary>Core server: this client signed in.</summary>
        Public Property Authenticated As Boolean

        Public Sub New(s As Socket)
            Socket = s
            Name = s.RemoteEndPoint.ToString()
        End Sub

        Public Sub Send(line As String)
            Dim data As Byte() = Encoding.UTF8.GetBytes(line & vbLf)
            SyncLock Me
                Try
                    Socket.Send(data)
                Catch ex As Exception
                End Try
            End SyncLock
        End Sub

        Public Sub Close()
            Try
                Socket.Shutdown(SocketShutdown.Both)
            Catch ex As Exception
            End Try
            Socket.Close()
        End Sub
    End Class

    Private ReadOnly mName As String
    Private ReadOnly mClients As New List(Of Connection)
    Private ReadOnly mReceived As New List(Of String)
    Private mPort As Integer
    Private mListener As TcpListener
    ''' <summary>Taken while a client is greeted and while news goes out, so nothing comes between.</summary>
    Protected ReadOnly SyncRoot As New Object

    Protected Sub New(name As String, port As Integer)
        mName = name
        mPort = port
    End Sub

    ''' <summary>The port listened on: the one chosen by the OS after Start when 0 was given.</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return mPort
        End Get
    End Property

    ''' <summary>No console output when True.</summary>
    Public Property Quiet As Boolean

    Public ReadOnly Property ClientCount As Integer
        Get
            SyncLock SyncRoot
                Return mClients.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>A copy of every line received from clients, PING excepted, oldest first.</summary>
    Public ReadOnly Property Received As List(Of String)
        Get
            SyncLock mReceived
                Return New List(Of String)(mReceived)
            End SyncLock
        End Get
    End Property

    ''' <summary>Listens on 127.0.0.1; after a Stop, again on the same port.</summary>
    Public Sub Start()
        SyncLock SyncRoot
            If mListener IsNot Nothing Then Return
            Dim listener As New TcpListener(IPAddress.Loopback, mPort)
            listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            listener.Start()
            mPort = CType(listener.LocalEndpoint, IPEndPoint).Port
            mListener = listener
            Dim t As New Thread(Sub() AcceptLoop(listener)) With {.IsBackground = True, .Name = mName & " accept"}
            t.Start()
        End SyncLock
        Log("listening on 127.0.0.1:" & mPort)
    End Sub

    ''' <summary>Stops listening and drops every client.</summary>
    Public Sub [Stop]()
        Dim listener As TcpListener
        Dim clients As List(Of Connection)
        SyncLock SyncRoot
            listener = mListener
            mListener = Nothing
            clients = New List(Of Connection)(mClients)
            mClients.Clear()
        End SyncLock
        If listener Is Nothing Then Return
        listener.Stop()
        For Each c As Connection In clients
            c.Close()
        Next
        Log("stopped")
    End Sub

    Protected Sub Log(text As String)
        If Not Quiet Then Console.WriteLine("[" & mName & "] " & text)
    End Sub

    ''' <summary>A snapshot of the connected clients.</summary>
    Protected Function Clients() As List(Of Connection)
        SyncLock SyncRoot
            Return New List(Of Connection)(mClients)
        End SyncLock
    End Function

    Protected Sub Broadcast(line As String)
        SyncLock SyncRoot
            For Each c As Connection In mClients
                c.Send(line)
            Next
        End SyncLock
    End Sub

    ''' <summary>Greets a new client (called under SyncRoot).</summary>
    Protected MustOverride Sub OnConnected(c As Connection)

    ''' <summary>Handles one line from a client, on that client's thread.</summary>
    Protected MustOverride Sub OnLine(c As Connection, line As String)

    Private Sub AcceptLoop(listener As TcpListener)
        Do
            Dim s As Socket
            Try
                s = listener.AcceptSocket()
            Catch ex As Exception
                Return
            End Try
            s.NoDelay = True
            Dim c As New Connection(s)
            Dim t As New Thread(Sub() ClientLoop(c, listener)) With {.IsBackground = True, .Name = mName & " " & c.Name}
            t.Start()
        Loop
    End Sub

    Private Sub ClientLoop(c As Connection, listener As TcpListener)
        SyncLock SyncRoot
            If mListener IsNot listener Then
                c.Close()
                Return
            End If
            mClients.Add(c)
            Log("client " & c.Name & " connected")
            OnConnected(c)
        End SyncLock
        Try
            Using reader As New StreamReader(New NetworkStream(c.Socket, False), Encoding.UTF8)
                Do
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    If line.Trim().Length = 0 Then Continue Do
                    If line <> "PING" Then
                        SyncLock mReceived
                            mReceived.Add(line)
                        End SyncLock
                    End If
                    OnLine(c, line)
                Loop
            End Using
        Catch ex As Exception
        End Try
        Dim listed As Boolean
        SyncLock SyncRoot
            listed = mClients.Remove(c)
        End SyncLock
        If listed Then
            c.Close()
            Log("client " & c.Name & " disconnected")
        End If
    End Sub

End Class
