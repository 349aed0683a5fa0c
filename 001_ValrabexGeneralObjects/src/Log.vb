Imports System.IO

''' <summary>
''' Appends errors and messages to a log file beside the program.
''' </summary>
Public Module Log

    Public ReadOnly LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ValrabexGeneralObjects.log")

    Public Sub LogError(pSource As String, pException As Exception)
        LogData("ERROR " & pSource & ": " & pException.ToString)
    End Sub

    Public Sub LogData(pMessage As String)
        Try
            SyncLock LogFile
                File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & pMessage & Environment.NewLine)
            End SyncLock
        Catch ex As Exception
            'Nowhere left to write the error
        End Try
    End Sub

End Module
