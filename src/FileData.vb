''' <summary>
''' Carries a file's name, type, raw bytes and path as plain settable values, with no checks.
''' </summary>
Public Class FileData
    Public Property FileName As String
    Public Property FileType As String
    Public Property FileContent As Byte()
    Public Property FilePath As String
End Class 
