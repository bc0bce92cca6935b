' Sets up and manages a new requisition form. It builds the detail grid columns, clears the
' inputs, and runs SQL against the shared open connection `conexion` for the current `usuarioID`.
' abrir_requisicion inserts an open REQUISICION row, and obtener_folioRequi then reads that user's
' highest id_requi into lblFolio and idRequi, so it picks up the new row when called after the
' insert. obtener_firmas and obtener_departamento fill the signature picture and the department
' label. Eliminar_folioRequi deletes the unfinished rows for the folio shown in lblFolio, and
' every database method except abrir_requisicion handles its own errors with a message box.
Imports System.Windows
Imports System.Data.SqlClient
Imports System.Configuration
Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears and rebuilds every column on each call, which also drops any rows already in the
    ''' grid.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("detalle", "DETALLE")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("ruta", "ruta imagen")
        dgv_Detalle.Columns.Add("segmento", "DEPARTAMENTO")
        dgv_Detalle.Columns.Add("unidad_tipo", "Unidad de medida")
        ' Hides ID and the image path by position, so adding a column before index 5 would hide
        ' the wrong column.
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(5).Visible = False

    End Sub
    Private Sub Limpiar_Campos()
        ' Vaciar los campos de la interfaz
        txtCantidad.Text = ""
        txtMotivo.Text = ""
        txtObservaciones.Text = ""
        ' Zero is also the value obtener_folioRequi assigns when the user has no requisitions.
        idRequi = 0
        cmbDescripcionProducto.SelectedIndex = -1
    End Sub

    Private Sub formato_DgvArchivo()
    End Sub

    Private Sub abrir_requisicion()
        ' Expects conexion to be open already. Errors are shown to the user and then passed on
        ' to the caller, so the next steps do not run.
        Try
            ' 1. Insertar datos en la tabla REQUISICION
            Using cmdInsert As New SqlClient.SqlCommand("INSERT INTO REQUISICION (id_usuario, status_requi, terminado) VALUES (@usuarioID, @statusRequi, @terminado)", conexion)
                cmdInsert.Parameters.AddWithValue("@usuarioID", usuarioID)
                ' Status 1 with terminado 0 marks the requisition as open, and Eliminar_folioRequi
                ' only removes rows whose flag is still 0.
                cmdInsert.Parameters.AddWithValue("@statusRequi", 1)
                cmdInsert.Parameters.AddWithValue("@terminado", 0)
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            MessageBox.Show("Error al insertar datos: " & ex.Message)
            Throw
        End Try
    End Sub

    Private Sub obtener_folioRequi()
        Try
            ' Takes the highest id of this user's requisitions, so a user with ids 7 and 12 gets
            ' 12; MAX returns NULL when the user has none.
            Using cmdMax As New SqlClient.SqlCommand("SELECT MAX(id_requi) FROM requisicion WHERE id_usuario = @usuarioID", conexion)
                cmdMax.Parameters.AddWithValue("@usuarioID", usuarioID)
                Using reader As SqlClient.SqlDataReader = cmdMax.ExecuteReader()
                    If reader.Read() Then
                        ' A NULL result appears as folio "0" and sets idRequi to 0.
                        lblFolio.Text = If(IsDBNull(reader(0)), "0", reader(0).ToString())
                        idRequi = CInt(If(IsDBNull(reader(0)), 0, reader(0)))
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' The error is not re-thrown, so lblFolio and idRequi keep whatever values they had
            ' before.
            MessageBox.Show("Error al obtener el máximo id_requi: " & ex.Message)
        End Try


    End Sub

    Private Sub obtener_firmas()
        ' 3. Obtener el nombre del archivo de la firma desde la tabla USUARIOS

        Try
            Using cmdFirma As New SqlClient.SqlCommand("SELECT firma_usuario FROM USUARIOS WHERE id_usuario = @usuarioID", conexion)
                cmdFirma.Parameters.AddWithValue("@usuarioID", usuarioID)
                Using reader As SqlClient.SqlDataReader = cmdFirma.ExecuteReader()
                    If reader.Read() Then
                        ' The FilePath setting and the stored name are joined with no separator,
                        ' so "C:\firmas\" plus "sign.png" gives "C:\firmas\sign.png".
                        Dim nombreArchivoFirma As String = String.Format("{0}{1}", ConfigurationManager.AppSettings("FilePath"), reader(0).ToString())

                        ' A value containing "http" is accepted without a file check, a local path
                        ' must exist, and an empty stored name always leads to the not-found
                        ' message.
                        If Not String.IsNullOrEmpty(reader(0).ToString()) AndAlso (nombreArchivoFirma.Contains("http") OrElse System.IO.File.Exists(nombreArchivoFirma)) Then
                            ' Setting ImageLocation makes the PictureBox load the image from that
                            ' path or URL.
                            pctFirmaSolic.ImageLocation = nombreArchivoFirma

                        Else
                            MessageBox.Show("El archivo de la firma no se encontró.")
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al obtener la firma del usuario: " & ex.Message)
        End Try

    End Sub

    Private Sub obtener_departamento()
        Try
            ' Crear un comando SQL con el UsuarioID proporcionado para obtener el nombre del departamento
            Dim cmd As New SqlCommand("SELECT nombre_departamento, Departamento.id_departamento FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento WHERE id_usuario = @UsuarioID", conexion)
            cmd.Parameters.AddWithValue("@UsuarioID", usuarioID)

            ' Ejecutar el comando y obtener el resultado
            Dim reader As SqlDataReader = cmd.ExecuteReader()

            If reader.Read() Then
                ' Si se encontró un valor, asignarlo al label
                Label12.Text = reader("nombre_departamento").ToString()
                ' The department id changes only when a row is found; otherwise it keeps its
                ' previous value.
                IDDEPARTAMENTOSELECION = CInt(reader("id_departamento"))
            Else
                ' Si no se encontró un valor, mostrar un mensaje en el label
                Label12.Text = "Departamento no encontrado"
            End If

            ' Cerrar el DataReader
            reader.Close()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub Eliminar_folioRequi()
        Try
            ' Borrar registro de la tabla REQUISICION_DETALLE
            Using cmdDeleteDetalle As New SqlClient.SqlCommand("DELETE FROM requisicion_detalle WHERE id_requi = @idRequi AND terminado_detalle = 0", conexion)
                ' The folio comes from the label text, so it must still hold the value that
                ' obtener_folioRequi wrote.
                cmdDeleteDetalle.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                cmdDeleteDetalle.ExecuteNonQuery()
            End Using
            ' Borrar registro de la tabla REQUISICION
            Using CMDdeleterequi As New SqlClient.SqlCommand("DELETE FROM requisicion WHERE id_requi = @idRequi AND terminado = 0", conexion)
                CMDdeleterequi.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                CMDdeleterequi.ExecuteNonQuery()
            End Using


            ' Borrar registro de la tabla ARCHIVOS
            Using cmdDeleteArchivos As New SqlClient.SqlCommand("DELETE FROM archivos WHERE id_requi = @idRequi AND terminado_archivos = 0", conexion)
                cmdDeleteArchivos.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                cmdDeleteArchivos.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            ' The deletes are separate commands, so if a later one fails, the rows already deleted
            ' by earlier ones stay deleted.
            MessageBox.Show("Error al borrar registros: " & ex.Message)
        End Try

    End Sub

End Class
