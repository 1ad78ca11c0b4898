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
        Inherits LineClient

        Public Delegate Sub ConnectionStatusChangedDelegate(caller As Object, connected As Boolean)
        Public Delegate Sub InputChangedDelegate(caller As Object, inputChange As InputChange)
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Event InputChanged As InputChangedDelegate

        Protected Sub New(address As String, port As Integer)
            MyBase.New(address, port)
        End Sub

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

        Private mRegister As Integer

        ''' <summary>address is "host" or "host:port"; a port in the address wins over port.</summary>
        Public Sub New(address As String, port As Integer)
            MyBase.New(address, port)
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

        ''' <summary>One connection: read the input register, then its changes.</summary>
        Friend Overrides Sub Serve(sock As LineSocket)
            Dim hello As String = sock.ReadLine(2000)
            If hello Is Nothing OrElse Not hello.StartsWith("INPUTS ") Then Throw New IOException("no input register from the device")
            mRegister = Integer.Parse(hello.Substring(7).Trim())
            Attach(sock)
            If Not Stopping Then OnConnectionStatusChanged(True)
            If Not Stopping Then OnInputChanged(New InputChange(255, 255, mRegister))
            Do While Not Stopping
                Dim line As String = sock.ReadLine(200)
                If line Is Nothing OrElse Not line.StartsWith("INPUT ") Then Continue Do
                Dim f As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim index, state As Integer
                If f.Length < 3 OrElse Not Integer.TryParse(f(1), index) OrElse Not Integer.TryParse(f(2), state) Then Continue Do
                If index < 0 OrElse index > 31 Then Continue Do
                If state <> 0 Then mRegister = mRegister Or (1 << index) Else mRegister = mRegister And Not (1 << index)
                If Not Stopping Then OnInputChanged(New InputChange(CByte(index), CByte(If(state <> 0, 1, 0)), mRegister))
            Loop
        End Sub

        Protected Overrides Sub OnDisconnected()
            OnConnectionStatusChanged(False)
        End Sub

    End Class

End Namespace
