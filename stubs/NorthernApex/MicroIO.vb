' Stand-in for the maker's IO library (NorthernApex.MicroIO): G120_IO is a TCP client of the IO
' device stand-in (stubs/StandIns, IODeviceStandIn) over a small line protocol, carrying the
' stack-light and ready commands out and the input changes in.
Imports NorthernApex.Net

Namespace NorthernApex.MicroIO

    ''' <summary>One input change; Index and State 255 carry the whole register in InputRegister.</summary>
    Public Class InputChange
        Public Property Index As Byte
        Public Property State As Byte
        Public Property InputRegister As Integer

        Public Sub New(index As Byte, state As Byte, inputRegister As Integer)
            Me.Index = index
            Me.State = state
            Me.InputRegister = inputRegister
        End Sub
    End Class

    Public MustInherit Class IOControl
        Public Delegate Sub ConnectionStatusChangedDelegate(caller As Object, connected As Boolean)
        Public Delegate Sub InputChangedDelegate(caller As Object, inputChange As InputChange)
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Event InputChanged As InputChangedDelegate

        Protected Sub OnConnectionStatusChanged(connected As Boolean)
            Try
                RaiseEvent ConnectionStatusChanged(Me, connected)
            Catch ex As Exception
            End Try
        End Sub

        Protected Sub OnInputChanged(change As InputChange)
            Try
                RaiseEvent InputChanged(Me, change)
            Catch ex As Exception
            End Try
        End Sub
    End Class

    Public Class G120_IO
        Inherits IOControl

        Private ReadOnly mHost As String
        Private ReadOnly mPort As Integer
        Private ReadOnly mStopEvent As New ManualResetEvent(False)
        Private mThread As Thread
        Private mSock As LineSocket
        Private mStop As Boolean
        Private mStarted As Boolean
        Private mConnected As Boolean
        Private mRegister As Integer

        ''' <summary>address is "host" or "host:port"; a port in the address wins over port.</summary>
        Public Sub New(address As String, port As Integer)
            LineSocket.SplitAddress(address, port, mHost, mPort)
        End Sub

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
            mThread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "G120_IO " & mHost & ":" & mPort}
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

        Public Sub SetSLRed(isOn As Boolean)
            Send("SL RED " & If(isOn, "1", "0"))
        End Sub

        Public Sub SetSLAmber(isOn As Boolean)
            Send("SL AMBER " & If(isOn, "1", "0"))
        End Sub

        Public Sub SetSLGreen(isOn As Boolean)
            Send("SL GREEN " & If(isOn, "1", "0"))
        End Sub

        Public Sub SetSLGreenBlink()
            Send("SL GREENBLINK")
        End Sub

        Public Sub LED_Off()
            Send("LED OFF")
        End Sub

        Public Sub SetSystemReadyState(isOn As Boolean)
            Send("READY " & If(isOn, "1", "0"))
        End Sub

        ''' <summary>Written at once on the caller's thread when connected; dropped when not.</summary>
        Private Sub Send(line As String)
            Dim s As LineSocket = mSock
            If s Is Nothing OrElse Not mConnected Then Return
            Try
                s.SendLine(line)
            Catch ex As Exception
                s.Abort()
            End Try
        End Sub

        Private Sub Run()
            Do While Not mStop
                Dim sock As LineSocket = LineSocket.Connect(mHost, mPort, 2000)
                If sock Is Nothing Then
                    mStopEvent.WaitOne(1000)
                    Continue Do
                End If
                Try
                    Dim hello As String = sock.ReadLine(2000)
                    If hello Is Nothing OrElse Not hello.StartsWith("INPUTS ") Then Throw New IOException("no input register from the device")
                    mRegister = Integer.Parse(hello.Substring(7).Trim())
                    mSock = sock
                    mConnected = True
                    If Not mStop Then OnConnectionStatusChanged(True)
                    If Not mStop Then OnInputChanged(New InputChange(255, 255, mRegister))
                    Do While Not mStop
                        Dim line As String = sock.ReadLine(200)
                        If line Is Nothing OrElse Not line.StartsWith("INPUT ") Then Continue Do
                        Dim f As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim index, state As Integer
                        If f.Length < 3 OrElse Not Integer.TryParse(f(1), index) OrElse Not Integer.TryParse(f(2), state) Then Continue Do
                        If index < 0 OrElse index > 31 Then Continue Do
                        If state <> 0 Then mRegister = mRegister Or (1 << index) Else mRegister = mRegister And Not (1 << index)
                        If Not mStop Then OnInputChanged(New InputChange(CByte(index), CByte(If(state <> 0, 1, 0)), mRegister))
                    Loop
                Catch ex As Exception
                    ' Lost, refused or garbled: drop the connection and retry.
                End Try
                Dim wasConnected As Boolean = mConnected
                mConnected = False
                mSock = Nothing
                sock.Close()
                If wasConnected AndAlso Not mStop Then OnConnectionStatusChanged(False)
                If Not mStop Then mStopEvent.WaitOne(1000)
            Loop
        End Sub

    End Class

End Namespace
