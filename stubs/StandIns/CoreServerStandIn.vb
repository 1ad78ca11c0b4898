' Stands in for the DorreLio core server holding the jobs and recording observations (the portal's
' CoreClientControl connects to it).
'
' Protocol: UTF-8 text lines ending in LF, fields separated by TAB; every request gets one answer.
'   AUTH <activation key>        -> AUTHOK <message> | AUTHFAIL <message>   (any non-empty key signs in)
'   LOAD <job> <suffix>          -> ITEMS <n>, then n lines
'                                   ITEM <job> <assembly> <component> <type> <epc> <tid> <height> <width> <load status>
'                                   (an empty suffix lists every item of the job)
'   OBS <time> <epc> <tid> <antenna> <rssi> <station> <cert type> <obs type> <read point> <filter>
'       <sequence> <location> <comment> <tag type>   -> OK | ERR <text>
'   PING                         -> PONG
'   LOAD and OBS before signing in, or anything unknown -> ERR <text>
' Numbers use the invariant culture; obs type is an Observation.ObservationType name. An item's load
' status is "Loaded" while the latest Unloading / UnloadingRemoved observation of its EPC is
' Unloading, else "Not Loaded".
'
' Data file: one item per line, tab- or comma-separated, lines starting with # ignored:
'   JobNbr, Suffix, EPC (32 hex), TID, Assembly, Component, Type, Height, Width (decimal inches)
Imports System.Globalization

Public Class CoreServerStandIn
    Inherits LineServer

    ''' <summary>One recorded observation.</summary>
    Public Class CoreObservation
        Public Property ObsTime As String
        Public Property EpcHex As String
        Public Property Tid As String
        Public Property Antenna As Integer
        Public Property Rssi As Integer
        Public Property Station As String
        Public Property ObsType As String
        Public Property TagType As Integer

        Public Overrides Function ToString() As String
            Return String.Format("{0} {1} tid {2} antenna {3} rssi {4} station {5}", ObsType, EpcHex, Tid, Antenna, Rssi, Station)
        End Function
    End Class

    Private Class JobItem
        Public JobNbr, Suffix, Epc, Tid, Assembly, Component, Type, Height, Width As String
    End Class

    Private ReadOnly mItems As New List(Of JobItem)
    Private ReadOnly mObservations As New List(Of CoreObservation)
    Private ReadOnly mLoaded As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Reads the job items of dataFile at once (a missing file gives no items).</summary>
    Public Sub New(port As Integer, dataFile As String)
        MyBase.New("core", port)
        If String.IsNullOrEmpty(dataFile) OrElse Not File.Exists(dataFile) Then
            Log("data file not found: " & dataFile)
            Return
        End If
        For Each raw As String In File.ReadAllLines(dataFile)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith("#") Then Continue For
            Dim f As String() = line.Split(If(line.Contains(vbTab), ControlChars.Tab, ","c)).Select(Function(s) s.Trim()).ToArray()
            If f.Length < 9 Then
                Log("data line skipped (9 columns expected): " & line)
                Continue For
            End If
            mItems.Add(New JobItem With {.JobNbr = f(0), .Suffix = f(1), .Epc = f(2).ToUpperInvariant(), .Tid = f(3), .Assembly = f(4),
                                         .Component = f(5), .Type = f(6), .Height = f(7), .Width = f(8)})
        Next
        Log(mItems.Count & " job items read from " & dataFile)
    End Sub

    ''' <summary>A copy of the observations recorded, oldest first.</summary>
    Public ReadOnly Property Observations As List(Of CoreObservation)
        Get
            SyncLock mObservations
                Return New List(Of CoreObservation)(mObservations)
            End SyncLock
        End Get
    End Property

    ''' <summary>"Loaded" or "Not Loaded", as LOAD reports it for this EPC.</summary>
    Public Function LoadStatus(epcHex As String) As String
        SyncLock mObservations
            Dim loaded As Boolean
            Return If(mLoaded.TryGetValue(If(epcHex, ""), loaded) AndAlso loaded, "Loaded", "Not Loaded")
        End SyncLock
    End Function

    Protected Overrides Sub OnConnected(c As Connection)
    End Sub

    Protected Overrides Sub OnLine(c As Connection, line As String)
        Dim f As String() = line.Split(ControlChars.Tab)
        Select Case f(0).ToUpperInvariant()
            Case "PING"
                c.Send("PONG")
            Case "AUTH"
                Dim key As String = If(f.Length > 1, f(1).Trim(), "")
                c.Authenticated = key <> ""
                If c.Authenticated Then
                    c.Send("AUTHOK" & vbTab & "Activation key " & key & " Authenticated Successfully.")
                    Log("client " & c.Name & " signed in with key " & key)
                Else
                    c.Send("AUTHFAIL" & vbTab & "Authentication failed: no activation key.")
                    Log("client " & c.Name & " refused: empty activation key")
                End If
            Case "LOAD"
                If Not c.Authenticated Then
                    c.Send("ERR" & vbTab & "not authenticated")
                    Return
                End If
                Dim job As String = If(f.Length > 1, f(1).Trim(), "")
                Dim suffix As String = If(f.Length > 2, f(2).Trim(), "")
                Dim found As List(Of JobItem) = mItems.Where(Function(i) i.JobNbr.Equals(job, StringComparison.OrdinalIgnoreCase) AndAlso
                                                                (suffix = "" OrElse i.Suffix.Equals(suffix, StringComparison.OrdinalIgnoreCase))).ToList()
                Dim lines As New List(Of String) From {"ITEMS" & vbTab & found.Count}
                For Each i As JobItem In found
                    lines.Add(String.Join(vbTab, "ITEM", i.JobNbr, i.Assembly, i.Component, i.Type, i.Epc, i.Tid, i.Height, i.Width, LoadStatus(i.Epc)))
                Next
                SyncLock c
                    For Each l As String In lines
                        c.Send(l)
                    Next
                End SyncLock
                Log("job " & job & " suffix " & If(suffix = "", "(all)", suffix) & ": " & found.Count & " item(s)")
            Case "OBS"
                If Not c.Authenticated Then
                    c.Send("ERR" & vbTab & "not authenticated")
                    Return
                End If
                If f.Length < 15 Then
                    c.Send("ERR" & vbTab & "15 fields expected")
                    Return
                End If
                Dim o As New CoreObservation With {.ObsTime = f(1), .EpcHex = f(2).ToUpperInvariant(), .Tid = f(3), .Station = f(6), .ObsType = f(8)}
                o.Antenna = CInt(Val(f(4)))
                o.Rssi = CInt(Val(f(5)))
                o.TagType = CInt(Val(f(14)))
                SyncLock mObservations
                    mObservations.Add(o)
                    If o.ObsType = "Unloading" Then mLoaded(o.EpcHex) = True
                    If o.ObsType = "UnloadingRemoved" Then mLoaded(o.EpcHex) = False
                End SyncLock
                c.Send("OK")
                Log("observation " & o.ToString())
            Case Else
                c.Send("ERR" & vbTab & "unknown command")
                Log("unknown command: " & line)
        End Select
    End Sub

End Class
