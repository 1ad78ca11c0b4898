' Stands in for the G120 IO device with the stack light (the portal's G120_IO connects to it).
'
' Protocol: UTF-8 text lines ending in LF, fields separated by spaces.
'   device -> client  INPUTS <register>       first line after connecting: inputs 0-9 as the bits of
'                                             a decimal number (bit 0 = input 0, the dock door gate)
'                     INPUT <index> <0|1>     one input changed
'                     PONG                    answer to PING
'   client -> device  SL RED <1|0>   SL AMBER <1|0>   SL GREEN <1|0>   SL GREENBLINK
'                     LED OFF                 all stack lights off
'                     READY <1|0>             system-ready output
'                     PING
' Commands need no answer; each is recorded in Received and printed.

Public Class IODeviceStandIn
    Inherits LineServer

    Private mRegister As Integer

    Public Sub New(port As Integer)
        MyBase.New("io", port)
    End Sub

    ''' <summary>Sets input index (0-9) to state (0 or 1, any non-zero is 1) and tells every client.</summary>
    Public Sub SetInput(index As Integer, state As Integer)
        If index < 0 OrElse index > 9 Then Throw New ArgumentException("inputs are 0 to 9")
        Dim bit As Integer = If(state <> 0, 1, 0)
        SyncLock SyncRoot
            If bit = 1 Then mRegister = mRegister Or (1 << index) Else mRegister = mRegister And Not (1 << index)
            Broadcast("INPUT " & index & " " & bit)
        End SyncLock
        Log("input " & index & " = " & bit & If(index = 0, If(bit = 1, " (dock door gate open)", " (dock door gate closed)"), ""))
    End Sub

    Protected Overrides Sub OnConnected(c As Connection)
        c.Send("INPUTS " & mRegister)
    End Sub

    Protected Overrides Sub OnLine(c As Connection, line As String)
        If line = "PING" Then
            c.Send("PONG")
        Else
            Log("< " & line)
        End If
    End Sub

End Class
