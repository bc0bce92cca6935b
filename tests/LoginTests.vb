Imports System.IO

' Login and session through frmLogin and the main windows, and the queued mail that frmLogin sends as it opens.
Public Class LoginTests
    Private Shared Sub Escribir(f As frmLogin, usuario As String, clave As String)
        Control(Of TextBox)(f, "txtUsuario").Text = usuario
        Control(Of TextBox)(f, "txtContraseña").Text = clave
    End Sub

    ' "Iniciar" and Enter in the password box open the window of the user's type; a wrong password is refused.
    <Fact>
    Public Sub LoginOpensTheWindowOfTheUsersType()
        Dim abiertas As New List(Of Form)
        Dim abierta = Sub(m As Form)
                          abiertas.Add(m)
                          m.Dispose()
                      End Sub
        Using f As New frmLogin
            Cuando(Of frmPanelAdministrador)(abierta)
            Ejecutar(Sub()
                         f.Show()
                         Escribir(f, "admin", "1234")
                         Clic(f, "Button1")
                     End Sub)
        End Using
        Using f As New frmLogin
            Cuando(Of frmPanelAdministrador)(abierta)
            Ejecutar(Sub()
                         f.Show()
                         Escribir(f, "admin", "1234")
                         Tecla(Control(Of TextBox)(f, "txtContraseña"), Keys.Enter)
                     End Sub)
        End Using
        Assert.Equal(2, abiertas.Count)
        Assert.Equal(5, tipoUsuario)
        Using f As New frmLogin
            Responder("OK", "Contraseña Invalida")
            Ejecutar(Sub()
                         f.Show()
                         Escribir(f, "compras", "12345")
                         Tecla(Control(Of TextBox)(f, "txtUsuario"), Keys.Enter)
                     End Sub)
            Assert.True(f.Visible)
        End Using
    End Sub

    ' Purchasing (type 3) logging in by Enter, in the password box or the user box, works as purchasing, as with "Iniciar".
    <Fact>
    Public Sub PurchasingLoginByEnterWorksAsPurchasing()
        Dim vistos As New List(Of Boolean)
        For Each caja In {"txtContraseña", "txtUsuario"}
            isShopping = False
            Using f As New frmLogin
                Cuando(Of frmMainValida)(Sub(m)
                                             vistos.Add(isShopping)
                                             m.Dispose()
                                         End Sub)
                Ejecutar(Sub()
                             f.Show()
                             Escribir(f, "compras", "1234")
                             Tecla(Control(Of TextBox)(f, caja), Keys.Enter)
                         End Sub)
            End Using
        Next
        Assert.Equal({True, True}, vistos.ToArray())
    End Sub

    ' With "Recordar contraseña" ticked the next login comes filled in; a params.txt among the temporary files
    ' (user and password encrypted) logs in by itself.
    <Fact>
    Public Sub RemembersTheUserAndLogsInFromParams()
        Using f As New frmLogin
            Cuando(Of frmMainAutoriza)(Sub(m) m.Dispose())
            Ejecutar(Sub()
                         f.Show()
                         Escribir(f, "autoriza", "1234")
                         Control(Of CheckBox)(f, "CheckBox1").Checked = True
                         Clic(f, "Button1")
                     End Sub)
        End Using
        Using f As New frmLogin
            f.Show()
            Assert.Equal("autoriza", Control(Of TextBox)(f, "txtUsuario").Text)
            Assert.Equal("1234", Control(Of TextBox)(f, "txtContraseña").Text)
        End Using
        Dim params = Path.Combine(Path.GetTempPath(), "params.txt")
        File.WriteAllText(params, EncryptionHelper.Encrypt("solicita") & "|" & EncryptionHelper.Encrypt("1234"))
        Try
            Dim abierta As Form = Nothing
            Using f As New frmLogin
                Cuando(Of frmMainSolicita)(Sub(m)
                                               abierta = m
                                               m.Dispose()
                                           End Sub)
                Ejecutar(Sub() f.Show())
            End Using
            Assert.NotNull(abierta)
        Finally
            File.Delete(params)
        End Try
    End Sub

    ' The remembered password (the box is ticked by default) is kept in the user settings protected, not as typed;
    ' the next login still comes filled in with it, as it does from a password saved before in plain text.
    <Fact>
    Public Sub TheRememberedPasswordIsNotSavedAsTyped()
        Using f As New frmLogin
            Cuando(Of frmMainAutoriza)(Sub(m) m.Dispose())
            Ejecutar(Sub()
                         f.Show()
                         Escribir(f, "autoriza", "1234")
                         Clic(f, "Button1")
                     End Sub)
        End Using
        Assert.NotEqual("1234", Global.REQUISICIONES.My.MySettings.Default.password)
        Using f As New frmLogin
            f.Show()
            Assert.Equal("1234", Control(Of TextBox)(f, "txtContraseña").Text)
        End Using
        Global.REQUISICIONES.My.MySettings.Default.password = "1234"
        Using f As New frmLogin
            f.Show()
            Assert.Equal("1234", Control(Of TextBox)(f, "txtContraseña").Text)
        End Using
    End Sub

    ' Leaving a main window asks "¿Esta seguro de salir del programa?"; No keeps it open (Yes ends the process).
    <Fact>
    Public Sub LeavingAsksAndNoKeepsTheWindow()
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Responder("No", "salir del programa")
            Ejecutar(Sub() Clic(m, "Button9"))
            Assert.True(m.Visible)
        End Using
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Responder("No", "salir del programa")
            Ejecutar(Sub() Clic(m, "btnSalir"))
            Assert.True(m.Visible)
        End Using
    End Sub

    ' Mail a job queued (DbManager.InsertEmailFailed) goes out over SMTP when frmLogin opens and is marked sent.
    <Fact>
    Public Sub QueuedMailIsSentWhenTheLoginOpens()
        abrirConexion()
        Dim asunto = "PRUEBA COLA " & Guid.NewGuid().ToString("N")
        Call New DbManager().InsertEmailFailed("compras@empresa.example", asunto, "<p>hola</p>", "Attempt")
        Using f As New frmLogin
            f.Show()
        End Using
        Assert.Equal(1, CInt(Valor("SELECT Status FROM FailedEmails WHERE Subject = @p0", asunto)))
        Assert.Contains(Directory.GetFiles(Path.Combine("..", "mail"), "*.eml"), Function(p) File.ReadAllText(p).Contains(asunto))
    End Sub

    ' A queued mail whose body holds a mailbox-full error (5.7.13) is not sent again: support gets an alert instead,
    ' and the mail stays queued.
    <Fact>
    Public Sub QueuedMailboxFullErrorAlertsSupport()
        abrirConexion()
        Dim asunto = "PRUEBA BUZON " & Guid.NewGuid().ToString("N")
        Dim antes = Directory.GetFiles(Path.Combine("..", "mail"), "*.eml")
        Call New DbManager().InsertEmailFailed("compras@empresa.example", asunto, "<p>552 5.7.13 Mailbox is full</p>", "Attempt")
        Try
            Using f As New frmLogin
                f.Show()
            End Using
            Dim nuevos = Directory.GetFiles(Path.Combine("..", "mail"), "*.eml").Except(antes).Select(Function(p) File.ReadAllText(p)).ToList()
            Assert.Contains(nuevos, Function(t) t.Contains("REQUISICIONES - ERROR CORREOS") AndAlso t.Contains("sistemas@empresa.example"))
            Assert.DoesNotContain(nuevos, Function(t) t.Contains(asunto))
            Assert.Equal(0, CInt(Valor("SELECT Status FROM FailedEmails WHERE Subject = @p0", asunto)))
        Finally
            Valor("UPDATE FailedEmails SET Status = 1 WHERE Subject = @p0", asunto)   ' the next logins alert no more
        End Try
    End Sub
End Class
