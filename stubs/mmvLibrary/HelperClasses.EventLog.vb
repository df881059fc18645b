' Stand-in for mmvLibrary's EventLog (the maker's library is served by no registry): appends the
' program's errors to the log file it is given. Written from the calls in the two programs; not the maker's code.
Imports System.IO

Namespace mmvLibrary.HelperClasses

    Public Class EventLog
        Private ReadOnly LogFile As String

        Public Sub New(ByVal LogFile As String)
            Me.LogFile = LogFile
        End Sub

        ' One line: time, entry type, source and the exception's message.
        Public Sub WriteEntry(ByVal Source As String, ByVal ex As Exception, Optional ByVal Type As EventLogEntryType = EventLogEntryType.Error)
            File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Type.ToString() & " " & Source & ": " & ex.Message & vbCrLf)
        End Sub

        ' The whole exception with its stack trace.
        Public Sub WriteErrorLogFile(ByVal ex As Exception)
            File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & vbCrLf & ex.ToString() & vbCrLf & New String("-"c, 60) & vbCrLf)
        End Sub
    End Class

End Namespace
