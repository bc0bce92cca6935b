' Uploads files to an FTP server, either from a local path or from a byte array, using credentials
' read from app settings. Both overloads turn the target into a forward-slash URI, write the whole
' payload in one request and read the response to finish the upload. On failure, the path-based
' overload also shows a message, emails a support address, and records the mail if sending it
' fails. Both overloads log the error and rethrow it to the caller.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Mail

Public Class FTP_Helper
    Private ftpHost As String = ""
    Private ftpUsername As String = ""
    Private ftpPassword As String = ""
    Public Sub New()
        ftpHost = ConfigurationManager.AppSettings("FTPHost")
        ftpUsername = ConfigurationManager.AppSettings("FTPUserName")
        ftpPassword = ConfigurationManager.AppSettings("FTPPassword")
    End Sub
    Public Sub SaveFile(localFilePath As String, rutaFinal As String)
        Try
            ' Backslashes from Windows-style paths become URI separators.
            rutaFinal = rutaFinal.Replace("\", "/")

            Dim request As FtpWebRequest = CType(WebRequest.Create(rutaFinal), FtpWebRequest)
            request.Method = WebRequestMethods.Ftp.UploadFile
            request.Credentials = New NetworkCredential(ftpUsername, ftpPassword)

            ' Leer el archivo local en un arreglo de bytes
            Dim fileContents As Byte() = System.IO.File.ReadAllBytes(localFilePath)

            ' Escribir el contenido al servidor FTP
            request.ContentLength = fileContents.Length

            Using requestStream As Stream = request.GetRequestStream()
                requestStream.Write(fileContents, 0, fileContents.Length)
            End Using

            ' GetResponse completes the transfer, and a server rejection surfaces here as a
            ' WebException.
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Console.WriteLine("Upload complete. Status: " & response.StatusDescription)
            End Using

        Catch ex As Exception
            ' The exception text is passed as the message box caption.
            MessageBox.Show("No se pudo subir el archivo. Favor de contactar al área de sistemas.", ex.Message)
            Dim strMensaje As String = String.Format("Error al conectar y subir archivos al servidor FTP: {0} Fecha: {1}.", ex.Message, DateTime.Now)
            Dim clienteSmtp As New SmtpClient("mail.empresa.example")
            clienteSmtp.Port = 587
            clienteSmtp.Credentials = New NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
            clienteSmtp.EnableSsl = True
            clienteSmtp.Timeout = 10000
            Dim mail As New MailMessage
            mail.From = New MailAddress("notificaciones@empresa.example")
            mail.Subject = "SISTEMA ERP - FTP ERROR"
            mail.Body = strMensaje
            mail.IsBodyHtml = True
            mail.Priority = MailPriority.Normal

            Dim sendTo As String = ConfigurationManager.AppSettings("EmailSupport")
            mail.To.Add(sendTo) ' correo al que se envia

            Try
                ' If sending fails, the recipient, subject, body and send error are handed to
                ' DbManager.InsertEmailFailed instead. The original FTP error is still logged and
                ' rethrown afterwards.
                clienteSmtp.Send(mail)
                MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
            Catch de As Exception
                Dim db As New DbManager()
                db.InsertEmailFailed(sendTo, "SISTEMA ERP - FTP ERROR", strMensaje, de.Message)
            End Try
            Dim errorMessage = String.Format("-- FTP UPLOAD compra -- {0} {1}", vbNewLine, ex.Message)
            Dim loggerr = New ErrorLoggerHelper()
            loggerr.LogError(errorMessage)
            ' Throw rethrows the original FTP exception with its stack intact, after the user
            ' message, mail attempt and log.
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Performs the same upload without the user message or email. A Nothing array fails at Length
    ''' and is logged and rethrown like any other error.
    ''' </summary>
    Public Sub SaveFile(fileContents As Byte(), rutaFinal As String)
        Try
            rutaFinal = rutaFinal.Replace("\", "/")

            Dim request As FtpWebRequest = CType(WebRequest.Create(rutaFinal), FtpWebRequest)
            request.Method = WebRequestMethods.Ftp.UploadFile
            request.Credentials = New NetworkCredential(ftpUsername, ftpPassword)

            ' Escribir el contenido al servidor FTP
            request.ContentLength = fileContents.Length
            Using requestStream As Stream = request.GetRequestStream()
                requestStream.Write(fileContents, 0, fileContents.Length)
            End Using

            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Console.WriteLine("Upload complete. Status: " & response.StatusDescription)
            End Using

        Catch ex As Exception
            Dim errorMessage = String.Format("-- FTP UPLOAD compra -- {0} {1}", vbNewLine, ex.Message)
            Dim loggerr = New ErrorLoggerHelper()
            loggerr.LogError(errorMessage)

            Throw
        End Try
    End Sub
End Class
