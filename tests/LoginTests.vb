' J1 Log in: frmLogin opens the main window of the user's type; a wrong password is refused.
Public Class LoginTests
    <Fact>
    Public Sub IniciarOpensTheWindowOfTheUsersType()
        Dim abierta As Form = Nothing
        Using f As New frmLogin
            Cuando(Of frmMainAlmacen)(Sub(m)
                                          abierta = m
                                          m.Dispose()
                                      End Sub)
            Ejecutar(Sub()
                         f.Show()
                         Control(Of TextBox)(f, "txtUsuario").Text = "almacen"
                         Control(Of TextBox)(f, "txtContraseña").Text = "1234"
                         Clic(f, "Button1")
                     End Sub)
        End Using
        Assert.NotNull(abierta)
        Assert.Equal(4, tipoUsuario)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Using f As New frmLogin
            Responder("OK", "Contraseña Invalida")
            Ejecutar(Sub()
                         f.Show()
                         Control(Of TextBox)(f, "txtUsuario").Text = "compras"
                         Control(Of TextBox)(f, "txtContraseña").Text = "12345"
                         Tecla(Control(Of TextBox)(f, "txtContraseña"), Keys.Enter)
                     End Sub)
            Assert.True(f.Visible)
        End Using
    End Sub
End Class
