' Stand-in for the maker's logging library (NorthernApex.Logger), which no registry serves.
' AppLogger hands each message to every logger added to it; a logger writes the messages
' whose level is at or above its own level of detail. Logging never throws to the caller.
Imports System.Diagnostics
Imports System.Globalization
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

Namespace NorthernApex.Logger

    ''' <summary>Levels of detail, from least (Error) to most (Trace).</summary>
    Public Enum LogLevel
        [Error]
        Information
        Comment
        Debug
        Verbose
        Trace
    End Enum

    ''' <summary>Base of all loggers: writes the messages whose level is at most Level.</summary>
    Public MustInherit Class LoggerBase

        Public ReadOnly Property Level As LogLevel

        Protected Sub New(level As LogLevel)
            Me.Level = level
        End Sub

        Public MustOverride Sub Write(level As LogLevel, message As String)

    End Class

    Public NotInheritable Class AppLogger

        Private Shared ReadOnly mLoggers As New List(Of LoggerBase)
        ' A {n} or {n,w:f} placeholder; an escaped "{{" is not one.
        Private Shared ReadOnly mPlaceholder As New Regex("(?<!\{)(?:\{\{)*\{(\d+)[^{}]*\}")

        Private Sub New()
        End Sub

        ''' <summary>Adds a logger; one equal to a logger already held is ignored.</summary>
        Public Shared Sub Add(logger As LoggerBase)
            If logger Is Nothing Then Return
            SyncLock mLoggers
                If Not mLoggers.Contains(logger) Then mLoggers.Add(logger)
            End SyncLock
        End Sub

        ''' <summary>Removes the held logger equal to the one given.</summary>
        Public Shared Sub Remove(logger As LoggerBase)
            If logger Is Nothing Then Return
            SyncLock mLoggers
                mLoggers.Remove(logger)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Placeholders in text are filled from args by String.Format; args no placeholder names
        ''' (a detail string or an Exception) follow on lines of their own.
        ''' </summary>
        Public Shared Sub LogMsg(level As LogLevel, text As String, ParamArray args() As Object)
            Try
                Dim targets() As LoggerBase
                SyncLock mLoggers
                    targets = mLoggers.Where(Function(l) level <= l.Level).ToArray()
                End SyncLock
                If targets.Length = 0 Then Return

                Dim message As String = BuildMessage(text, args)
                For Each logger As LoggerBase In targets
                    Try
                        logger.Write(level, message)
                    Catch
                        ' One failing logger must not stop the others or the caller.
                    End Try
                Next
            Catch
            End Try
        End Sub

        Private Shared Function BuildMessage(text As String, args() As Object) As String
            If text Is Nothing Then text = ""
            If args Is Nothing OrElse args.Length = 0 Then Return text

            Dim used As New HashSet(Of Integer)
            For Each m As Match In mPlaceholder.Matches(text)
                used.Add(Integer.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture))
            Next

            Dim sb As New StringBuilder()
            sb.Append(If(used.Count > 0, String.Format(text, args), text))

            For i As Integer = 0 To args.Length - 1
                If Not used.Contains(i) AndAlso args(i) IsNot Nothing Then
                    sb.AppendLine()
                    sb.Append(If(TypeOf args(i) Is Exception, args(i).ToString(), Convert.ToString(args(i), CultureInfo.CurrentCulture)))
                End If
            Next
            Return sb.ToString()
        End Function

    End Class

    ''' <summary>
    ''' Appends to a log file beside the program, named after the entry assembly
    ''' (e.g. DorreLio.ShippingPortal.log). Two FileLoggers of the same level are equal.
    ''' </summary>
    Public Class FileLogger
        Inherits LoggerBase

        ' Every FileLogger writes the same file, so they share one lock.
        Private Shared ReadOnly mFileLock As New Object

        Public Sub New(level As LogLevel)
            MyBase.New(level)
        End Sub

        Private Shared ReadOnly Property FilePath As String
            Get
                Dim entry As Assembly = Assembly.GetEntryAssembly()
                Dim name As String = If(entry Is Nothing, "NorthernApex", entry.GetName().Name)
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name & ".log")
            End Get
        End Property

        Public Overrides Sub Write(level As LogLevel, message As String)
            Dim line As String = String.Format(CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}",
                                               DateTime.Now, level, message, Environment.NewLine)
            Try
                SyncLock mFileLock
                    File.AppendAllText(FilePath, line, Encoding.UTF8)
                End SyncLock
            Catch
            End Try
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As FileLogger = TryCast(obj, FileLogger)
            Return other IsNot Nothing AndAlso other.GetType() Is Me.GetType() AndAlso other.Level = Me.Level
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return GetType(FileLogger).GetHashCode() Xor CInt(Level)
        End Function

    End Class

    ''' <summary>Writes to the system event log through System.Diagnostics.EventLog.</summary>
    Public Class WindowsEventLogLogger
        Inherits LoggerBase

        Private ReadOnly mSource As String

        Public Sub New(level As LogLevel, source As String, logName As String)
            MyBase.New(level)
            mSource = source
        End Sub

        Public Overrides Sub Write(level As LogLevel, message As String)
            Try
                EventLog.WriteEntry(mSource, message, If(level = LogLevel.Error, EventLogEntryType.Error, EventLogEntryType.Information))
            Catch
                ' Mono's default event log may be a no-op or throw.
            End Try
        End Sub

    End Class

End Namespace
