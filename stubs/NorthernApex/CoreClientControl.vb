' Stand-in for the maker's core-server client (NorthernApex.DorreLio.Core.CoreClientControl): a
' TCP client of the core server stand-in (stubs/StandIns, CoreServerStandIn) over a small
' tab-separated line protocol: sign-in with the reader's activation key, job items, observations.
Imports System.Globalization
Imports NorthernApex.Net

Namespace NorthernApex.DorreLio.Core

    Public Class CoreClientControl
        Inherits LineClient

        Public Const DEFAULT_PORT As Integer = 5090
        Private Const TIMEOUT_MS As Integer = 2000

        Public Delegate Sub ConnectionStatusChangedDelegate(sender As Object, connected As Boolean)
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Delegate Sub AuthenticationChangedDelegate(sender As Object, e As CoreAuthResponse)
        Public Event AuthenticationChanged As AuthenticationChangedDelegate

        Private ReadOnly mKey As String
        Private mAuthenticated As Boolean

        Public Sub New(endpointName As String, activationKey As String)
            MyBase.New(endpointName, DEFAULT_PORT)
            mKey = If(activationKey, "")
        End Sub

        ''' <summary>Connected and signed in.</summary>
        Public Overrides ReadOnly Property IsRunning As Boolean
            Get
                Return MyBase.IsRunning AndAlso mAuthenticated
            End Get
        End Property

        ''' <summary>The job's items for one assembly suffix; False when not running or on error.</summary>
        Public Function Ship_LoadItem(jobNbr As String, suffix As String, ByRef response As AssetMstrListResponse) As Boolean
            If Not IsRunning Then Return False
            Dim lines As List(Of String) = Exchange("LOAD" & vbTab & Clean(jobNbr) & vbTab & Clean(suffix))
            If lines Is Nothing OrElse Not lines(0).StartsWith("ITEMS") Then Return False
            Dim result As New AssetMstrListResponse
            For Each line As String In lines.Skip(1)
                ' ITEM job assembly component type epc tid height width loadStatus
                Dim f As String() = line.Split(ControlChars.Tab)
                If f.Length < 10 Then Return False
                Dim am As New AssetMaster With {.JobNbr = f(1), .Assembly = f(2), .Type = f(4), .RFIDEPC = f(5), .RFIDTID = f(6), .LoadStatus = f(9)}
                am.Component = CInt(Val(f(3)))
                am.Height = Decimal.Parse(f(7), CultureInfo.InvariantCulture)
                am.Width = Decimal.Parse(f(8), CultureInfo.InvariantCulture)
                result.AssetList.Add(am)
            Next
            response = result
            Return True
        End Function

        ''' <summary>True when the server recorded the observation.</summary>
        Public Function LogObservation(obs As Observation) As Boolean
            If obs Is Nothing OrElse Not IsRunning Then Return False
            Dim epc As String = If(obs.EPC Is Nothing, "", obs.EPC.GetHexString())
            If epc.Length = 36 Then epc = epc.Substring(4)
            Dim fields As Object() = {"OBS", obs.ObsTime.ToString("o", CultureInfo.InvariantCulture), epc, Clean(obs.TID), obs.Antenna, obs.RSSI,
                                      Clean(obs.StationName), Clean(obs.CertType), obs.ObsType.ToString(), Clean(obs.ReadPoint),
                                      obs.FilterValue, obs.Sequence, Clean(obs.Location), Clean(obs.Comment), obs.TagType}
            Dim lines As List(Of String) = Exchange(String.Join(vbTab, fields.Select(Function(o) Convert.ToString(o, CultureInfo.InvariantCulture))))
            Return lines IsNot Nothing AndAlso lines(0) = "OK"
        End Function

        Private Shared Function Clean(text As String) As String
            Return If(text, "").Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        ''' <summary>
        ''' Sends one request and reads its answer (with "ITEMS n" the n lines after it), under the
        ''' lock the ping shares. On any failure or timeout the link is cut, so the connection thread
        ''' reports the loss and reconnects; Nothing is returned.
        ''' </summary>
        Private Function Exchange(request As String) As List(Of String)
            SyncLock mLock
                Dim s As LineSocket = Link
                If s Is Nothing Then Return Nothing
                Try
                    s.SendLine(request)
                    Dim first As String = s.ReadLine(TIMEOUT_MS)
                    If first Is Nothing Then Throw New TimeoutException("no answer from the core server")
                    Dim lines As New List(Of String) From {first}
                    If first.StartsWith("ITEMS" & vbTab) Then
                        For i As Integer = 1 To CInt(first.Substring(6))
                            Dim line As String = s.ReadLine(TIMEOUT_MS)
                            If line Is Nothing Then Throw New TimeoutException("item list cut short")
                            lines.Add(line)
                        Next
                    End If
                    Return lines
                Catch ex As Exception
                    s.Abort()
                    Link = Nothing
                    Return Nothing
                End Try
            End SyncLock
        End Function

        ''' <summary>One connection: sign in, then ping every second to notice a lost server.</summary>
        Friend Overrides Sub Serve(sock As LineSocket)
            SyncLock mLock
                mAuthenticated = False
                Attach(sock)
            End SyncLock
            RaiseConnection(True)
            Dim answer As List(Of String) = Exchange("AUTH" & vbTab & Clean(mKey))
            If answer Is Nothing Then Return
            Dim f As String() = answer(0).Split(New Char() {ControlChars.Tab}, 2)
            Dim message As String = If(f.Length > 1, f(1), answer(0))
            mAuthenticated = f(0) = "AUTHOK"
            RaiseAuthentication(New CoreAuthResponse(If(mAuthenticated, ErrorCode.None, ErrorCode.AuthenticationFailed), message))
            Do While Not WaitForStop(1000)
                answer = Exchange("PING")
                If answer Is Nothing OrElse answer(0) <> "PONG" Then Exit Do
            Loop
        End Sub

        Protected Overrides Sub OnDisconnected()
            RaiseConnection(False)
            RaiseAuthentication(New CoreAuthResponse(ErrorCode.AuthServerNotRunning, "Core server " & Address & " is not reachable."))
        End Sub

        Private Sub RaiseConnection(connected As Boolean)
            If Stopping Then Return
            Try
                RaiseEvent ConnectionStatusChanged(Me, connected)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub RaiseAuthentication(e As CoreAuthResponse)
            If Stopping Then Return
            Try
                RaiseEvent AuthenticationChanged(Me, e)
            Catch ex As Exception
            End Try
        End Sub

    End Class

End Namespace
