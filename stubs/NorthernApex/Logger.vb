' Stand-in for the NorthernApex logging library (not served by any registry): the members the
' dashboard calls. Lines go to Logs/AppLog.txt in the program's folder (AppLogger.LogFile).
Imports System.IO

Namespace NorthernApex.Logger

    ''' <summary>Message levels, from the least to the most verbose.</summary>
    Public Enum LogLevel
        NoLogging = 0
        LogLevel_Errors = 1
        [Error] = 1
        WARN = 2
        Initialise = 2
        LogLevel_Debug = 3
    End Enum

    Public NotInheritable Class AppLogger

        Private Shared ReadOnly _lock As New Object()

        ''' <summary>Messages above this level are dropped by LogMsg.</summary>
        Public Shared Property Level As LogLevel = LogLevel.LogLevel_Errors

        Public Shared Property LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs", "AppLog.txt")

        Public Shared Sub LogMsg(ByVal msgLevel As LogLevel, ByVal format As String, ByVal ParamArray args As Object())
            If msgLevel <= Level AndAlso Level <> LogLevel.NoLogging Then Write(msgLevel, format, args)
        End Sub

        Public Shared Sub LogMsgUncond(ByVal msgLevel As LogLevel, ByVal format As String, ByVal ParamArray args As Object())
            Write(msgLevel, format, args)
        End Sub

        Private Shared Sub Write(ByVal msgLevel As LogLevel, ByVal format As String, ByVal args As Object())
            Dim text As String = format
            If args IsNot Nothing AndAlso args.Length > 0 Then
                Try
                    text = String.Format(format, args)
                Catch ex As FormatException
                    text = format & " " & String.Join(" ", args)
                End Try
            End If
            SyncLock _lock
                Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
                File.AppendAllText(LogFile, String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}", Now, msgLevel, text, Environment.NewLine))
            End SyncLock
        End Sub

    End Class

End Namespace
