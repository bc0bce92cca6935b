Imports System.Data.SqlClient
Imports System.Reflection

' J59: mail that a job queued (DbManager.InsertEmailFailed) goes out when frmLogin starts
' (ReSendFailedEmails, over SMTP with STARTTLS to the mail host the code names) and is marked sent.
Public Class MailTests
    <Fact>
    Public Sub QueuedMailIsSentAndMarked()
        abrirConexion()
        Dim subject = "PRUEBA COLA " & Guid.NewGuid().ToString("N")
        Call New DbManager().InsertEmailFailed("compras@empresa.example", subject, "<p>hola</p>", "Attempt")
        GetType(frmLogin).GetMethod("ReSendFailedEmails", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New frmLogin(), Nothing)
        Dim cmd As New SqlCommand("SELECT Status FROM FailedEmails WHERE Subject = @s", conexion)
        cmd.Parameters.AddWithValue("@s", subject)
        Assert.Equal(1, CInt(cmd.ExecuteScalar()))
    End Sub
End Class
