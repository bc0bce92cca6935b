' Stand-in for the company's mail servers (the host names the program sends to resolve to 127.0.0.1):
' a local SMTP server on ports 25 and 587, built on the SmtpServer package. It offers STARTTLS with a
' self-signed certificate, accepts any login, and writes every message it receives as an .eml file
' into the mail folder, where a person can read it.
' Usage: MailServer <mailFolder> <cert.pem> <key.pem>
Imports System.IO
Imports System.Buffers
Imports System.Threading
Imports System.Security.Cryptography.X509Certificates
Imports SmtpServer
Imports SmtpServer.Authentication
Imports SmtpServer.Protocol
Imports SmtpServer.Storage

Module MailServer
    Private folder As String

    Sub Main(args As String())
        folder = args(0)
        Directory.CreateDirectory(folder)
        Dim pem = X509Certificate2.CreateFromPemFile(args(1), args(2))
        Dim cert = X509CertificateLoader.LoadPkcs12(pem.Export(X509ContentType.Pfx), Nothing)
        Dim options = New SmtpServerOptionsBuilder().ServerName("mail.empresa.example").
            Endpoint(Sub(b) b.Endpoint(New System.Net.IPEndPoint(System.Net.IPAddress.Loopback, 25)).AllowUnsecureAuthentication(True).SupportedSslProtocols(Security.Authentication.SslProtocols.Tls Or Security.Authentication.SslProtocols.Tls12).Certificate(cert)).
            Endpoint(Sub(b) b.Endpoint(New System.Net.IPEndPoint(System.Net.IPAddress.Loopback, 587)).AllowUnsecureAuthentication(True).SupportedSslProtocols(Security.Authentication.SslProtocols.Tls Or Security.Authentication.SslProtocols.Tls12).Certificate(cert)).Build()
        Dim services As New ComponentModel.ServiceProvider()
        services.Add(New EmlStore())
        services.Add(New AnyUser())
        Dim server As New SmtpServer.SmtpServer(options, services)
        server.StartAsync(CancellationToken.None).Wait()
    End Sub

    Private Class EmlStore
        Inherits MessageStore
        Public Overrides Function SaveAsync(context As ISessionContext, transaction As IMessageTransaction, buffer As ReadOnlySequence(Of Byte), cancellationToken As CancellationToken) As Task(Of SmtpResponse)
            File.WriteAllBytes(Path.Combine(folder, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".eml"), buffer.ToArray())
            Return Task.FromResult(SmtpResponse.Ok)
        End Function
    End Class

    Private Class AnyUser
        Inherits UserAuthenticator
        Public Overrides Function AuthenticateAsync(context As ISessionContext, user As String, password As String, cancellationToken As CancellationToken) As Task(Of Boolean)
            Return Task.FromResult(True)
        End Function
    End Class
End Module
