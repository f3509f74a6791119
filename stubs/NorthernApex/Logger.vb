' Working replacement of the maker's NorthernApex.Logger library: only the members the program calls.
Imports System.IO

Namespace NorthernApex.Logger

    Public Enum LogLevel
        Trace
        Debug
        [Error]
        Fatal
    End Enum

    ''' <summary>
    ''' Appends lines at or above its level, with time and level, to a log file beside the exe.
    ''' </summary>
    Public Class FileLogger
        Private Shared ReadOnly FileLock As New Object
        Private Shared ReadOnly FilePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CabineTrackZenvilixPrinter.log")
        Private ReadOnly Level As LogLevel

        Public Sub New(ByVal level As LogLevel)
            Me.Level = level
        End Sub

        Public Sub Log(ByVal level As LogLevel, ByVal message As String)
            If level < Me.Level Then Exit Sub
            SyncLock FileLock
                File.AppendAllText(FilePath, String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}", DateTime.Now, level, message, Environment.NewLine))
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' Formats a message and hands it to every added logger; called from any thread.
    ''' Every FileLogger writes the same file, so an added one takes the place of the one before it.
    ''' </summary>
    Public Class AppLogger
        Private Shared ReadOnly Loggers As New List(Of FileLogger)

        Public Shared Sub Add(ByVal logger As FileLogger)
            SyncLock Loggers
                Loggers.Clear()
                Loggers.Add(logger)
            End SyncLock
        End Sub

        Public Shared Sub LogMsg(ByVal level As LogLevel, ByVal format As String, ByVal ParamArray args() As Object)
            Dim message As String = String.Format(format, args)
            SyncLock Loggers
                For Each logger As FileLogger In Loggers
                    logger.Log(level, message)
                Next
            End SyncLock
        End Sub
    End Class

End Namespace
