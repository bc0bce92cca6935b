' A Windows Forms screen for an approver: it lists the requisitions assigned to the current user,
' shows their lines and header data, and authorizes them. On load, on each filter change and after
' each action, the requisition grid is rebuilt from scratch. It is then filled from SQL Server
' queries scoped by usuarioID, using nested readers on the shared conexion. Clicking a row loads
' its detail lines, product image and header panel. The VER button or a double-click opens a
' dialog chosen by the requisition's status, and AUTORIZAR moves the requisition and its lines to
' status 3 and composes an HTML notification. Whenever a dialog returns OK or an authorization
' runs, the grid is reloaded so the new status is reflected.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO.Path
Imports System.Net.Mail

''' <summary>
''' The selected requisition is always identified through hidden column 1 of the requisition grid's
''' current row, and the status and check values in hidden columns 5 and 6 decide which dialog a row
''' opens.
''' </summary>
Public Class frmRequisicionesA
    Private colBoton As New DataGridViewButtonColumn()

    ''' <summary>
    ''' Rebuilds the requisition grid's layout. Data columns are keyed "0" to "6", so each name
    ''' equals its index, and the two button columns land at index 7 (VER) and index 8 (AUTORIZAR),
    ''' which the click and filter handlers test by number. Every Rows.Add in this form passes seven
    ''' values in the order of columns 0 to 6, so inserting a column here shifts all of those.
    ''' </summary>
    Private Sub Formato_dgvRequisiciones()
        Me.dgv_Requisiciones.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        ' On this unbound grid, removing every column also removes every row, so each caller gets
        ' an empty grid to refill.
        Me.dgv_Requisiciones.Columns.Clear()
        Me.dgv_Requisiciones.Columns.Add("0", "ESTADO")
        Me.dgv_Requisiciones.Columns.Add("1", "ID") ' ESTE NO SE USA, SOLO PARA ID DE REQUISICION 
        Me.dgv_Requisiciones.Columns.Add("2", "FOLIO") ' ESTE SI SE USA PARA VISUALIZAR 
        Me.dgv_Requisiciones.Columns.Add("3", "FECHA SOLICITUD")
        Me.dgv_Requisiciones.Columns.Add("4", "SOLICITA")
        Me.dgv_Requisiciones.Columns.Add("5", "ESTATUS")
        Me.dgv_Requisiciones.Columns.Add("6", "CHECK AUTORIZA")

        Dim action As DataGridViewButtonColumn = New DataGridViewButtonColumn()
        action.DataPropertyName = "ID"
        action.Text = "VER"
        action.HeaderText = ""
        action.Name = "btnVer"
        ' The button shows its fixed text in every row, so the seven values added per row fill
        ' only the data columns and leave the buttons alone.
        action.UseColumnTextForButtonValue = True
        Me.dgv_Requisiciones.Columns.Add(action)

        Dim action2 As DataGridViewButtonColumn = New DataGridViewButtonColumn()
        action2.DataPropertyName = "ID"
        action2.Text = "AUTORIZAR"
        action2.HeaderText = ""
        action2.Name = "btnAutorizar"
        action2.UseColumnTextForButtonValue = True
        Me.dgv_Requisiciones.Columns.Add(action2)

        ' Ajustes adicionales
        Me.dgv_Requisiciones.Columns("0").Width = 60
        Me.dgv_Requisiciones.Columns("btnVer").Width = 90
        Me.dgv_Requisiciones.Columns("btnAutorizar").Width = 90

        ' Column 1 holds the id that every handler reads through Cells(1), so it must stay at
        ' index 1 even though it is hidden. Columns 5 (status) and 6 (authorization check) are
        ' also hidden, yet they drive both the dialog choice and the status colour.
        Me.dgv_Requisiciones.Columns("1").Visible = False
        Me.dgv_Requisiciones.Columns("6").Visible = False
        Me.dgv_Requisiciones.Columns("5").Visible = False

        ' This format applies only to cells holding DateTime values. The filter handlers add Date
        ' values, which show date and time, while cargar_dgvRequisiciones and option 3 of
        ' ESCOJER_OPCION add "dd/MM/yyyy" strings, which show as they are.
        Me.dgv_Requisiciones.Columns("3").ValueType = GetType(DateTime)
        Me.dgv_Requisiciones.Columns("3").DefaultCellStyle.Format = "dd/MM/yyyy HH:mm"

    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid. Clearing its columns also empties its rows, so calling this before
    ''' cargar_dgvDetalle keeps one requisition's lines from piling onto the next. Index 4 keeps the
    ''' product id and index 5 the photo path; both are hidden but still read.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgv_Detalle.Columns.Clear()
        Me.dgv_Detalle.Columns.Add("ID", "ID")
        Me.dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        Me.dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        Me.dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        Me.dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        Me.dgv_Detalle.Columns.Add("prod_foto", "IMAGEN")

        Me.dgv_Detalle.Columns(0).Visible = False
        Me.dgv_Detalle.Columns(0).Visible = False
        Me.dgv_Detalle.Columns(4).Visible = False
        Me.dgv_Detalle.Columns(5).Visible = False

    End Sub
    ''' <summary>
    ''' Fills the grid with the user's requisitions that are finished, fully filled in and not yet
    ''' read; this is the list shown while CheckBox1 is ticked. For each row it opens two more
    ''' readers on the same connection while the outer reader is still open, which SqlClient permits
    ''' only when the connection allows multiple active result sets.
    ''' </summary>
    Private Sub cargar_dgvRequisiciones()
        ' A failure shows its message and leaves the grid with whatever rows were added before it.
        Try
            ' The INNER JOIN to the provider table drops requisitions whose id_proveedor has no
            ' match. The user must be both the requisition's autorizante and one of the
            ' requester's two autorizantes. Values are read by position (0, 1, 4, 5 and 6), so
            ' reordering the select list changes what lands in the grid.
            Dim comando1 As New SqlCommand("select id_requi, fecha_solicita, monto_aprobado, ProviderName, STATUS_REQUI, CHECK_AUTORIZA, R.id_usuario from requisicion R " &
                                           "LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario " &
                                           "inner join [BD_RenveMex].[dbo].[UTIL_Provider] PR on R.id_proveedor = PR.Provider_ID " &
                                           "WHERE R.id_autorizante=@usuarioID AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) AND terminado=1 AND llena_full=1 AND REQUI_LEIDA=0",
                                           conexion)
            ' usuarioID scopes every list in this form to the current user.
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado As SqlDataReader
            resultado = comando1.ExecuteReader

            While resultado.Read
                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado(6))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                ' The result of Read is not checked. If the requester has no Usuarios row, reading
                ' resultado2(0) throws, and the Catch ends the load with the rows added so far.
                resultado2.Read()

                ' The emission date, at ordinal 1 of this reader, drives the status-2 test below.
                Dim comando3 As New SqlCommand("select ENTREGA_ESTIMADA, fecha_emision from FECHAS_REQUISICION where id_REQUI= @idRequi", conexion)
                comando3.Parameters.AddWithValue("@idRequi", resultado(0))
                Dim resultado33 As SqlDataReader
                resultado33 = comando3.ExecuteReader
                resultado33.Read()

                ' Because `Or` evaluates both sides, the emission date is converted for every row,
                ' not only for status 2. Statuses 1 to 4 each add exactly one row: a status-2 row
                ' is added by the If or by the ElseIf, depending on its date, and any other status
                ' adds none. Example: a status-3 row fails both tests here and is added by the
                ' next block.
                If resultado(4) = 1 Or (resultado(4) = 2 And CDate(resultado33(1)) >= Date.ParseExact("12/05/2025", "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)) Then

                    ' FOLIO repeats the id. The request date arrives already formatted as text, so
                    ' column 3's DateTime format does not touch it.
                    dgv_Requisiciones.Rows.Add("■", resultado(0), resultado(0), Format(resultado(1), "dd/MM/yyyy"), resultado2(0), resultado(4), resultado(5))
                ElseIf resultado(4) = 2 Then
                    dgv_Requisiciones.Rows.Add("■", resultado(0), resultado(0), Format(resultado(1), "dd/MM/yyyy"), resultado2(0), resultado(4), resultado(5))

                End If
                If resultado(4) = 3 Then
                    dgv_Requisiciones.Rows.Add("■", resultado(0), resultado(0), Format(resultado(1), "dd/MM/yyyy"), resultado2(0), resultado(4), resultado(5))
                End If
                If resultado(4) = 4 Then
                    dgv_Requisiciones.Rows.Add("■", resultado(0), resultado(0), Format(resultado(1), "dd/MM/yyyy"), resultado2(0), resultado(4), resultado(5))
                End If

                ' Both inner readers are closed on every pass, before the next row opens new ones
                ' on the same connection.
                resultado2.Close()
                resultado33.Close()

            End While
            resultado.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Loads the filter options from status_requisicion. Their id_status values become the opcion
    ''' numbers (1, 2 and 3) that ESCOJER_OPCION and the SelectionChangeCommitted handler branch on.
    ''' </summary>
    Private Sub cargar_cmbFiltro()
        Try

            ' AND binds tighter than OR, so this reads as (tipo_autorizante=1 AND id_status=1) OR
            ' id_status=3. The status-3 entry is therefore listed whatever its tipo_autorizante
            ' is.
            Dim consulta As String = "SELECT * FROM status_requisicion where tipo_autorizante=1 AND id_status = 1 OR id_status = 3"
            Dim comando As New SqlDataAdapter(consulta, conexion)
            Dim tabla As New DataTable("Estatus")
            comando.Fill(tabla)
            With cmbFiltro
                ' Once DataSource is bound and ValueMember names id_status, SelectedValue returns
                ' that id, which the callers convert to Integer.
                .DataSource = tabla
                .DisplayMember = "nombre_status"
                .ValueMember = "id_status"
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' On failure the user sees the exception text and then a prompt about the status
            ' table. The combo stays unbound, so a later SelectedValue gives Nothing, which
            ' converts to 0 and matches no filter branch.
            MsgBox("Llenar Estado de requsicion")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the detail grid for the current requisition row and shows the first line's product
    ''' image. It assumes a current row exists and that formato_DgvDetalle has just emptied the
    ''' grid. There is no Try here, so database errors pass to the caller.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        pctFotoProducto.Image = Nothing
        Dim idRequi As Integer = Me.dgv_Requisiciones.Rows(Me.dgv_Requisiciones.CurrentRow.Index).Cells(1).Value
        Dim comando1 As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        comando1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim resultado As SqlDataReader
        resultado = comando1.ExecuteReader
        While resultado.Read
            Dim comando2 As New SqlCommand("Select prod_nombre, prod_foto from productos where id_producto=@idProducto", conexion)
            ' The detail's producto column holds a product id. Lines whose id has no productos row
            ' are left out of the grid.
            comando2.Parameters.AddWithValue("@idProducto", resultado(2))
            Dim resultado2 As SqlDataReader
            resultado2 = comando2.ExecuteReader
            If resultado2.Read Then
                ' The values follow the detail columns: detail id, quantity, product name, reason,
                ' product id (hidden) and photo path (hidden, index 5).
                dgv_Detalle.Rows.Add(resultado(0), resultado(1), resultado2(0), resultado(3), resultado(2), resultado2(1))
            End If
            resultado2.Close()
        End While
        resultado.Close()
        If dgv_Detalle.RowCount > 0 Then
            dgv_Detalle.Rows(0).Selected = True

            ' A NULL prod_foto arrives as DBNull, whose ToString gives an empty string, so a line
            ' without a photo clears the image instead of failing.
            Dim ruta As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value.ToString()
            If Not String.IsNullOrEmpty(ruta) Then
                ' ImageLocation makes the PictureBox load the image from the path or URL itself.
                pctFotoProducto.ImageLocation = ruta
            Else
                pctFotoProducto.ImageLocation = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Puts the current user's department alias in Label12. When no row is found, the label keeps
    ''' its previous text. It is called again after each dialog and authorization.
    ''' </summary>
    Private Sub obtener_departamento()
        Try
            Dim comando As New SqlCommand("SELECT Alias FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioID ", conexion)
            comando.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado As SqlDataReader
            resultado = comando.ExecuteReader
            If resultado.Read Then
                Label12.Text = resultado(0)
            End If
            resultado.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds both grids, reloads requisitions for the value selected in cmbFiltro and shows the
    ''' count in Label4. cargar_cmbFiltro must have bound the combo first, because opcion comes from
    ''' its SelectedValue. Any value other than 1, 2 or 3 leaves the grid empty with a count of 0.
    ''' </summary>
    Private Sub ESCOJER_OPCION()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()
        ' ************* OPCIONES DE CONSULTAS ********************
        Dim opcion As Integer = Me.cmbFiltro.SelectedValue

        Dim idRequi As Integer
        Dim estadoRequi As Integer
        Dim noFolio As Integer
        Dim fecha As Date
        Dim solicitadoPor As String
        Dim objetivoMonto As Double = 0.0
        Dim proveedor As String = "NA"
        Dim checkAutoriza As Boolean

        ' Option 1 lists statuses 1 and 2 that are not yet authorized, validated or read. A
        ' requisition is shown when it names the user as its autorizante, or when it names the
        ' requester's first autorizante and the user is the requester's first or second one.
        ' Example: a requester has autorizante1=10 and autorizante2=20, and the requisition names
        ' 10; user 10 passes the first test and user 20 the second. Requesters flagged
        ' CoordinadorAutorizante, or with no Usuarios row, are excluded.
        If opcion = 1 Then
            Dim comando1 As New SqlCommand("select id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  
            from requisicion R 
            LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario 
            WHERE (status_requi=@opcion OR status_requi='2')
            AND (R.id_autorizante=@usuarioID OR
            (R.id_autorizante = UC.id_autorizante1 AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID)))
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 and check_autoriza=0 
            AND check_valida=0 AND requi_leida=0", conexion)
            ' @opcion is 1 here; the query adds status '2' as a literal.
            comando1.Parameters.AddWithValue("@opcion", opcion)
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado1 As SqlDataReader
            resultado1 = comando1.ExecuteReader
            While resultado1.Read
                noFolio = resultado1(0)
                idRequi = resultado1(0)
                estadoRequi = resultado1(1)
                checkAutoriza = resultado1(2)

                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado1(3))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                ' A row is added only when both the requester's name and an emission date are
                ' found; otherwise the requisition is skipped without notice.
                If resultado2.Read Then
                    solicitadoPor = resultado2(0)
                    Dim comando3 As New SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @noFolio", conexion)
                    comando3.Parameters.AddWithValue("@noFolio", noFolio)
                    Dim resultado3 As SqlDataReader
                    resultado3 = comando3.ExecuteReader
                    If resultado3.Read Then
                        fecha = resultado3(0)
                        ' ID and FOLIO carry the same id_requi. fecha is a Date, so column 3 shows
                        ' it with hours and minutes.
                        Me.dgv_Requisiciones.Rows.Add("■", noFolio, idRequi, fecha, solicitadoPor, estadoRequi, checkAutoriza)

                    End If
                    resultado3.Close()
                End If
                resultado2.Close()
            End While
            resultado1.Close()

        ElseIf opcion = 2 Then

            ' Option 2 uses the same scope as option 1, restricted to status 2.
            Dim comando1 As New SqlCommand("select id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  
            from requisicion R 
            LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario  
            WHERE status_requi= @opcion 
            AND (R.id_autorizante=@usuarioID OR
            (R.id_autorizante = UC.id_autorizante1 AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID)))
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 
            AND requi_leida=0 
            AND check_autoriza=0 
            AND check_valida=0", conexion)
            comando1.Parameters.AddWithValue("@opcion", opcion)
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado1 As SqlDataReader
            resultado1 = comando1.ExecuteReader
            While resultado1.Read

                noFolio = resultado1(0)
                idRequi = resultado1(0)
                estadoRequi = resultado1(1)
                checkAutoriza = resultado1(2)

                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado1(3))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                If resultado2.Read Then
                    solicitadoPor = resultado2(0)
                    Dim comando3 As New SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @noFolio", conexion)
                    comando3.Parameters.AddWithValue("@noFolio", noFolio)
                    Dim resultado3 As SqlDataReader
                    resultado3 = comando3.ExecuteReader
                    If resultado3.Read Then
                        fecha = resultado3(0)
                        Me.dgv_Requisiciones.Rows.Add("■", noFolio, idRequi, fecha, solicitadoPor, estadoRequi, checkAutoriza)
                    End If
                    resultado3.Close()
                End If
                resultado2.Close()
            End While
            resultado1.Close()

        ElseIf opcion = 3 Then
            ' Option 3 lists status 3 and higher, not yet check-authorized, with at least one
            ' detail line. Unlike options 1 and 2, it does not filter on requi_leida or
            ' check_valida.
            Dim comando1 As New SqlCommand("SELECT id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  
            FROM requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario
            WHERE status_requi >= @opcion 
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
            comando1.Parameters.AddWithValue("@opcion", opcion)
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado1 As SqlDataReader
            resultado1 = comando1.ExecuteReader

            ' Inside this loop the results of Read are not checked. A missing requester name or
            ' emission date therefore raises when the value is read, and the Finally still closes
            ' the outer reader before the exception leaves the method.
            Try
            While resultado1.Read
                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado1(3))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                resultado2.Read()

                Dim comando3 As New SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @idRequi", conexion)
                comando3.Parameters.AddWithValue("@idRequi", resultado1(0))
                Dim resultado3 As SqlDataReader
                resultado3 = comando3.ExecuteReader
                resultado3.Read()

                ' The date is added as a "dd/MM/yyyy" string, so option-3 rows show no time,
                ' unlike options 1 and 2.
                Me.dgv_Requisiciones.Rows.Add("■", resultado1(0), resultado1(0), Format(resultado3(0), "dd/MM/yyyy"), resultado2(0), resultado1(1), resultado1(2))

                resultado2.Close()
                resultado3.Close()
            End While
            Finally
            resultado1.Close()
            End Try
            resultado1.Close()

        End If

        Label4.Text = Me.dgv_Requisiciones.RowCount
    End Sub
    ''' <summary>
    ''' Fills the header panel for the current row's requisition: folio, emission date, requester,
    ''' business unit, creator and validator. It expects a current row and, like cargar_dgvDetalle,
    ''' lets database errors reach its caller.
    ''' </summary>
    Private Sub cargar_panelDatos()
        Dim idUsuario As Integer = 0

        Dim idRequi As Integer = Me.dgv_Requisiciones.Rows(Me.dgv_Requisiciones.CurrentRow.Index).Cells(1).Value
        ' Because of the INNER JOINs, a requisition without a business unit or a
        ' fechas_requisicion row yields no row at all. The labels then stay as they were and
        ' idUsuario stays 0. The creator comes from IdUserCreated through a LEFT JOIN, so a
        ' missing creator only affects lblCreadaPor.
        Dim comando1 As New SqlCommand("SELECT 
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
        comando1.Parameters.AddWithValue("@idRequi", idRequi)

        Dim resultado1 As SqlDataReader
        resultado1 = comando1.ExecuteReader
        While resultado1.Read


            Me.lblFolio.Text = idRequi
            If Not resultado1(0) Is DBNull.Value Then
                Me.lblFechaSolic.Text = Format(resultado1(0), "dd/MM/yyyy HH:mm:ss")
            End If

            ' idUsuario is the requester. When it is NULL it stays 0, and the name lookup below
            ' runs with 0.
            If Not resultado1(4) Is DBNull.Value Then
                idUsuario = resultado1(4)
            End If
            If Not resultado1(5) Is DBNull.Value Then
                Me.lblUnidadNegocio.Text = resultado1(5)
            End If

            If Not resultado1(6) Is DBNull.Value Then
                Me.lblCreadaPor.Text = resultado1(6)
            End If
        End While
        resultado1.Close()


        ' A requester with no matching Departamento row is dropped by the INNER JOIN, so
        ' lblSolicita keeps its placeholder.
        Dim comando2 As New SqlCommand("SELECT nombre_completo, nombre_departamento FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        comando2.Parameters.AddWithValue("@idUsuario", idUsuario)
        Dim resultado2 As SqlDataReader
        resultado2 = comando2.ExecuteReader
        If resultado2.Read Then
            Me.lblSolicita.Text = resultado2(0)
        End If
        resultado2.Close()

        ' lblAutoriza shows the user stored in id_validacion, not the one in id_autorizante.
        Dim comando3 As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        comando3.Parameters.AddWithValue("@idRequi", idRequi)
        Dim resultado3 As SqlDataReader
        resultado3 = comando3.ExecuteReader
        While resultado3.Read
            If Not resultado3(0) Is DBNull.Value Then
                Me.lblAutoriza.Text = resultado3(0)
            End If
        End While
        resultado3.Close()
    End Sub
    ''' <summary>
    ''' Resets the folio, requester, authorizer and date labels to placeholders before
    ''' cargar_panelDatos runs. That method overwrites each label only when its value is found.
    ''' </summary>
    Private Sub Limpiar_panel()
        Me.lblFolio.Text = "0000"
        Me.lblSolicita.Text = "-"

        Me.lblAutoriza.Text = "-"


        Me.lblFechaSolic.Text = "-"

    End Sub
    ''' <summary>
    ''' The order matters: the grids get their columns first, and the filter combo is bound before
    ''' ESCOJER_OPCION reads its SelectedValue.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Formato_dgvRequisiciones()
        formato_DgvDetalle()
        obtener_departamento()
        cargar_cmbFiltro()

        ESCOJER_OPCION()
        Label4.Text = Me.dgv_Requisiciones.RowCount
    End Sub

    Private Sub cmbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFiltro.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs only when the user picks an entry in the combo. It reloads like ESCOJER_OPCION, but
    ''' with a narrower scope: the user must be the requisition's autorizante and also the
    ''' requester's first or second autorizante, so ESCOJER_OPCION's second-autorizante path does
    ''' not apply. Option 3 here lists requisitions already check-authorized (check_autoriza=1), the
    ''' reverse of option 3 in ESCOJER_OPCION.
    ''' </summary>
    Private Sub cmbFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFiltro.SelectionChangeCommitted
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim opcion As Integer = Me.cmbFiltro.SelectedValue

        Dim idRequi As Integer
        Dim estadoRequi As Integer
        Dim noFolio As Integer
        Dim fecha As Date
        Dim solicitadoPor As String
        Dim objetivoMonto As Double = 0.0
        Dim proveedor As String = "NA"
        Dim checkAutoriza As Boolean

        If opcion = 1 Then
            Dim comando1 As New SqlCommand("select id_requi, status_requi, check_autoriza, R.ID_USUARIO  from requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario  WHERE (status_requi=@opcion OR status_requi = '2')  and R.id_autorizante=@usuarioID AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) AND UC.CoordinadorAutorizante = 0 AND terminado=1 and check_autoriza=0 and check_valida=0 and requi_leida=0", conexion)
            comando1.Parameters.AddWithValue("@opcion", opcion)
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)

            Dim resultado1 As SqlDataReader
            resultado1 = comando1.ExecuteReader

            While resultado1.Read
                idRequi = resultado1(0)
                noFolio = resultado1(0)
                estadoRequi = resultado1(1)
                checkAutoriza = resultado1(2)

                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado1(3))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                ' The Read result is not checked, so a requester without a Usuarios row throws
                ' here. With no Try in this handler, the exception leaves it.
                resultado2.Read()
                solicitadoPor = resultado2(0)

                Dim comando3 As New SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @idRequi", conexion)
                comando3.Parameters.AddWithValue("@idRequi", idRequi)
                Dim resultado3 As SqlDataReader
                resultado3 = comando3.ExecuteReader
                ' When no emission date row exists, the row is still added. fecha then keeps the
                ' previous requisition's value, or Date's default on the first pass.
                If resultado3.Read Then
                    fecha = resultado3(0)

                End If
                ' ID gets idRequi and FOLIO gets noFolio; both hold id_requi, so the result
                ' matches ESCOJER_OPCION.
                Me.dgv_Requisiciones.Rows.Add("■", idRequi, noFolio, fecha, solicitadoPor, estadoRequi, checkAutoriza)

                resultado3.Close()
                resultado2.Close()
            End While
            resultado1.Close()

        ElseIf opcion = 2 Then
            Dim comando1 As New SqlCommand("select id_requi, status_requi, CHECK_AUTORIZA, R.ID_USUARIO  from requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario  WHERE status_requi= @opcion  and R.id_autorizante=@usuarioID AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) AND UC.CoordinadorAutorizante = 0 AND terminado=1 and requi_leida=0 AND check_autoriza=0 AND check_valida=0", conexion)
            comando1.Parameters.AddWithValue("@opcion", opcion)
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado1 As SqlDataReader
            resultado1 = comando1.ExecuteReader
            While resultado1.Read
                idRequi = resultado1(0)
                noFolio = resultado1(0)
                estadoRequi = resultado1(1)
                checkAutoriza = resultado1(2)
                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado1(3))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                resultado2.Read()
                solicitadoPor = resultado2(0)

                Dim comando3 As New SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @idRequi", conexion)
                comando3.Parameters.AddWithValue("@idRequi", idRequi)
                Dim resultado3 As SqlDataReader
                resultado3 = comando3.ExecuteReader
                ' The Read result is not checked, so a requisition without an emission date throws
                ' when resultado3(0) is read.
                resultado3.Read()
                fecha = resultado3(0)

                Me.dgv_Requisiciones.Rows.Add("■", idRequi, noFolio, fecha, solicitadoPor, estadoRequi, checkAutoriza)
                resultado3.Close()
                resultado2.Close()
            End While
            resultado1.Close()
            ' Index 8 is the AUTORIZAR button column. This handler hides it for options 2 and 3,
            ' so the button appears only under option 1 or after any other reload, because
            ' Formato_dgvRequisiciones recreates it visible.
            dgv_Requisiciones.Columns(8).Visible = False
        ElseIf opcion = 3 Then
            ' Option 3 takes status 3 or higher, already authorized, with at least one detail
            ' line. Rows without a requester name or an emission date are skipped.
            Dim comando1 As New SqlCommand("select id_requi, status_requi, check_autoriza, R.ID_USUARIO 
            FROM requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario
            WHERE status_requi >=@opcion 
            AND R.id_autorizante=@usuarioID 
            AND (UC.id_autorizante1 = @usuarioID OR UC.id_autorizante2 = @usuarioID) 
            AND UC.CoordinadorAutorizante = 0 
            AND terminado=1 and check_autoriza=1
             AND EXISTS (
                SELECT 1
                FROM requisicion_detalle RD
                WHERE RD.id_requi = R.id_requi
            )", conexion)
            comando1.Parameters.AddWithValue("@opcion", opcion)
            comando1.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado1 As SqlDataReader
            resultado1 = comando1.ExecuteReader
            While resultado1.Read
                idRequi = resultado1(0)
                noFolio = resultado1(0)
                estadoRequi = resultado1(1)
                checkAutoriza = resultado1(2)

                Dim comando2 As New SqlCommand("select nombre_completo from usuarios where id_usuario= @idUsuario", conexion)
                comando2.Parameters.AddWithValue("@idUsuario", resultado1(3))
                Dim resultado2 As SqlDataReader
                resultado2 = comando2.ExecuteReader
                If resultado2.Read Then
                    solicitadoPor = resultado2(0)

                    Dim comando3 As New SqlCommand("select fecha_emision from FECHAS_REQUISICION where id_REQUI= @idRequi", conexion)
                    comando3.Parameters.AddWithValue("@idRequi", idRequi)
                    Dim resultado3 As SqlDataReader
                    resultado3 = comando3.ExecuteReader
                    If resultado3.Read Then
                        fecha = resultado3(0)
                        Me.dgv_Requisiciones.Rows.Add("■", idRequi, noFolio, fecha, solicitadoPor, estadoRequi, checkAutoriza)
                    End If
                    resultado3.Close()
                End If
                resultado2.Close()
            End While
            resultado1.Close()
            dgv_Requisiciones.Columns(8).Visible = False
            resultado1.Close()
            dgv_Requisiciones.Columns(8).Visible = False
        End If
        Label4.Text = Me.dgv_Requisiciones.RowCount
    End Sub

    ''' <summary>
    ''' Ticking locks the filter and shows the unread list from cargar_dgvRequisiciones. Unticking
    ''' re-enables the combo and reloads by its current value.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Me.cmbFiltro.Enabled = False
            Formato_dgvRequisiciones()
            formato_DgvDetalle()
            cargar_dgvRequisiciones()
        Else
            Me.cmbFiltro.Enabled = True
            Formato_dgvRequisiciones()
            formato_DgvDetalle()
            ESCOJER_OPCION()
        End If
    End Sub

    ''' <summary>
    ''' Handles a click on any requisition cell. It reloads the detail grid, the image and the panel
    ''' for the current row, then acts on the button columns: index 7 (VER) and index 8 (AUTORIZAR).
    ''' </summary>
    Private Sub dgv_Requisiciones_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellClick
        formato_DgvDetalle()
        ' In an empty grid there is no current row; the detail grid is already cleared, so the
        ' method stops here.
        If Me.dgv_Requisiciones.CurrentRow Is Nothing Then Exit Sub
        cargar_dgvDetalle()
        Call Limpiar_panel()
        Call cargar_panelDatos()
        ' Column 7 is the VER button, and the dialog is chosen from the status in hidden column 5.
        ' Status 1 opens the signing dialog only while the check in column 6 is off; statuses 2, 3
        ' and 4 each open their own dialog; any other status opens nothing.
        If Me.dgv_Requisiciones.CurrentCell.ColumnIndex = 7 Then
            Me.dgv_Requisiciones.BeginEdit(True)
            If Me.dgv_Requisiciones.RowCount <> 0 Then
                Dim estadoRequi As Integer = 0
                Dim statusAutoriza As Integer = 0
                idRequi = Me.dgv_Requisiciones.CurrentRow.Cells(1).Value
                estadoRequi = Me.dgv_Requisiciones.CurrentRow.Cells(5).Value
                ' Column 6 holds a Boolean. Converted to Integer, False gives 0 and True gives -1,
                ' so statusAutoriza = 0 means not yet authorized.
                statusAutoriza = Me.dgv_Requisiciones.CurrentRow.Cells(6).Value
                If estadoRequi = 1 Then
                    If statusAutoriza = 0 Then
                        ' When a dialog returns OK, the grid is rebuilt and reloaded with the
                        ' current filter. That rebuild clears CurrentCell, and the Nothing test
                        ' further down relies on this.
                        If frmFirmarRequisicion.ShowDialog() = DialogResult.OK Then
                            obtener_departamento()
                            Formato_dgvRequisiciones()
                            formato_DgvDetalle()
                            ESCOJER_OPCION()
                        End If
                    End If
                ElseIf estadoRequi = 2 Then
                    If frmRequiRevision.ShowDialog() = DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                ElseIf estadoRequi = 3 Then
                    If frmRequiAutorizada.ShowDialog() = DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                ElseIf estadoRequi = 4 Then
                    If frmRequiValidadaA.ShowDialog = DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                End If

            End If

        End If

        ' The VER branch may have rebuilt the grid and cleared CurrentCell, so CurrentCell is
        ' checked for Nothing before testing for column 8, the AUTORIZAR button.
        If Not Me.dgv_Requisiciones.CurrentCell Is Nothing AndAlso Me.dgv_Requisiciones.CurrentCell.ColumnIndex = 8 Then

            idRequi = Me.dgv_Requisiciones.CurrentRow.Cells(1).Value
            Me.dgv_Requisiciones.BeginEdit(True)
            If Me.dgv_Requisiciones.RowCount <> 0 Then
                Dim userInput = MsgBox("¿Desea autorizar requisición?", MsgBoxStyle.OkCancel, "Requisiciones")
                If userInput = MsgBoxResult.Ok Then
                    ' Confirmation leads to autorizar_requisicion, which acts on the idRequi just
                    ' taken from column 1.
                    autorizar_requisicion()
                    ' On a form shown with ShowDialog, setting DialogResult closes it once this
                    ' handler returns and hands OK back to the caller. The reload steps below
                    ' still run first.
                    Me.DialogResult = DialogResult.OK

                    formato_DgvDetalle()
                    Formato_dgvRequisiciones()
                    obtener_departamento()
                    ' The filter combo is bound again before ESCOJER_OPCION reads its value.
                    cargar_cmbFiltro()

                    ESCOJER_OPCION()
                    Label4.Text = Me.dgv_Requisiciones.RowCount
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Double-clicking any cell routes to the same dialogs as the VER button, using the current
    ''' row's hidden id, status and check columns. It assumes CurrentRow is set whenever the grid
    ''' has rows.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellDoubleClick
        If Me.dgv_Requisiciones.RowCount <> 0 Then
            Dim estadoRequi As Integer = 0
            Dim statusAutoriza As Integer = 0
            idRequi = Me.dgv_Requisiciones.CurrentRow.Cells(1).Value
            estadoRequi = Me.dgv_Requisiciones.CurrentRow.Cells(5).Value
            statusAutoriza = Me.dgv_Requisiciones.CurrentRow.Cells(6).Value
            If estadoRequi = 1 Then
                If statusAutoriza = 0 Then
                    If frmFirmarRequisicion.ShowDialog() = DialogResult.OK Then
                        obtener_departamento()
                        Formato_dgvRequisiciones()
                        formato_DgvDetalle()
                        ESCOJER_OPCION()
                    End If
                End If
            ElseIf estadoRequi = 2 Then

                If frmRequiRevision.ShowDialog() = DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    formato_DgvDetalle()
                    ESCOJER_OPCION()
                End If
            ElseIf estadoRequi = 3 Then

                If frmRequiAutorizada.ShowDialog() = DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    formato_DgvDetalle()
                    ESCOJER_OPCION()
                End If
            ElseIf estadoRequi = 4 Then

                If frmRequiValidadaA.ShowDialog = DialogResult.OK Then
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
    ''' Colours the "■" glyph in column 0 by the status in column 5. Column 0 itself is skipped, so
    ''' the colour is set while the row's other columns are formatted. Each call also sets the
    ''' grid-wide selection fore colour to white.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Requisiciones.CellFormatting
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "0" Then
            Me.dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White
            Dim row As DataGridViewRow = dgv_Requisiciones.Rows(e.RowIndex)
            Dim cell As DataGridViewCell = dgv_Requisiciones.Rows(e.RowIndex).Cells("5")
            ' The status is compared as text, so it matches whether the cell holds an Integer or a
            ' string. A missing or unknown status leaves the glyph's colour unchanged.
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

    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        ' Actualizar `pctFotoProducto` al seleccionar una fila en dgv_Detalle
        If dgv_Detalle.RowCount > 0 Then
            ' The path comes from hidden column 5. A DBNull path gives an empty string, which
            ' clears the picture.
            Dim ruta As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value.ToString()
            If Not String.IsNullOrEmpty(ruta) Then
                pctFotoProducto.ImageLocation = ruta
            Else
                pctFotoProducto.Image = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Authorizes the requisition held in idRequi and prepares its notification. Three updates set
    ''' the requisition to status 3, stamp its authorization and revision dates, and set every line
    ''' to status 3. It then reads names, the business unit and the lines to compose an HTML mail.
    ''' The statements run one by one with no transaction, so if a later step throws, the earlier
    ''' changes stay and the exception leaves the click handler.
    ''' </summary>
    Private Sub autorizar_requisicion()
        Dim nombreAutoriza As String = String.Empty
        Dim nombreSolicita As String = String.Empty
        Dim correoAutoriza As String = String.Empty
        Dim correoSolicita As String = String.Empty
        Dim nombreComprador As String = String.Empty
        Dim departamento As String = String.Empty
        Dim nombreUnidadNegocio As String = String.Empty
        Dim fechaRevision As String = String.Empty
        ' The current time is passed as day/month/year text. If the columns are date types, the
        ' server converts this text using the session's date format settings.
        Dim fechaActual As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        ' Setting check_autoriza to 1 takes the requisition out of every ESCOJER_OPCION list,
        ' since all three options require check_autoriza=0.
        Using comando0 As New SqlCommand("UPDATE REQUISICION SET OBSERVACION_AUTORIZA='NA', status_requi=3, check_autoriza='1', check_valida='0' WHERE id_requi = @idRequi", conexion)
            comando0.Parameters.AddWithValue("@idRequi", idRequi)
            comando0.ExecuteNonQuery()
        End Using

        Using comandoFecha As New SqlCommand("UPDATE fechas_requisicion SET fecha_autorizacion=@fechaAutorizacion, fecha_revision=@fechaAutorizacion WHERE id_requi = @idRequi", conexion)
            comandoFecha.Parameters.AddWithValue("@fechaAutorizacion", fechaActual)
            comandoFecha.Parameters.AddWithValue("@idRequi", idRequi)
            comandoFecha.ExecuteNonQuery()
        End Using

        Using comandoUpdateDetalle As New SqlCommand("UPDATE requisicion_detalle SET status_partida=3 WHERE id_requi = @idRequi", conexion)
            comandoUpdateDetalle.Parameters.AddWithValue("@idRequi", idRequi)
            comandoUpdateDetalle.ExecuteNonQuery()
        End Using

        Dim idSolicita As Integer = 0


        Dim idUnidadNegocioRequi As Integer = 0

        'Lee tabla requisicion para recuperar datos
        Using comandoUsuario As New SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            comandoUsuario.Parameters.AddWithValue("@idRequi", idRequi)
            Using readersolicitante As SqlDataReader = comandoUsuario.ExecuteReader()
                If readersolicitante.Read() Then
                    idSolicita = readersolicitante("id_usuario").ToString()
                    idUnidadNegocioRequi = readersolicitante("id_unidadNegocio").ToString()
                End If
            End Using
        End Using


        ' nombreComprador is first filled from usuarioRequi. The requester lookup further down
        ' overwrites it whenever it finds a row, so this value survives only when idSolicita has
        ' no user.
        Using comando5 As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comando5.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Using reader5 As SqlDataReader = comando5.ExecuteReader()
                If reader5.Read() Then
                    nombreComprador = reader5("nombre_completo").ToString()
                End If
            End Using
        End Using

        Using comando3 As New SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            comando3.Parameters.AddWithValue("@id_unidadNegocio", idUnidadNegocioRequi)
            Using reader3 As SqlDataReader = comando3.ExecuteReader()
                If reader3.Read() Then
                    nombreUnidadNegocio = reader3("nombre_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' The authorizer's mail, name and department come from the current user. A user without a
        ' matching departamento row leaves all three empty, because of the INNER JOIN.
        Using comando3 As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            comando3.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using reader3 As SqlDataReader = comando3.ExecuteReader()
                If reader3.Read() Then
                    correoAutoriza = reader3("correo").ToString()
                    nombreAutoriza = reader3("nombre_completo").ToString()
                    departamento = reader3("nombre_departamento").ToString()
                End If
            End Using
        End Using

        Using comando2 As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comando2.Parameters.AddWithValue("@usuarioRequi", idSolicita)
            Using reader2 As SqlDataReader = comando2.ExecuteReader()
                If reader2.Read() Then
                    nombreComprador = reader2("nombre_completo").ToString()
                End If
            End Using
        End Using

        Dim usersToNotificate As New List(Of String())

        Using commandUsersToNotificate As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)
            Using readercommandUsersToNotificate As SqlDataReader = commandUsersToNotificate.ExecuteReader()
                ' Comando que trae nombres y correos de usuarios a los que notificar
                While readercommandUsersToNotificate.Read()
                    usersToNotificate.Add(New String() {readercommandUsersToNotificate("correo").ToString(), readercommandUsersToNotificate("nombre_usuario").ToString()})
                End While
            End Using
        End Using

        Dim smtpClient As New SmtpClient("mail.empresa.example")
        With smtpClient
            .Port = 587
            .Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
            .EnableSsl = True
            .Timeout = 10000
        End With

        ' The header row has four columns, so each product row below must add exactly four cells.
        Dim materialListHtml As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
            "<tr style='background-color: #eee;'>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
            "</tr>"

        ' A detail line is rendered only when its product exists and its id_unidad matches a
        ' unidades row. A NULL prod_descripcion shows as "NA", and every text value is
        ' HTML-encoded before insertion.
        Using commandDetalle As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            commandDetalle.Parameters.AddWithValue("@idRequi", idRequi)
            Using readerDetalle As SqlDataReader = commandDetalle.ExecuteReader()
                While readerDetalle.Read()
                    ' cantidad and producto are converted implicitly to Integer and motivo to
                    ' String, so a NULL in any of them throws here.
                    Dim cantidad As Integer = readerDetalle("cantidad")
                    Dim idProducto As Integer = readerDetalle("producto")
                    Dim motivo As String = readerDetalle("motivo")
                    Dim nombreProducto As String
                    Dim unidadTipoProducto As String
                    Dim detallesProducto As String

                    Using commandProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        commandProducto.Parameters.AddWithValue("@idProducto", idProducto)
                        Using readerProducto As SqlDataReader = commandProducto.ExecuteReader()
                            If readerProducto.Read() Then
                                nombreProducto = readerProducto("prod_nombre").ToString()
                                unidadTipoProducto = readerProducto("UNIDAD_TIPO").ToString()
                                detallesProducto = If(IsDBNull(readerProducto("prod_descripcion")), "NA", readerProducto("prod_descripcion").ToString())

                                materialListHtml &=
                                    "<tr style='border: 1px solid #ccc;'>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{System.Net.WebUtility.HtmlEncode(nombreProducto)} ({System.Net.WebUtility.HtmlEncode(unidadTipoProducto)})</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{System.Net.WebUtility.HtmlEncode(motivo)}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{System.Net.WebUtility.HtmlEncode(detallesProducto)}</td>" &
                                    "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using


        materialListHtml &= "</table>"

        ' Construir el cuerpo del correo
        Dim mailBody As String =
            "<h1><font color=""#FDA856"">Saludos</font></h1>" &
            "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" &
            $"<font color=""#666666""><b>Unidad de Negocio:</b> {System.Net.WebUtility.HtmlEncode(nombreUnidadNegocio)}</font><br>" &
            $"<font color=""#666666""><b>Folio:</b> {idRequi}</font><br>" &
            $"<font color=""#666666""><b>Solicita:</b> {System.Net.WebUtility.HtmlEncode(nombreComprador)}</font><br>" &
            $"<font color=""#666666""><b>Autoriza:</b> {System.Net.WebUtility.HtmlEncode(nombreAutoriza)}</font><br>" &
            $"<font color=""#666666""><b>Segmento de Negocio:</b> {System.Net.WebUtility.HtmlEncode(departamento)}</font><br><br>" &
            $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{materialListHtml}" &
            "<br><font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"

        ' The subject and the body both carry the folio, and the single recipient comes from the
        ' EmailShopping app setting.
        Dim mail As New MailMessage()
        With mail
            .From = New MailAddress("notificaciones@empresa.example")
            .Subject = $"Se ha autorizado una requisición con Folio: #{idRequi}"
            .Body = mailBody
            .IsBodyHtml = True
            .Priority = MailPriority.Normal
        End With
        mail.To.Add(ConfigurationManager.AppSettings("EmailShopping"))

        ' Passes recipient, subject and body to DbManager.InsertEmailFailed with the status text
        ' "Attempt", then shows the confirmation. If anything in the Try throws, the same call is
        ' repeated with the exception message as the status.
        Try
            Dim _dbManager As New DbManager
            _dbManager.InsertEmailFailed(ConfigurationManager.AppSettings("EmailShopping"), $"Se ha autorizado una requisición con Folio: #{idRequi}", mailBody, "Attempt")
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            Dim _dbManager As New DbManager
            _dbManager.InsertEmailFailed(ConfigurationManager.AppSettings("EmailShopping"), $"Se ha autorizado una requisición con Folio: #{idRequi}", mailBody, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fixed plain-text message and sends it synchronously with SmtpClient.Send over port
    ''' 587 with SSL, reading the password from an app setting. Success or the exception text is
    ''' reported in a message box.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        ' Crear el mensaje de correo
        Dim mail As New MailMessage()
        mail.From = New MailAddress("notificaciones@empresa.example")
        mail.To.Add("sistemas@empresa.example")
        mail.Subject = "Asunto del correo"
        mail.Body = "Este es el cuerpo del mensaje."
        mail.IsBodyHtml = False

        ' Crear el objeto SmtpClient
        Dim smtpClient As New SmtpClient("mail.empresa.example")
        smtpClient.Port = 587 ' Puerto del servidor SMTP
        smtpClient.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example")) ' Credenciales de autenticación
        smtpClient.EnableSsl = True ' Habilitar SSL para seguridad
        smtpClient.Timeout = 10000 ' Timeout en milisegundos (10 segundos)

        ' Enviar el correo
        Try
            smtpClient.Send(mail)
            MsgBox("Correo enviado exitosamente.")
        Catch ex As Exception
            MsgBox("Error al enviar el correo: " & ex.Message)
        End Try
    End Sub

End Class
