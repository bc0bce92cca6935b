' Runs a Windows Forms screen where the signed-in authorizer, identified by usuarioID, reviews
' requisitions and authorizes them. Loading the form, changing the status combo or toggling the
' checkbox rebuilds the list grid from SQL queries on the shared connection conexion. Each grid
' row holds a status code, an authorization flag and a requester name, which is looked up
' separately for each row. Clicking a row fills the detail grid, the product picture and the
' header labels. The VER column or a double click opens a dialog chosen by the status code, and
' the AUTORIZAR column calls autorizar_requisicion, which updates the requisition, its dates and
' its lines and builds an HTML notification. The chosen requisition travels through idRequi, so it
' must be set from the current row before a dialog or the authorization runs.
Imports REQUISICIONES.Modulo
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Net.Mail
Imports REQUISICIONES.DbManager
Imports System.Configuration
Public Class frmRequisicionesA
    Dim GB As New DataGridViewButtonColumn

    ''' <summary>
    ''' Rebuilds the list grid from scratch. Clearing the columns also removes every row, so each
    ''' reload calls this first. Columns are named "0" to "6", so index and name match for those
    ''' seven, and the two button columns land at indexes 7 (VER) and 8 (AUTORIZAR). CellClick
    ''' depends on those two indexes.
    ''' </summary>
    Private Sub Formato_dgvRequisiciones()
        dgv_Requisiciones.Columns.Clear()
        dgv_Requisiciones.Columns.Add("0", "ESTADO")
        dgv_Requisiciones.Columns.Add("1", "ID")
        dgv_Requisiciones.Columns.Add("2", "FOLIO")
        dgv_Requisiciones.Columns.Add("3", "FECHA SOLICITUD")
        dgv_Requisiciones.Columns.Add("4", "SOLICITA")
        dgv_Requisiciones.Columns.Add("5", "ESTATUS")
        dgv_Requisiciones.Columns.Add("6", "CHECK AUTORIZA")

        Dim btnVer As New DataGridViewButtonColumn()
        btnVer.DataPropertyName = "ID"
        btnVer.Text = "VER"
        btnVer.HeaderText = ""
        btnVer.Name = "btnVer"
        ' With UseColumnTextForButtonValue set, every button shows the column's Text ("VER" or
        ' "AUTORIZAR") instead of the cell value, so rows need no value for columns 7 and 8.
        btnVer.UseColumnTextForButtonValue = True
        dgv_Requisiciones.Columns.Add(btnVer)

        Dim btnAutorizar As New DataGridViewButtonColumn()
        btnAutorizar.DataPropertyName = "ID"
        btnAutorizar.Text = "AUTORIZAR"
        btnAutorizar.HeaderText = ""
        btnAutorizar.Name = "btnAutorizar"
        btnAutorizar.UseColumnTextForButtonValue = True
        dgv_Requisiciones.Columns.Add(btnAutorizar)

        dgv_Requisiciones.Columns.Item("0").Width = 60
        dgv_Requisiciones.Columns.Item("btnVer").Width = 90
        dgv_Requisiciones.Columns.Item("btnAutorizar").Width = 90

        ' ID, status and authorization flag stay in the row but are hidden. CellClick,
        ' CellDoubleClick and CellFormatting still read them by index 1, 5 and 6 (or name "5").
        dgv_Requisiciones.Columns.Item("1").Visible = False 'id_requi
        dgv_Requisiciones.Columns.Item("6").Visible = False 'ckexck status
        dgv_Requisiciones.Columns.Item("5").Visible = False
        ' Typing column 3 as DateTime makes the format string apply to Date values added by
        ' ESCOJER_OPCION. Rows that add an already formatted string, as the status 3 filter and
        ' cargar_dgvRequisiciones do, show that string as given.
        dgv_Requisiciones.Columns.Item("3").ValueType = GetType(DateTime)
        dgv_Requisiciones.Columns.Item("3").DefaultCellStyle.Format = "dd/MM/yyyy HH:mm"

    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid, which also empties it. Column 4 holds the product id and column 5
    ''' the picture location; both are hidden but read by the click handlers.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns.Add("prod_foto", "IMAGEN")


        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(4).Visible = False
        dgv_Detalle.Columns(5).Visible = False

    End Sub
    ''' <summary>
    ''' Fills the list for the checkbox view. Requisitions must be addressed to this authorizer both
    ''' directly and through the requester's first or second authorizer, must be finished and fully
    ''' filled, must not be read yet, and must have a row in the provider table joined across
    ''' databases.
    ''' </summary>
    Private Sub cargar_dgvRequisiciones()
        ' Any exception here is caught and its message shown, and the list keeps whatever rows were
        ' added before the failure.
        Try
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("select id_requi, fecha_solicita, monto_aprobado, ProviderName, STATUS_REQUI, CHECK_AUTORIZA, R.id_usuario from requisicion R inner join [BD_RenveMex].[dbo].[UTIL_Provider] PR on R.id_proveedor = PR.Provider_ID LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario WHERE R.id_autorizante=@usuarioID AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) AND terminado=1 AND llena_full=1 AND REQUI_LEIDA=0", conexion)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            ' The requester and date readers below are opened while this reader is still open on
            ' the same connection. SqlClient allows that only when the connection has multiple
            ' active result sets enabled.
            Dim resultadoBuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()

            While resultadoBuscarRequi.Read()

                Dim buscarUsuario As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarUsuario.Parameters.AddWithValue("@id_usuario", resultadoBuscarRequi(6))
                Dim resultadoUsuario As SqlDataReader = buscarUsuario.ExecuteReader()
                resultadoUsuario.Read()

                Dim buscarFechaEntrega As New System.Data.SqlClient.SqlCommand("select ENTREGA_ESTIMADA, fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                buscarFechaEntrega.Parameters.AddWithValue("@id_requi", resultadoBuscarRequi(0))
                Dim resultadoFechaEntrega As SqlDataReader = buscarFechaEntrega.ExecuteReader()
                ' If the requisition has no row in FECHAS_REQUISICION, Read returns False, and
                ' reading a column from it in the next condition throws, which ends the loop
                ' through the Catch.
                resultadoFechaEntrega.Read()

                ' VB's Or and And do not short-circuit, so the date cell is read for every row,
                ' not only for status 2. Whichever of the two first branches matches, status 1 and
                ' 2 rows get the same values. Status 3 and 4 are added by the checks below, and
                ' any other code (say 5) adds no row.
                If resultadoBuscarRequi(4) = 1 Or (resultadoBuscarRequi(4) = 2 And CDate(resultadoFechaEntrega(1)) >= DateTime.ParseExact("12/05/2025", "dd/MM/yyyy", CultureInfo.InvariantCulture)) Then
                    ' Column 3 receives the request date as a dd/MM/yyyy string, while columns 1
                    ' and 2 both receive id_requi. Column 6 gets CHECK_AUTORIZA, which the click
                    ' handlers compare with 0.
                    dgv_Requisiciones.Rows.Add("■", resultadoBuscarRequi(0), resultadoBuscarRequi(0), Format(resultadoBuscarRequi(1), "dd/MM/yyyy"), resultadoUsuario(0), resultadoBuscarRequi(4), resultadoBuscarRequi(5))
                ElseIf resultadoBuscarRequi(4) = 2 Then
                    dgv_Requisiciones.Rows.Add("■", resultadoBuscarRequi(0), resultadoBuscarRequi(0), Format(resultadoBuscarRequi(1), "dd/MM/yyyy"), resultadoUsuario(0), resultadoBuscarRequi(4), resultadoBuscarRequi(5))
                End If
                If resultadoBuscarRequi(4) = 3 Then
                    dgv_Requisiciones.Rows.Add("■", resultadoBuscarRequi(0), resultadoBuscarRequi(0), Format(resultadoBuscarRequi(1), "dd/MM/yyyy"), resultadoUsuario(0), resultadoBuscarRequi(4), resultadoBuscarRequi(5))
                End If
                If resultadoBuscarRequi(4) = 4 Then
                    dgv_Requisiciones.Rows.Add("■", resultadoBuscarRequi(0), resultadoBuscarRequi(0), Format(resultadoBuscarRequi(1), "dd/MM/yyyy"), resultadoUsuario(0), resultadoBuscarRequi(4), resultadoBuscarRequi(5))
                End If
                ' Both per-row readers are closed before the next Read, so the nested readers
                ' don't pile up on the connection.
                resultadoUsuario.Close()
                resultadoFechaEntrega.Close()
            End While
            resultadoBuscarRequi.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try


    End Sub
    ''' <summary>
    ''' Binds the status combo to status_requisicion, showing nombre_status and returning id_status
    ''' as SelectedValue. ESCOJER_OPCION and the SelectionChangeCommitted handler branch on that
    ''' value.
    ''' </summary>
    Private Sub cargar_cmbFiltro()
        Try

            ' AND binds tighter than OR, so this returns rows with tipo_autorizante=1 and
            ' id_status=1, plus every row with id_status=3 whatever its tipo_autorizante.
            Dim Strsql As String = "SELECT * FROM status_requisicion where tipo_autorizante=1 AND id_status = 1 OR id_status = 3"
            Dim sda As New Data.SqlClient.SqlDataAdapter(Strsql, conexion)
            Dim dataTablePro As New Data.DataTable("Estatus")
            sda.Fill(dataTablePro)

            With cmbFiltro
                .DataSource = dataTablePro
                .DisplayMember = "nombre_status"
                .ValueMember = "id_status"
            End With
        Catch ex As Exception
            ' On failure the exception text is shown first, then a second box asks for the status
            ' table to be filled. The combo then keeps whatever source it had before.
            MessageBox.Show(ex.Message)
            MsgBox("Llenar Estado de requsicion")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the lines of the requisition in the current list row, taking its id from hidden column
    ''' 1. Callers must reformat dgv_Detalle first, or the lines are appended to the previous ones.
    ''' Clearing the picture first keeps the old product image from staying when the new requisition
    ''' has no lines.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        pctFotoProducto.Image = Nothing
        Dim idRequi As Integer = dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(1).Value

        ' The producto column holds a product id, which the inner query resolves to a name and
        ' picture location.
        Dim buscarDetallesRequi As New System.Data.SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        buscarDetallesRequi.Parameters.AddWithValue("@idRequi", idRequi)
        Dim resultadobuscarRequi As SqlDataReader = buscarDetallesRequi.ExecuteReader()
        While resultadobuscarRequi.Read()

            Dim buscarNombreProducto As New System.Data.SqlClient.SqlCommand("Select prod_nombre, prod_foto from productos where id_producto=@idProducto", conexion)
            buscarNombreProducto.Parameters.AddWithValue("@idProducto", resultadobuscarRequi(2))
            Dim resultadoNombreProducto As SqlDataReader = buscarNombreProducto.ExecuteReader()

            ' A line whose product id has no match in productos is left out of the grid, so the
            ' grid can show fewer lines than the requisition has.
            If resultadoNombreProducto.Read() Then
                dgv_Detalle.Rows.Add(resultadobuscarRequi(0), resultadobuscarRequi(1), resultadoNombreProducto(0), resultadobuscarRequi(3), resultadobuscarRequi(2), resultadoNombreProducto(1))
            End If
            resultadoNombreProducto.Close()

        End While
        resultadobuscarRequi.Close()

        ' Once lines exist, the first row is selected and the picture location in column 5 of the
        ' current row is loaded. An empty location clears ImageLocation.
        If dgv_Detalle.RowCount > 0 Then
            dgv_Detalle.Rows(0).Selected = True
            Dim url As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value.ToString()
            If Not String.IsNullOrEmpty(url) Then

                pctFotoProducto.ImageLocation = url
            Else
                pctFotoProducto.ImageLocation = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the Alias of the signed-in user's department in Label12. If the user has no department
    ''' row, the label keeps its previous text.
    ''' </summary>
    Private Sub obtener_departamento()
        Try
            Dim departamento As New System.Data.SqlClient.SqlCommand("SELECT Alias FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioID ", conexion)
            departamento.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadoDepartamento As SqlDataReader = departamento.ExecuteReader()
            If resultadoDepartamento.Read() Then
                Label12.Text = resultadoDepartamento(0)
            End If
            resultadoDepartamento.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the list for the status picked in cmbFiltro. It is called on load, when the
    ''' checkbox is cleared, and after any dialog or authorization returns OK. A SelectedValue of
    ''' Nothing converts to 0, so no branch runs and the grid stays empty, with Label4 showing 0.
    ''' </summary>
    Private Sub ESCOJER_OPCION()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        ' These variables are declared outside the loops, so each row overwrites them. A row is
        ' only added after every value it needs has been read.
        Dim estado, idRequi, folio As Integer
        Dim solicita As String
        Dim fecha As Date
        Dim check_exc As Boolean
        Dim id_estatus As Integer = cmbFiltro.SelectedValue()
        If id_estatus = 1 Then
            ' Filter 1 returns status 1 and 2 requisitions that aren't authorized, validated or
            ' read yet. They qualify when this user is the requisition's authorizer, or when the
            ' requisition's authorizer equals the requester's first authorizer and this user is
            ' the requester's first or second authorizer. The requester must not be a coordinating
            ' authorizer.
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("select id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  
            from requisicion R 
            LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario 
            WHERE (status_requi=@id_estatus OR status_requi='2')
            AND (R.id_autorizante=@usuarioID OR
            (R.id_autorizante = UC.id_autorizante1 AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID)))
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 and check_autoriza=0 
            AND check_valida=0 AND requi_leida=0", conexion)
            buscarRequi.Parameters.AddWithValue("@id_estatus", id_estatus)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadobuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()
            While resultadobuscarRequi.Read()
                folio = resultadobuscarRequi(0)
                idRequi = resultadobuscarRequi(0)
                estado = resultadobuscarRequi(1)
                check_exc = resultadobuscarRequi(2)
                Dim buscarSoli As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarSoli.Parameters.AddWithValue("@id_usuario", resultadobuscarRequi(3))
                Dim resultadoSoli As SqlDataReader = buscarSoli.ExecuteReader()
                ' A row is added only when both the requester name and a FECHAS_REQUISICION date
                ' are found. Requisitions missing either are skipped, with no message.
                If resultadoSoli.Read() Then
                    solicita = resultadoSoli(0)
                    Dim buscarFecha As New System.Data.SqlClient.SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                    buscarFecha.Parameters.AddWithValue("@id_requi", folio)
                    Dim resultadoFecha As SqlDataReader = buscarFecha.ExecuteReader()
                    If resultadoFecha.Read Then
                        fecha = resultadoFecha(0)
                        ' Columns 1 and 2 both get id_requi. Column 3 gets a Date, which the
                        ' column's DateTime format shows as dd/MM/yyyy HH:mm.
                        dgv_Requisiciones.Rows.Add("■", folio, idRequi, fecha, solicita, estado, check_exc)
                    End If
                    resultadoFecha.Close()
                End If
                resultadoSoli.Close()
            End While
            resultadobuscarRequi.Close()
        ElseIf id_estatus = 2 Then
            ' Filter 2 is filter 1 limited to status 2 exactly, with the same authorizer and flag
            ' conditions.
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("select id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  
            from requisicion R 
            LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario  
            WHERE status_requi= @id_estatus 
            AND (R.id_autorizante=@usuarioID OR
            (R.id_autorizante = UC.id_autorizante1 AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID)))
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 
            AND requi_leida=0 
            AND check_autoriza=0 
            AND check_valida=0", conexion)
            buscarRequi.Parameters.AddWithValue("@id_estatus", id_estatus)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadobuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()
            While resultadobuscarRequi.Read()
                folio = resultadobuscarRequi(0)
                idRequi = resultadobuscarRequi(0)
                estado = resultadobuscarRequi(1)
                check_exc = resultadobuscarRequi(2)
                Dim buscarSoli As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarSoli.Parameters.AddWithValue("@id_usuario", resultadobuscarRequi(3))
                Dim resultadoSoli As SqlDataReader = buscarSoli.ExecuteReader()
                If resultadoSoli.Read() Then
                    solicita = resultadoSoli(0)
                    Dim buscarFecha As New System.Data.SqlClient.SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                    buscarFecha.Parameters.AddWithValue("@id_requi", folio)
                    Dim resultadoFecha As SqlDataReader = buscarFecha.ExecuteReader()
                    If resultadoFecha.Read() Then
                        fecha = resultadoFecha(0)
                        dgv_Requisiciones.Rows.Add("■", folio, idRequi, fecha, solicita, estado, check_exc)
                    End If
                    resultadoFecha.Close()
                End If
                resultadoSoli.Close()
            End While
            resultadobuscarRequi.Close()
        ElseIf id_estatus = 3 Then
            ' Filter 3 takes every status from 3 up that isn't marked authorized and has at least
            ' one detail line. Unlike filters 1 and 2, it doesn't check requi_leida or
            ' check_valida.
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("SELECT id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  
            FROM requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario
            WHERE status_requi >= @id_estatus 
            AND (R.id_autorizante=@usuarioID OR
            (R.id_autorizante = UC.id_autorizante1 AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID)))
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 
            AND check_autoriza=0
            AND EXISTS (
                SELECT 1
                FROM requisicion_detalle RD
                WHERE RD.id_requi = R.id_requi
            )", conexion)
            buscarRequi.Parameters.AddWithValue("@id_estatus", id_estatus)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadobuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()
            ' Finally closes the outer reader even if a row throws. The exception still leaves
            ' this method, because there is no Catch here.
            Try
            While resultadobuscarRequi.Read()
                Dim buscarSoli As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarSoli.Parameters.AddWithValue("@id_usuario", resultadobuscarRequi(3))
                Dim resultadoSoli As SqlDataReader = buscarSoli.ExecuteReader()
                ' Read's result isn't checked here. A requester or date that isn't found makes the
                ' column access below throw, unlike filters 1 and 2, which skip such rows.
                resultadoSoli.Read()

                Dim buscarFechaE As New System.Data.SqlClient.SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                buscarFechaE.Parameters.AddWithValue("@id_requi", resultadobuscarRequi(0))
                Dim resultadoFechaE As SqlDataReader = buscarFechaE.ExecuteReader()
                resultadoFechaE.Read()

                ' Column 3 gets a dd/MM/yyyy string here, not a Date, so the grid's HH:mm format
                ' doesn't apply to these rows.
                dgv_Requisiciones.Rows.Add("■", resultadobuscarRequi(0), resultadobuscarRequi(0), Format(resultadoFechaE(0), "dd/MM/yyyy"), resultadoSoli(0), resultadobuscarRequi(1), resultadobuscarRequi(2))
                resultadoSoli.Close()
                resultadoFechaE.Close()

            End While
            Finally
            resultadobuscarRequi.Close()
            End Try
            resultadobuscarRequi.Close()
        End If
        ' Label4 shows how many rows the grid holds after the reload.
        Label4.Text = dgv_Requisiciones.RowCount
    End Sub
    ''' <summary>
    ''' Fills the header labels for the current list row. Limpiar_panel runs just before it, so any
    ''' label left untouched here shows its cleared value.
    ''' </summary>
    Private Sub cargar_panelDatos()
        Dim idUsuario As Integer = 0
        Dim idRequi As Integer = dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(1).Value

        ' The inner joins need both a business unit and a FECHAS_REQUISICION row. Without them no
        ' row comes back, idUsuario stays 0 and the labels keep their cleared values.
        Dim DatosGenerales As New System.Data.SqlClient.SqlCommand("SELECT 
            fecha_emision,
            fecha_revision, 
            fecha_autorizacion,
            fecha_concretada,            
            R.id_usuario,
            UN.nombre_unidadNegocio,
            UserO.nombre_completo
        FROM REQUISICION R
        INNER JOIN UnidadNegocio UN ON R.id_unidadNegocio = UN.id_unidadNegocio
        INNER JOIN fechas_requisicion ON R.id_requi = fechas_requisicion.id_requi  
        LEFT JOIN Usuarios UserO ON UserO.id_usuario = R.IdUserCreated
        WHERE R.id_requi =@idRequi ", conexion)
        DatosGenerales.Parameters.AddWithValue("@idRequi", idRequi)

        Dim resultadoDatosGen As SqlDataReader = DatosGenerales.ExecuteReader()
        ' Each label is set only when its column isn't DBNull. lblUnidadNegocio and lblCreadaPor
        ' aren't reset by Limpiar_panel, so a null there keeps the previous requisition's text.
        While resultadoDatosGen.Read()

            lblFolio.Text = idRequi

            If Not resultadoDatosGen(0) Is DBNull.Value Then
                lblFechaSolic.Text = Format(resultadoDatosGen(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not resultadoDatosGen(4) Is DBNull.Value Then
                idUsuario = resultadoDatosGen(4)
            End If
            If Not resultadoDatosGen(5) Is DBNull.Value Then
                lblUnidadNegocio.Text = resultadoDatosGen(5)
            End If
            If Not resultadoDatosGen(6) Is DBNull.Value Then
                lblCreadaPor.Text = resultadoDatosGen(6)
            End If
        End While
        resultadoDatosGen.Close()
        ' Looks up the requester from idUsuario. With idUsuario at 0, a user with that id must
        ' exist, or lblSolicita keeps "-".
        Dim departamento As New System.Data.SqlClient.SqlCommand("SELECT nombre_completo, nombre_departamento FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        departamento.Parameters.AddWithValue("@idUsuario", idUsuario)
        Dim resultadoDepartamento As SqlDataReader = departamento.ExecuteReader()
        If resultadoDepartamento.Read() Then
            lblSolicita.Text = resultadoDepartamento(0)
        End If
        resultadoDepartamento.Close()
        ' lblAutoriza shows the user stored in id_validacion of the requisition. If that is empty
        ' or unmatched, the label keeps "-".
        Dim autorizado As New System.Data.SqlClient.SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        autorizado.Parameters.AddWithValue("@idRequi", idRequi)
        Dim resultadoAuto As SqlDataReader = autorizado.ExecuteReader()
        While resultadoAuto.Read()
            If Not resultadoAuto(0) Is DBNull.Value Then
                lblAutoriza.Text = resultadoAuto(0)
            End If
        End While
        resultadoAuto.Close()
    End Sub
    ''' <summary>
    ''' Resets folio, requester, authorizer and request date to placeholders before the next
    ''' requisition is loaded.
    ''' </summary>
    Private Sub Limpiar_panel()
        'folio 
        lblFolio.Text = "0000"
        'soli 
        lblSolicita.Text = "-"
        'autorizo 
        lblAutoriza.Text = "-"
        'fechas
        lblFechaSolic.Text = "-"
    End Sub
    ''' <summary>
    ''' Order matters. The grids are formatted first, then the combo is bound, because
    ''' ESCOJER_OPCION reads cmbFiltro.SelectedValue. Right after binding, that value is the first
    ''' status row's id_status.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Formato_dgvRequisiciones()
        formato_DgvDetalle()
        obtener_departamento()
        cargar_cmbFiltro()
        ESCOJER_OPCION()
        Label4.Text = dgv_Requisiciones.RowCount
    End Sub
    Private Sub cmbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFiltro.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Rebuilds the list when the user commits a new status. Its queries are stricter than
    ''' ESCOJER_OPCION's: this user must be both the requisition's authorizer and the requester's
    ''' first or second authorizer. Filter 3 here asks for check_autoriza=1, while ESCOJER_OPCION
    ''' asks for 0.
    ''' </summary>
    Private Sub cmbFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFiltro.SelectionChangeCommitted
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim estado, idRequi, folio As Integer
        Dim solicita As String
        Dim fecha As Date
        Dim check_exc As Boolean
        Dim id_estatus As Integer = cmbFiltro.SelectedValue()


        If id_estatus = 1 Then
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("select id_requi, status_requi, check_autoriza, R.ID_USUARIO  from requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario  WHERE (status_requi=@id_estatus OR status_requi = '2')  and R.id_autorizante=@usuarioID AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) AND UC.CoordinadorAutorizante = 0 AND terminado=1 and check_autoriza=0 and check_valida=0 and requi_leida=0", conexion)
            buscarRequi.Parameters.AddWithValue("@id_estatus", id_estatus)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadobuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()

            While resultadobuscarRequi.Read()
                idRequi = resultadobuscarRequi(0)
                folio = resultadobuscarRequi(0)
                estado = resultadobuscarRequi(1)
                check_exc = resultadobuscarRequi(2)

                Dim buscarSoli As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarSoli.Parameters.AddWithValue("@id_usuario", resultadobuscarRequi(3))
                Dim resultadoSoli As SqlDataReader = buscarSoli.ExecuteReader()
                resultadoSoli.Read()

                ' Read's result isn't checked, so a requester that isn't found makes this access
                ' throw. Nothing in this handler catches it.
                solicita = resultadoSoli(0)
                Dim buscarFecha As New System.Data.SqlClient.SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                buscarFecha.Parameters.AddWithValue("@id_requi", idRequi)
                Dim resultadoFecha As SqlDataReader = buscarFecha.ExecuteReader()
                If resultadoFecha.Read() Then
                    fecha = resultadoFecha(0)
                End If

                ' In filter 1 the row is added even when no date row exists. fecha then keeps the
                ' previous row's date, or Date's default value for the first row.
                dgv_Requisiciones.Rows.Add("■", idRequi, folio, fecha, solicita, estado, check_exc)
                resultadoFecha.Close()
                resultadoSoli.Close()

            End While
            resultadobuscarRequi.Close()
        ElseIf id_estatus = 2 Then
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("select id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  from requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario  WHERE status_requi= @id_estatus  and R.id_autorizante=@usuarioID AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) AND UC.CoordinadorAutorizante = 0 AND terminado=1 and requi_leida=0 AND check_autoriza=0 AND check_valida=0", conexion)
            buscarRequi.Parameters.AddWithValue("@id_estatus", id_estatus)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadobuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()

            While resultadobuscarRequi.Read()
                idRequi = resultadobuscarRequi(0)
                folio = resultadobuscarRequi(0)
                estado = resultadobuscarRequi(1)
                check_exc = resultadobuscarRequi(2)
                Dim buscarSoli As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarSoli.Parameters.AddWithValue("@id_usuario", resultadobuscarRequi(3))
                Dim resultadoSoli As SqlDataReader = buscarSoli.ExecuteReader()
                resultadoSoli.Read()
                solicita = resultadoSoli(0)

                Dim buscarFecha As New System.Data.SqlClient.SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                buscarFecha.Parameters.AddWithValue("@id_requi", idRequi)
                Dim resultadoFecha As SqlDataReader = buscarFecha.ExecuteReader()
                resultadoFecha.Read()
                ' Filter 2 reads the date without checking Read, so a missing date row throws
                ' here.
                fecha = resultadoFecha(0)
                dgv_Requisiciones.Rows.Add("■", idRequi, folio, fecha, solicita, estado, check_exc)
                resultadoFecha.Close()
                resultadoSoli.Close()
            End While
            resultadobuscarRequi.Close()
            ' Column 8 is the AUTORIZAR button, hidden for filters 2 and 3. It only comes back
            ' when Formato_dgvRequisiciones rebuilds the columns.
            dgv_Requisiciones.Columns(8).Visible = False
        ElseIf id_estatus = 3 Then
            ' Status 3 or higher that is already marked authorized and has at least one detail
            ' line.
            Dim buscarRequi As New System.Data.SqlClient.SqlCommand("select id_requi, status_requi, check_autoriza, R.ID_USUARIO 
            FROM requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario
            WHERE status_requi >=@id_estatus 
            AND R.id_autorizante=@usuarioID 
            AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) 
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 and check_autoriza=1
             AND EXISTS (
                SELECT 1
                FROM requisicion_detalle RD
                WHERE RD.id_requi = R.id_requi
            )", conexion)
            buscarRequi.Parameters.AddWithValue("@id_estatus", id_estatus)
            buscarRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultadobuscarRequi As SqlDataReader = buscarRequi.ExecuteReader()
            While resultadobuscarRequi.Read()
                idRequi = resultadobuscarRequi(0)
                folio = resultadobuscarRequi(0)
                estado = resultadobuscarRequi(1)
                check_exc = resultadobuscarRequi(2)
                Dim buscarSoli As New System.Data.SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario= @id_usuario", conexion)
                buscarSoli.Parameters.AddWithValue("@id_usuario", resultadobuscarRequi(3))
                Dim resultadoSoli As SqlDataReader = buscarSoli.ExecuteReader()
                If resultadoSoli.Read Then
                    solicita = resultadoSoli(0)
                    Dim buscarFecha As New System.Data.SqlClient.SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @id_requi", conexion)
                    buscarFecha.Parameters.AddWithValue("@id_requi", idRequi)
                    Dim resultadoFecha As SqlDataReader = buscarFecha.ExecuteReader()
                    If resultadoFecha.Read Then
                        fecha = resultadoFecha(0)
                        ' As in ESCOJER_OPCION, a row needs both a requester name and a date row.
                        ' Requisitions missing either are skipped.
                        dgv_Requisiciones.Rows.Add("■", idRequi, folio, fecha, solicita, estado, check_exc)

                    End If
                    resultadoFecha.Close()

                End If
                resultadoSoli.Close()

            End While
            resultadobuscarRequi.Close()
            dgv_Requisiciones.Columns(8).Visible = False
            resultadobuscarRequi.Close()
            dgv_Requisiciones.Columns(8).Visible = False
        End If
        Label4.Text = dgv_Requisiciones.RowCount
    End Sub
    ''' <summary>
    ''' Checking the box switches the list to cargar_dgvRequisiciones and locks the combo so its
    ''' filter can't apply. Clearing it unlocks the combo and reloads with its current status.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            cmbFiltro.Enabled = False
            Formato_dgvRequisiciones()
            formato_DgvDetalle()
            cargar_dgvRequisiciones()
        Else
            cmbFiltro.Enabled = True
            Formato_dgvRequisiciones()
            formato_DgvDetalle()

            ESCOJER_OPCION()

        End If
    End Sub

    ''' <summary>
    ''' Handles any click in the list. It clears the detail grid, then stops if no row is current.
    ''' Otherwise it loads the lines, clears and refills the header panel, and acts on the button
    ''' columns 7 (VER) and 8 (AUTORIZAR).
    ''' </summary>
    Private Sub dgv_Requisiciones_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellClick

        ' The detail grid is cleared before the CurrentRow check, so clicking while no row is
        ' current still leaves it empty.
        formato_DgvDetalle()
        If dgv_Requisiciones.CurrentRow Is Nothing Then Exit Sub
        cargar_dgvDetalle()
        Limpiar_panel()
        cargar_panelDatos()

        ' Column 7 opens the dialog for the row's status. idRequi is set from hidden column 1
        ' first, so the dialog works on this row.
        If dgv_Requisiciones.CurrentCell.ColumnIndex = 7 Then
            dgv_Requisiciones.BeginEdit(True)
            If dgv_Requisiciones.RowCount = 0 Then
            Else
                Dim ESTADO, SOLICITA As Integer
                ESTADO = 0
                idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value
                ESTADO = dgv_Requisiciones.CurrentRow.Cells(5).Value
                ' Column 6 may hold a Boolean. Converted to Integer, False gives 0 and True gives
                ' -1, so only an unauthorized status 1 row opens frmFirmarRequisicion.
                SOLICITA = dgv_Requisiciones.CurrentRow.Cells(6).Value
                If ESTADO = 1 Then
                    If SOLICITA = 0 Then
                        ' When a dialog returns OK, the department label and the list are reloaded
                        ' so the row reflects its new state. Any other result leaves the grid as
                        ' it is.
                        If frmFirmarRequisicion.ShowDialog = Windows.Forms.DialogResult.OK Then
                            obtener_departamento()
                            Formato_dgvRequisiciones()
                            formato_DgvDetalle()
                            ESCOJER_OPCION()
                        End If
                    End If
                ElseIf ESTADO = 2 Then
                    If frmRequiRevision.ShowDialog = Windows.Forms.DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                ElseIf ESTADO = 3 Then
                    If frmRequiAutorizada.ShowDialog = Windows.Forms.DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                ElseIf ESTADO = 4 Then
                    If frmRequiValidadaA.ShowDialog = Windows.Forms.DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()

                    End If
                End If
            End If
        End If

        ' Column 8 authorizes the current row after confirmation. idRequi is set first because
        ' autorizar_requisicion reads it.
        If dgv_Requisiciones.CurrentCell IsNot Nothing AndAlso dgv_Requisiciones.CurrentCell.ColumnIndex = 8 Then
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value
            dgv_Requisiciones.BeginEdit(True)
            If dgv_Requisiciones.RowCount = 0 Then
            Else
                If MsgBox("¿Desea autorizar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                    autorizar_requisicion()
                    ' If this form was opened with ShowDialog, setting DialogResult closes it and
                    ' returns OK to the caller. The reloads below still run first.
                    DialogResult = Windows.Forms.DialogResult.OK
                    formato_DgvDetalle()
                    Formato_dgvRequisiciones()
                    obtener_departamento()
                    ' The combo is rebound before ESCOJER_OPCION, so the list reloads with the
                    ' first status again, not the one the user had picked.
                    cargar_cmbFiltro()
                    ESCOJER_OPCION()
                    Label4.Text = dgv_Requisiciones.RowCount
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Double-clicking a row opens the same status-based dialog as the VER button, without
    ''' reloading the detail grid or the panel first.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellDoubleClick

        If dgv_Requisiciones.RowCount = 0 Then
        Else
            Dim estado, soli As Integer
            estado = 0
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value
            estado = dgv_Requisiciones.CurrentRow.Cells(5).Value
            soli = dgv_Requisiciones.CurrentRow.Cells(6).Value
            If estado = 1 Then
                If soli = 0 Then
                    If frmFirmarRequisicion.ShowDialog = Windows.Forms.DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                End If
            ElseIf estado = 2 Then
                If frmRequiRevision.ShowDialog = Windows.Forms.DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    formato_DgvDetalle()
                    ESCOJER_OPCION()
                End If
            ElseIf estado = 3 Then
                If frmRequiAutorizada.ShowDialog = Windows.Forms.DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    formato_DgvDetalle()
                    ESCOJER_OPCION()
                End If
            ElseIf estado = 4 Then
                If frmRequiValidadaA.ShowDialog = Windows.Forms.DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    formato_DgvDetalle()
                    ESCOJER_OPCION()
                End If
            End If
        End If
    End Sub
    Private Sub dgv_Requisiciones_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellContentClick
    End Sub
    ''' <summary>
    ''' Colors the "■" marker in cell 0 according to the row's hidden status in column "5". It works
    ''' for any column other than "0", so the marker's color is set while the row's other cells are
    ''' formatted.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Requisiciones.CellFormatting
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "0" Then
            ' This sets the whole grid's default selection text color on every call, not just this
            ' cell's.
            dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White
            Dim cell As DataGridViewCell = dgv_Requisiciones.Rows(e.RowIndex).Cells("5")
            ' CStr turns an Integer status into text, so 1 and "1" match alike. Status codes
            ' outside 1 to 4 keep the marker's existing color.
            If CStr(cell.Value) = "1" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 201, 0)
            End If
            If CStr(cell.Value) = "2" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 23, 0)
            End If
            If CStr(cell.Value) = "3" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(11, 70, 25)
            End If
            If CStr(cell.Value) = "4" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(117, 49, 136)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the picture for the clicked detail line. Convert.ToString turns Nothing or DBNull into
    ''' an empty string, which clears the image.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        If dgv_Detalle.RowCount > 0 Then
            Dim url As String = Convert.ToString(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value)
            If Not String.IsNullOrEmpty(url) Then
                pctFotoProducto.ImageLocation = url
            Else
                pctFotoProducto.Image = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Authorizes the requisition in idRequi. It sets status 3 and the authorized flag, stamps the
    ''' revision and authorization dates, and marks every line as status 3. It then gathers names,
    ''' the business unit and the line table into an HTML notification, which ends in a DbManager
    ''' call. The updates run one by one with no transaction, so a later failure leaves the earlier
    ''' ones in place.
    ''' </summary>
    Private Sub autorizar_requisicion()
        Dim AutorizanteRequis As String = String.Empty
        Dim CorreoAutoriza As String = String.Empty
        Dim NombreCompleto As String = String.Empty
        Dim Departamento As String = String.Empty
        Dim UnidadNegocio As String = String.Empty

        ' The timestamp is sent as a dd/MM/yyyy HH:mm:ss string. SQL Server converts it to the
        ' column's type, so it has to match the server's date settings.
        Dim hoy As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        ' Cambiar estado requisición
        Using comando As New SqlCommand("UPDATE REQUISICION SET OBSERVACION_AUTORIZA='NA', status_requi=3, check_autoriza='1', check_valida='0' WHERE id_requi = @idRequi", conexion)
            ' OBSERVACION_AUTORIZA is set to 'NA', and check_valida is reset to '0' at the same
            ' time as check_autoriza is set to '1'.
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            comando.ExecuteNonQuery()
        End Using
        ' Guardar fechas
        Using comandofecha As New SqlCommand("UPDATE fechas_requisicion SET fecha_autorizacion=@fechaAutorizacion, fecha_revision=@fechaAutorizacion WHERE id_requi = @idRequi", conexion)
            ' The same timestamp fills both fecha_autorizacion and fecha_revision.
            comandofecha.Parameters.AddWithValue("@fechaAutorizacion", hoy)
            comandofecha.Parameters.AddWithValue("@idRequi", idRequi)
            comandofecha.ExecuteNonQuery()
        End Using
        ' Actualizar partidas
        Using comandoUpteDetalle As New SqlCommand("UPDATE requisicion_detalle SET status_partida=3 WHERE id_requi = @idRequi", conexion)
            comandoUpteDetalle.Parameters.AddWithValue("@idRequi", idRequi)
            comandoUpteDetalle.ExecuteNonQuery()
        End Using


        ' Definir el usuario por el ID
        Dim solicitanteID As Integer = 0
        ' Both ids stay 0 if the requisition isn't found. The later lookups then search for id 0.
        Dim unidadNegocioID As Integer = 0

        Using comando As New SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = comando.ExecuteReader()
                If reader.Read() Then
                    ' The column is turned into text and then implicitly back into Integer, so a
                    ' null id_usuario gives an empty string and the conversion throws.
                    solicitanteID = reader("id_usuario").ToString()
                    unidadNegocioID = reader("id_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' The name found from usuarioRequi is replaced below by the lookup for solicitanteID
        ' whenever that user exists. It only survives when the requester lookup finds nothing.
        Using comando As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comando.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Using reader As SqlDataReader = comando.ExecuteReader()
                If reader.Read() Then
                    NombreCompleto = reader("nombre_completo").ToString()
                End If
            End Using
        End Using

        ' Obtener la unidad de negocio


        Using comando As New SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            comando.Parameters.AddWithValue("@id_unidadNegocio", unidadNegocioID)
            Using reader As SqlDataReader = comando.ExecuteReader()
                If reader.Read() Then
                    UnidadNegocio = reader("nombre_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' Definir el usuario por el ID
        Using comando As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            ' Reads the signed-in authorizer's mail address, name and department. They fill the
            ' "Autoriza" and "Segmento de Negocio" lines of the body.
            comando.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using reader As SqlDataReader = comando.ExecuteReader()
                If reader.Read() Then
                    CorreoAutoriza = reader("correo").ToString()
                    AutorizanteRequis = reader("nombre_completo").ToString()
                    Departamento = reader("nombre_departamento").ToString()
                End If
            End Using
        End Using


        ' Definir el usuario por el ID
        Using comando As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comando.Parameters.AddWithValue("@usuarioRequi", solicitanteID)
            Using reader As SqlDataReader = comando.ExecuteReader()
                If reader.Read() Then
                    NombreCompleto = reader("nombre_completo").ToString()
                End If
            End Using
        End Using

        ' Lista para almacenar los correos electrónicos
        Dim correos As New List(Of String())

        ' Conectar y ejecutar la consulta
        Using comando As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)
            Using reader As SqlDataReader = comando.ExecuteReader()
                ' Iterar sobre los resultados y agregar los correos electrónicos a la lista
                While reader.Read()
                    correos.Add({reader("correo").ToString(), reader("nombre_usuario").ToString()})
                End While
            End Using
        End Using

        'DETALLES DE LA REQUISICION
        Dim tablaHTML As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>"
        tablaHTML &= "<tr style='background-color: #eee;'>"
        tablaHTML &= "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>"
        tablaHTML &= "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>"
        tablaHTML &= "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>"
        tablaHTML &= "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>"
        tablaHTML &= "</tr>"

        Using comando As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = comando.ExecuteReader()
                While reader.Read()
                    Dim Cantidad As Integer = reader("cantidad")
                    Dim idProducto As Integer = reader("producto")
                    ' motivo is assigned straight to a String, so a DBNull value there throws
                    ' before the product lookup.
                    Dim Motivo As String = reader("motivo")

                    Using comando1 As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        comando1.Parameters.AddWithValue("@idProducto", idProducto)
                        Using reader1 As SqlDataReader = comando1.ExecuteReader()
                            If reader1.Read() Then
                                Dim producto As String = reader1("prod_nombre").ToString()
                                Dim unidad As String = reader1("UNIDAD_TIPO").ToString()
                                ' A null product description shows as "NA" in the DETALLES column.
                                Dim descripcion As String = If(IsDBNull(reader1("prod_descripcion")), "NA", reader1("prod_descripcion").ToString())

                                tablaHTML &= "<tr style='border: 1px solid #ccc;'>"
                                tablaHTML &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", Cantidad)
                                tablaHTML &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0} ({1})</td>", producto, unidad)
                                tablaHTML &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", Motivo)
                                tablaHTML &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", descripcion)
                                tablaHTML &= "</tr>"
                            End If

                        End Using
                    End Using
                End While
            End Using
        End Using

        tablaHTML &= "</table>"
        ' Contenido del correo electrónico
        Dim body As String = "<h1><font color=""#FDA856"">Saludos</font></h1>" &
                     "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" &
                     String.Format("<font color=""#666666""><b>Unidad de Negocio:</b> {0}</font><br>", UnidadNegocio) &
                     String.Format("<font color=""#666666""><b>Folio:</b> {0}</font><br>", idRequi) &
                     String.Format("<font color=""#666666""><b>Solicita:</b> {0}</font><br>", NombreCompleto) &
                     String.Format("<font color=""#666666""><b>Autoriza:</b> {0}</font><br>", AutorizanteRequis) &
                     String.Format("<font color=""#666666""><b>Segmento de Negocio:</b> {0}</font><br><br>", Departamento) &
                     String.Format("<h3><b>Lista de productos que han sido solicitados:</b></h3>{0}", tablaHTML) &
                     "<br><font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"


        ' Crear el mensaje de correo electrónico
        Dim message As New MailMessage()
        message.From = New MailAddress("notificaciones@empresa.example")
        ' The folio shown to readers is the requisition id, in the form "#123" for id 123.
        message.Subject = String.Format("Se ha autorizado una requisición con Folio: #{0}", idRequi)
        message.Body = body
        message.IsBodyHtml = True
        message.Priority = MailPriority.Normal

        ' The only recipient is the address stored under the EmailShopping app setting.
        message.To.Add(ConfigurationManager.AppSettings("EmailShopping"))

        ' No SMTP call is made here. The recipient, subject and body go to
        ' DbManager.InsertEmailFailed with the status text "Attempt", followed by the sent
        ' confirmation. If that call throws, it is repeated with the exception message in place of
        ' "Attempt", and no message box is shown.
        Try
            Dim dbManager As New DbManager()
            dbManager.InsertEmailFailed(ConfigurationManager.AppSettings("EmailShopping"), String.Format("Se ha autorizado una requisición con Folio: #{0}", idRequi), body, "Attempt")
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            Dim dbManager As New DbManager()
            dbManager.InsertEmailFailed(ConfigurationManager.AppSettings("EmailShopping"), String.Format("Se ha autorizado una requisición con Folio: #{0}", idRequi), body, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it responds to no event on its own. It sends a fixed plain-text
    ''' test message through SmtpClient on port 587 with SSL and a 10000 ms (10 second) timeout. The
    ''' password is read from the app setting keyed by the sender account name.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)

        ' Crear el mensaje de correo electrónico
        Dim message As New MailMessage()
        message.From = New MailAddress("notificaciones@empresa.example")
        message.To.Add("sistemas@empresa.example") ' Reemplaza con el correo del destinatario
        message.Subject = "Asunto del correo"
        message.Body = "Este es el cuerpo del mensaje."
        message.IsBodyHtml = False

        ' Configurar el cliente SMTP
        Dim smtpClient As New SmtpClient("mail.empresa.example") With {
            .Port = 587,
            .Credentials = New Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example")),
            .EnableSsl = True,
            .Timeout = 10000
        }

        ' Enviar el correo electrónico
        Try
            ' Send blocks until the server answers or the timeout passes. Any failure, including a
            ' timeout, ends in the error box below.
            smtpClient.Send(message)
            MsgBox("Correo enviado exitosamente.")
        Catch ex As Exception
            MsgBox("Error al enviar el correo: " & ex.Message)
        End Try
    End Sub

End Class
