' Logs a user in and opens the main window that matches the user's type. On load it resends queued
' failed notification emails. It then fills the credentials either from a temp parameter file,
' which starts a login at once, or from user settings, where the password is kept protected for
' the current Windows user. The button and Enter in either text box share one check: the user must
' be registered and the stored password must equal the typed one exactly. A successful login hides
' this form and shows the chosen main form modally, so the handler waits until that window closes.
Imports System.IO
Imports System.Net.Mail
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Text

Public Class frmLogin
    ''' <summary>
    ''' Checks the user, compares passwords case-sensitively with String.Equals, and remembers the
    ''' credentials when asked. It then warns a developer running under a debugger about production
    ''' settings and routes by user type.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If (usuarioRegistrado(txtUsuario.Text)) Then
            Dim pass As String = contraseña(txtUsuario.Text)
            If (pass.Equals(txtContraseña.Text)) Then
                If CheckBox1.Checked Then
                    My.Settings.usuario = txtUsuario.Text
                    ' The password goes through Proteger, so the setting holds Base64 of protected
                    ' bytes rather than the typed text.
                    My.Settings.password = Proteger(txtContraseña.Text)
                    My.Settings.Save()
                End If
                Me.Hide()

                Dim conexioristrong = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString

                ' Both warnings appear only while a debugger is attached.
                If Debugger.IsAttached AndAlso IsProductionConnection(conexioristrong) Then
                    MessageBox.Show("Advertencia: Estas corriendo el programa con una conexion en produccion!", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                If Debugger.IsAttached AndAlso IsKeysProduction() Then
                    MessageBox.Show("Advertencia: Estas usando variables globales de ua conexion a produccion!", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If


                ' ConsultarTipoUsuario is called again in each ElseIf, so a type-4 user causes
                ' four lookups. Types 1 to 5 each open one main form, and any other value opens
                ' nothing while this form stays hidden.
                If ConsultarTipoUsuario(txtUsuario.Text) = 1 Then
                    frmMainSolicita.ShowDialog()
                ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 2 Then
                    frmMainAutoriza.ShowDialog()
                ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 3 Then
                    ' Type 3 is the only branch that sets the shared isShopping flag before its
                    ' form opens.
                    isShopping = True
                    frmMainValida.ShowDialog()
                ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 4 Then
                    frmMainAlmacen.ShowDialog()
                ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 5 Then
                    frmPanelAdministrador.ShowDialog()
                End If
            Else : MsgBox("Contraseña Invalida", MsgBoxStyle.Critical)
            End If
        Else : MsgBox("El Usuario: " & txtUsuario.Text & " no se encuentra registrado")
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Setting Cancel lets a caller that showed this form with ShowDialog see that the login
        ' was abandoned.
        Me.DialogResult = DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        End
    End Sub

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' abrirConexion runs first because ReSendFailedEmails runs its UPDATE commands on the
        ' shared conexion.
        abrirConexion()
        ReSendFailedEmails()
        txtContraseña.UseSystemPasswordChar = True
        ' A params.txt in the user's temp folder takes precedence over the saved settings. It must
        ' hold user and password, each encrypted, split by one '|'. For example, "A|B" fills both
        ' fields and clicks Button1, while "A|B|C" splits into three parts and fills nothing.
        Dim tempFile As String = Path.Combine(Path.GetTempPath(), "params.txt")
        If File.Exists(tempFile) Then
            Dim content As String = File.ReadAllText(tempFile)
            Dim parts As String() = content.Split("|"c)
            If parts.Length = 2 Then
                txtUsuario.Text = EncryptionHelper.Decrypt(parts(0))
                txtContraseña.Text = EncryptionHelper.Decrypt(parts(1))
                Button1.PerformClick()
            End If

        Else
            ' Reached only without params.txt. It restores the remembered user and password.
            If My.Settings.usuario IsNot Nothing Then
                txtUsuario.Text = My.Settings.usuario
            End If

            If My.Settings.password IsNot Nothing Then
                Try
                    ' Reverses Proteger: Base64 decode, then unprotect for the current Windows
                    ' user. A value that is not Base64, or was protected by another account,
                    ' throws and falls to the Catch.
                    txtContraseña.Text = Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(My.Settings.password), Nothing, DataProtectionScope.CurrentUser))
                Catch ex As Exception
                    ' A password saved before in plain text does not unprotect: it is read as it is.
                    txtContraseña.Text = My.Settings.password
                End Try
            End If
        End If
        ' Changing Checked to True raises CheckedChanged only if it was False, and that handler
        ' then saves the current fields back to the settings.
        CheckBox1.Checked = True

    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' While CheckBox2 is checked the password is shown in clear.
        If CheckBox2.Checked Then
            txtContraseña.UseSystemPasswordChar = False
        Else
            txtContraseña.UseSystemPasswordChar = True
        End If
    End Sub

    ''' <summary>
    ''' Enter here runs the same login as Button1 but neither saves the credentials nor shows the
    ''' debugger warnings. Any exception is shown with its full text.
    ''' </summary>
    Private Sub txtUsuario_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUsuario.KeyDown
        Dim pass As String

        If e.KeyCode = Keys.Enter Then
            Try


                If (usuarioRegistrado(txtUsuario.Text)) Then


                    pass = contraseña(txtUsuario.Text)
                    If (pass.Equals(txtContraseña.Text)) Then
                        Me.Hide()
                        If ConsultarTipoUsuario(txtUsuario.Text) = 1 Then
                            frmMainSolicita.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 2 Then
                            frmMainAutoriza.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 3 Then
                            isShopping = True
                            frmMainValida.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 4 Then
                            frmMainAlmacen.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 5 Then
                            frmPanelAdministrador.ShowDialog()
                        End If
                    Else : MsgBox("Contraseña Invalida", MsgBoxStyle.Critical)
                    End If

                Else : MsgBox("El Usuario: " & txtUsuario.Text & " no se encuentra registrado")
                End If


            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

    End Sub

    Private Sub txtUsuario_TextChanged(sender As Object, e As EventArgs) Handles txtUsuario.TextChanged

    End Sub

    ''' <summary>
    ''' Enter here matches Button1, remembering the credentials when CheckBox1 is checked. It skips
    ''' the debugger warnings and catches exceptions, which Button1 does not.
    ''' </summary>
    Private Sub txtContraseña_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContraseña.KeyDown
        Dim pass As String

        If e.KeyCode = Keys.Enter Then
            Try


                If (usuarioRegistrado(txtUsuario.Text)) Then
                    pass = contraseña(txtUsuario.Text)
                    If (pass.Equals(txtContraseña.Text)) Then
                        If CheckBox1.Checked Then
                            My.Settings.usuario = txtUsuario.Text
                            My.Settings.password = Proteger(txtContraseña.Text)
                            My.Settings.Save()
                        End If
                        Me.Hide()
                        If ConsultarTipoUsuario(txtUsuario.Text) = 1 Then
                            frmMainSolicita.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 2 Then
                            frmMainAutoriza.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 3 Then
                            isShopping = True
                            frmMainValida.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 4 Then
                            frmMainAlmacen.ShowDialog()
                        ElseIf ConsultarTipoUsuario(txtUsuario.Text) = 5 Then
                            frmPanelAdministrador.ShowDialog()

                        End If

                    Else : MsgBox("Contraseña Invalida", MsgBoxStyle.Critical)
                    End If

                Else : MsgBox("El Usuario: " & txtUsuario.Text & " no se encuentra registrado")
                End If


            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub


    Private Sub txtContraseña_TextChanged(sender As Object, e As EventArgs) Handles txtContraseña.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Checking stores the current user and protected password. Unchecking clears only the
        ' password, so the user name stays remembered, and Save runs in both cases.
        If CheckBox1.Checked Then
            My.Settings.usuario = txtUsuario.Text
            My.Settings.password = Proteger(txtContraseña.Text)
        Else
            My.Settings.password = Nothing
        End If
        My.Settings.Save()
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs)
    End Sub

    ' The remembered password is kept in the user settings protected for the current user, as Base64.
    Private Function Proteger(texto As String) As String
        ' CurrentUser scope means only the same Windows account can unprotect the value. No extra
        ' entropy is passed, matching the Nothing given to Unprotect in frmLogin_Load.
        Return Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(texto), Nothing, DataProtectionScope.CurrentUser))
    End Function

    Private Function IsProductionConnection(connectionString As String) As Boolean
        ' Looks for fixed production server markers. The first two checks lower-case the string
        ' first and the third compares it as written. Or evaluates all three checks.
        Return connectionString.ToLower().Contains("srvprod") Or connectionString.ToLower().Contains("192.168.2.100") Or connectionString.Contains("203.0.113.11,1433")
    End Function
    Private Function IsKeysProduction() As Boolean
        Dim testEmail As String
        ' The configuration counts as production when the EmailShopping address, in lower case,
        ' contains a fixed marker.
        testEmail = ConfigurationManager.AppSettings("EmailShopping")
        Return testEmail.ToLower().Contains("comprasnotificaciones")
    End Function


    ''' <summary>
    ''' Resends each row returned by GetEmailFailed through one shared SMTP client. A row must carry
    ''' the Subject, Body, EmailAddress and Id entries.
    ''' </summary>
    Private Function ReSendFailedEmails()
        Dim manager As New DbManager()
        Dim failedEmails As List(Of Dictionary(Of String, Object)) = manager.GetEmailFailed()

        Dim smtpClient As New SmtpClient("mail.empresa.example")
        smtpClient.Port = 587
        ' The SMTP password is read from AppSettings under a key equal to the sender address.
        smtpClient.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        smtpClient.EnableSsl = True
        ' Timeout is in milliseconds, so each send waits at most 20 seconds.
        smtpClient.Timeout = 20000

        If failedEmails IsNot Nothing Then
            For Each email In failedEmails
                Dim mail As New MailMessage()
                mail.From = New MailAddress("notificaciones@empresa.example")
                mail.Subject = email("Subject")
                mail.Body = email("Body")
                mail.IsBodyHtml = True
                mail.Priority = MailPriority.Normal
                mail.To.Add(email("EmailAddress"))
                Dim ctsend As Boolean = False
                ' The empty Catch swallows any send or update failure so the loop goes on to the
                ' next row, and such a row keeps its Status.
                Try
                    ' A stored body containing "5.7.13" or "Mailbox is full" records a delivery
                    ' error that resending would repeat. Support is alerted instead, and the row's
                    ' Status is left unchanged.
                    If Not ((email("Body").ToString.Contains("5.7.13")) Or (email("Body").ToString.Contains("Mailbox is full"))) Then
                        smtpClient.Send(mail)
                        ctsend = True
                        ' Status becomes 1 only after Send returns without an exception. The @id
                        ' parameter carries the row's Id.
                        Dim updateCommand As String = "UPDATE [FailedEmails] SET [Status] = 1 WHERE Id = @id"
                        Dim command As New SqlClient.SqlCommand(updateCommand, conexion)
                        command.Parameters.AddWithValue("@id", email("Id"))
                        command.ExecuteNonQuery()
                    Else
                        mail = New MailMessage()
                        mail.From = New MailAddress("notificaciones@empresa.example")
                        mail.Subject = "REQUISICIONES - ERROR CORREOS"
                        mail.Body = "<p>HAY UN <strong>ERROR</strong> QUE IMPIDE ENVIAR CORREOS, REVISAR BASE DE DATOS PARA MAS DETALLES</p>"
                        mail.IsBodyHtml = True
                        mail.Priority = MailPriority.Normal
                        ' The alert goes to the EmailSupport address from AppSettings, once for
                        ' every such row.
                        mail.To.Add(ConfigurationManager.AppSettings("EmailSupport"))
                        smtpClient.Send(mail)
                    End If
                Catch
                End Try
            Next
        End If
    End Function
End Class
