Imports System.IO

Public Class ErrorLoggerHelper
    Private ReadOnly logFilePath As String

    ' Constructor initializes the log file path and ensures the file exists
    Public Sub New()
        ' Initialize the path for the log file (in the root of the current drive)
        Dim baseDirectory = "\Systemas\PAQUETES REQUISICIONES"
        logFilePath = String.Format("{0}\logFile.txt", baseDirectory)

        ' Check if the directory exists, if not, create it
        If Not Directory.Exists(baseDirectory) Then
            Directory.CreateDirectory(baseDirectory)
        End If

        ' Check if the file exists, if not, create it
        If Not File.Exists(logFilePath) Then
            File.Create(logFilePath).Dispose()  ' Create the file
        End If
    End Sub

    ' Method to log an error with a timestamp
    Public Sub LogError(errorMessage As String)
        Try
            Dim formattedMessage = $"[{DateTime.Now:yyyy-MM-dd HH:mm:ss}] ERROR: {errorMessage}"
            File.AppendAllText(logFilePath, formattedMessage & Environment.NewLine)
        Catch ex As Exception
            ' Handle potential issues with writing to the file
            Console.WriteLine("Failed to log error: " & ex.Message)
        End Try
    End Sub
End Class
