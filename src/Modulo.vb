' Keeps application-wide state that every form shares in public fields, and offers lookups against
' the Usuarios table over one shared connection. abrirConexion must run before any lookup, because
' each one queries through conexion. usuarioRegistrado loads the logged-in user's id, business
' unit, department and type into module fields, while the other functions return a single value
' such as a password, user type or approver id. Errors go to a message box and a default value is
' returned instead of an exception.
Imports System.Configuration

Module Modulo
    ''' <summary>
    ''' Every lookup below uses conexion; conexion1 is opened alongside it, and conexionAgro is
    ''' never assigned in this module.
    ''' </summary>
    Public conexion, conexionAgro, conexion1 As SqlClient.SqlConnection 'Aquí se declara la conexión para trabajar con todos los formularios
    ''' <summary>
    ''' Shared by usuarioRegistrado, contraseña, idAutorizante2 and idValida, so each call
    ''' overwrites the command and reader left by the previous one.
    ''' </summary>
    Public comando As SqlClient.SqlCommand
    Public respuesta As SqlClient.SqlDataReader
    ''' <summary>
    ''' usuarioID, unidadNegocioUsuario, departamentoUsuario and tipoUsuario are filled by
    ''' usuarioRegistrado; usuarioRequi is not set here.
    ''' </summary>
    Public usuarioID, unidadNegocioUsuario, departamentoUsuario, tipoUsuario, usuarioRequi As Integer 'Variable para guardar el id_usuario en login
    Public idRequi, idProveedor, idDepartamento, idAutorizante, idProducto, idDetalle, IOpcListaCompras As Integer
    Public IId_ListaCompra, IId_ListaCompraRecepcion, IIdRequisicionDetalle As Integer
    Public SrutaFirma As String
    Public opcSeleccionada, idProductoModificar As Integer
    Public SRuta As String = "\Requisiciones\" 'Ruta donde se guardan los archivos al cargar una requisicion
    Public UNIDADSELECCIONADA As String = "UNIDAD PRINCIPAL" ' Declaración de variable
    Public IISingleLista As Boolean = False
    Public isGerencia As Boolean = False
    Public isShopping As Boolean = False
    Public isShoppingEditingRequi As Boolean = False
    Public asociarFacturaServicio As Boolean = False

    'Abrir la conexión
    Public Sub abrirConexion()
        ' Both connections come from the "REQUISDb" connection string in the application config.
        ' Calling this again replaces the fields with new open connections without closing the old
        ' ones.
        conexion = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString) 'Aquí se asigna la conexión con el servidor y el nombre de la base de datos
        conexion.Open() 'Se abre la conexión
        conexion1 = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString)
        conexion1.Open()

    End Sub
    'FUNCION PARA VALIDAR QUE EL USUARIO EXISTA
    Public Function usuarioRegistrado(ByVal nombreUsuario As String) As Boolean

        Dim existeCuenta = False
        Try
            ' Select * makes the positional reads below depend on the table's column order.
            comando = New SqlClient.SqlCommand("Select * from Usuarios where nombre_usuario=@nombreUsuario", conexion)
            comando.Parameters.AddWithValue("@nombreUsuario", nombreUsuario)
            respuesta = comando.ExecuteReader

            If respuesta.Read Then
                usuarioID = respuesta(0)
                unidadNegocioUsuario = respuesta(12)
                departamentoUsuario = respuesta(9)
                tipoUsuario = respuesta(8)
                existeCuenta = True

            End If

            ' The reader must be closed before the next ExecuteReader on conexion, because a
            ' SqlConnection allows only one open reader unless multiple active result sets are
            ' enabled.
            respuesta.Close()

        Catch ex As Exception
            If respuesta IsNot Nothing Then respuesta.Close()
            MsgBox(ex.ToString)
        End Try

        Return existeCuenta

    End Function
    'FUNCION PARA OBTENER LA CONTRASEÑA DEL USUARIO
    Public Function contraseña(ByVal nombreUsuario As String) As String

        ' A user who is not found and a failed query both return an empty string.
        Dim contra = ""

        Try
            comando = New SqlClient.SqlCommand("Select contraseña_usuario from Usuarios where nombre_usuario=@nombreUsuario", conexion)
            comando.Parameters.AddWithValue("@nombreUsuario", nombreUsuario)
            respuesta = comando.ExecuteReader

            If respuesta.Read Then
                contra = respuesta("contraseña_usuario")

            End If

            respuesta.Close()

        Catch ex As Exception
            If respuesta IsNot Nothing Then respuesta.Close()
            MsgBox(ex.ToString)
        End Try

        Return contra

    End Function
    Public Function ConsultarTipoUsuario(ByVal nombreUsuario As String) As Integer
        ' This local shadows the module-level tipoUsuario, so neither overload changes the
        ' logged-in user's stored type.
        Dim tipoUsuario As Integer = -1

        Try


            Dim query = "SELECT IdTipoUsuario FROM Usuarios WHERE nombre_Usuario = @nombreUsuario"
            ' These Using locals shadow the module fields comando and respuesta, so those fields
            ' are left untouched and the reader is closed even when an exception is thrown.
            Using comando As New SqlClient.SqlCommand(query, conexion)
                comando.Parameters.AddWithValue("@nombreUsuario", nombreUsuario)

                Using respuesta = comando.ExecuteReader()
                    If respuesta.Read() Then
                        tipoUsuario = Convert.ToInt32(respuesta("IdTipoUsuario"))

                    End If

                End Using
            End Using


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return tipoUsuario
    End Function
    ''' <summary>
    ''' Same lookup keyed by id_usuario instead of the login name, and it also returns -1 when no
    ''' row is found or the query fails.
    ''' </summary>
    Public Function ConsultarTipoUsuario(ByVal idUsuario As Integer) As Integer
        Dim tipoUsuario As Integer = -1

        Try
            Dim query = "SELECT IdTipoUsuario FROM Usuarios WHERE id_usuario = @idUsuario"
            Using comando As New SqlClient.SqlCommand(query, conexion)
                comando.Parameters.AddWithValue("@idUsuario", idUsuario)

                Using respuesta = comando.ExecuteReader()
                    If respuesta.Read() Then
                        tipoUsuario = Convert.ToInt32(respuesta("IdTipoUsuario"))

                    End If

                End Using
            End Using


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return tipoUsuario
    End Function
    ''' <summary>
    ''' Runs the same query as idAutorizante1 and returns id_autorizante1. A NULL value makes
    ''' Convert.ToInt32 throw, which shows the message and returns -1.
    ''' </summary>
    Public Function idCordinador(usuario As Integer) As Integer
        Dim autorizante As Integer = -1
        Try
            Dim query = "SELECT id_autorizante1 FROM Usuarios WHERE id_usuario = @usuario"
            Using comando As New SqlClient.SqlCommand(query, conexion)
                comando.Parameters.AddWithValue("@usuario", usuario)

                Using respuesta = comando.ExecuteReader()

                    If respuesta.Read() Then
                        autorizante = Convert.ToInt32(respuesta("id_autorizante1"))
                    End If

                End Using
            End Using

            ' Retorna el id del autorizante

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return autorizante
    End Function
    Public Function idAutorizante1(usuario As Integer) As Integer
        Dim autorizante As Integer = -1
        Try
            Dim query = "SELECT id_autorizante1 FROM Usuarios WHERE id_usuario = @usuario"
            Using comando As New SqlClient.SqlCommand(query, conexion)
                comando.Parameters.AddWithValue("@usuario", usuario)

                Using respuesta = comando.ExecuteReader()

                    If respuesta.Read() Then
                        autorizante = Convert.ToInt32(respuesta("id_autorizante1"))
                    End If

                End Using
            End Using

            ' Retorna el id del autorizante

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return autorizante
    End Function


    'FUNCION SACAR EL ID_AUTORIZANTE2
    Public Function idAutorizante2(ByVal usuario As Integer) As Integer

        ' Defaults to 0 rather than -1 when no row is found or the query fails.
        Dim autorizante As Integer

        Try
            comando = New SqlClient.SqlCommand("Select id_autorizante2 from Usuarios where id_usuario = @usuario ", conexion)
            comando.Parameters.AddWithValue("@usuario", usuario)
            respuesta = comando.ExecuteReader

            If respuesta.Read Then

                ' "ID_AUTORIZANTE2" still finds id_autorizante2 because SqlDataReader falls back
                ' to a case-insensitive column-name match.
                autorizante = respuesta("ID_AUTORIZANTE2")
            End If

            respuesta.Close()

        Catch ex As Exception
            If respuesta IsNot Nothing Then respuesta.Close()
            MsgBox(ex.ToString)
        End Try

        Return autorizante

    End Function
    'FUNCION SACAR EL ID_VALIDA
    Public Function idValida(ByVal usuario As Integer) As Integer

        Dim valida As Integer

        Try
            comando = New SqlClient.SqlCommand("Select id_valida from Usuarios where id_usuario = @usuario ", conexion)
            comando.Parameters.AddWithValue("@usuario", usuario)
            respuesta = comando.ExecuteReader

            If respuesta.Read Then

                valida = respuesta("ID_VALIDA")
            End If

            respuesta.Close()

        Catch ex As Exception
            If respuesta IsNot Nothing Then respuesta.Close()
            MsgBox(ex.ToString)
        End Try

        Return valida

    End Function
End Module
