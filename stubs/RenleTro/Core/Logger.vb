' Stands in for the maker's RenleTro support library (logger).
Namespace RenleTro
    Public NotInheritable Class Logger
        Public Enum LogLevel
            Debug = 0
            Trace = 1
            Informational = 2
            Warning = 3
            [Error] = 4
            INFO = Informational
            Warn = Warning
            ERR = [Error]
        End Enum

        Public NotInheritable Class LogWriter
            Public Sub Write(level As LogLevel, format As String, ParamArray args() As Object)
                Logger.Log(level, format, args)
            End Sub
        End Class

        Private Shared ReadOnly Names() As String = {"DEBUG", "TRACE", "INFO", "WARN", "ERROR"}
        Private Shared ReadOnly Lock As New Object
        Private Shared ReadOnly Writer As New LogWriter
        Public Shared Property MinimumLevel As LogLevel = LogLevel.Debug
        Public Shared Property LogFilePath As String = IO.Path.Combine("LOG", If(Reflection.Assembly.GetEntryAssembly()?.GetName().Name, "RenleTro") & ".log")

        Public Shared Function Log() As LogWriter
            Return Writer
        End Function

        Public Shared Sub Log(level As LogLevel, format As String, ParamArray args() As Object)
            If level < MinimumLevel Then Return
            Dim msg As String = format
            If args IsNot Nothing AndAlso args.Length > 0 Then
                Try
                    msg = String.Format(format, args)
                Catch ex As Exception
                    msg = format & " | " & String.Join(", ", args)
                End Try
            End If
            Dim line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1,-5} {2}{3}", DateTime.Now, Names(Math.Max(0, Math.Min(4, CInt(level)))), msg, Environment.NewLine)
            SyncLock Lock
                Try
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(LogFilePath)))
                    IO.File.AppendAllText(LogFilePath, line)
                Catch ex As Exception
                End Try
            End SyncLock
        End Sub

        Public Shared Sub LogMessage(level As LogLevel, format As String, ParamArray args() As Object)
            Log(level, format, args)
        End Sub

        Public Shared Sub WriteToLogQueue(level As LogLevel, format As String, ParamArray args() As Object)
            Log(level, format, args)
        End Sub

        Public Shared Sub LogEvent(eventId As Integer, format As String, ParamArray args() As Object)
            Log(LogLevel.Error, "[" & eventId & "] " & format, args)
        End Sub

        Public Shared Sub DeveloperDebug(level As LogLevel, format As String, args() As Object)
            Log(level, format, args)
        End Sub

        Public Shared Sub DeveloperTrace(level As LogLevel, format As String, args() As Object)
            Log(level, format, args)
        End Sub
    End Class
End Namespace
