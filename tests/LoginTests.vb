' J1 Log in: frmLogin looks the user up and compares the password through Modulo's functions.
Public Class LoginTests
    <Fact>
    Public Sub FindsUserAndItsTypeAndRefusesWrongPassword()
        abrirConexion()
        Assert.True(usuarioRegistrado("compras"))
        Assert.Equal(3, tipoUsuario)
        Assert.Equal(3, ConsultarTipoUsuario("compras"))
        Assert.True(usuarioID > 0)
        Assert.True(contraseña("compras").Equals("1234"))
        Assert.False(contraseña("compras").Equals("12345"))
        Assert.False(usuarioRegistrado("nadie"))
    End Sub
End Class
