' Stand-in for the maker's tag de-duplicator (NorthernApex.Threading.TagManager), which no
' registry serves. It holds the tags in view: a new tag is reported, a tag still in view is
' reported again once every Dup_Report_Time ms, and a tag not read for Remove_TimeOut ms is
' forgotten by a sweep that runs on its own timer thread.
Imports System.Diagnostics

Namespace NorthernApex.Threading

    Public Class TagManager

        Public Enum TagStatus
            ''' <summary>Report this read.</summary>
            Report = 0
            ''' <summary>A repeat of a held tag within Dup_Report_Time: suppress it.</summary>
            Duplicate = 1
        End Enum

        Private Class TagEntry
            Public LastSeen As Long
            Public LastReported As Long
        End Class

        Private ReadOnly mLock As New Object
        Private ReadOnly mTags As Dictionary(Of String, TagEntry)
        Private ReadOnly mClock As Stopwatch = Stopwatch.StartNew()
        Private ReadOnly mSweepMs As Integer
        Private mSweepTimer As Global.System.Threading.Timer

        ''' <summary>Ms without a read after which a tag is forgotten.</summary>
        Public Property Remove_TimeOut As Integer
        ''' <summary>Ms after the last reported read of a held tag before it is reported again.</summary>
        Public Property Dup_Report_Time As Integer

        Public Sub New(initialCapacity As Integer, removeTimeoutMs As Integer, dupReportMs As Integer, sweepMs As Integer)
            mTags = New Dictionary(Of String, TagEntry)(Math.Max(0, initialCapacity), StringComparer.OrdinalIgnoreCase)
            Remove_TimeOut = removeTimeoutMs
            Dup_Report_Time = dupReportMs
            mSweepMs = Math.Max(1, sweepMs)
        End Sub

        ''' <summary>Starts the sweep every sweepMs ms; a second call does nothing.</summary>
        Public Sub Start()
            SyncLock mLock
                If mSweepTimer Is Nothing Then mSweepTimer = New Global.System.Threading.Timer(AddressOf Sweep, Nothing, mSweepMs, mSweepMs)
            End SyncLock
        End Sub

        ''' <summary>Stops the sweep and forgets all tags.</summary>
        Public Sub Shutdown()
            SyncLock mLock
                If mSweepTimer IsNot Nothing Then
                    mSweepTimer.Dispose()
                    mSweepTimer = Nothing
                End If
                mTags.Clear()
            End SyncLock
        End Sub

        Public Sub Clear()
            SyncLock mLock
                mTags.Clear()
            End SyncLock
        End Sub

        ''' <summary>Records a read of fullHex and says whether to report it.</summary>
        Public Function AddTag(fullHex As String) As TagStatus
            Dim key As String = If(fullHex, "")
            SyncLock mLock
                Dim now As Long = mClock.ElapsedMilliseconds
                Dim entry As TagEntry = Nothing
                ' A tag out of view for Remove_TimeOut counts as new even if the sweep has not run yet.
                If Not mTags.TryGetValue(key, entry) OrElse now - entry.LastSeen >= Remove_TimeOut Then
                    mTags(key) = New TagEntry With {.LastSeen = now, .LastReported = now}
                    Return TagStatus.Report
                End If
                entry.LastSeen = now
                If now - entry.LastReported >= Dup_Report_Time Then
                    entry.LastReported = now
                    Return TagStatus.Report
                End If
                Return TagStatus.Duplicate
            End SyncLock
        End Function

        Private Sub Sweep(state As Object)
            Try
                SyncLock mLock
                    Dim now As Long = mClock.ElapsedMilliseconds
                    For Each key As String In mTags.Where(Function(p) now - p.Value.LastSeen >= Remove_TimeOut).Select(Function(p) p.Key).ToList()
                        mTags.Remove(key)
                    Next
                End SyncLock
            Catch
                ' An exception on the timer thread would end the program.
            End Try
        End Sub

    End Class

End Namespace
