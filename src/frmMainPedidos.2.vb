' Lists purchase requisitions by status and, for the selected one, shows its dates and signers,
' its purchase lists with delivery progress, and each list's product lines. Data flows from SQL
' queries on the shared connection conexion into three unbound grids: dgv_Requisiciones, then
' dgvListaCompra, then DgvDetalle. The current selection is held in the shared idRequi and
' IId_ListaCompra variables, which are set before the dialogs opened from here are shown. Every
' reload first calls a formato_ method that clears and rebuilds the grid's columns, so a grid must
' be formatted before rows are added. Filter handlers always format and then call ESCOJER_OPCION.
Imports REQUISICIONES.Modulo
Imports System.Windows.Forms.DataVisualization.Charts
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Configuration


Public Class frmMainPedidos
    Dim m_meta As Decimal = 0

    ''' <summary>
    ''' Text layout passed to DrawString when the percentage is written over both progress-bar
    ''' cells.
    ''' </summary>
    Dim m_sf As StringFormat


    ''' <summary>
    ''' Button columns are kept as fields so the same instances are re-added after every
    ''' Columns.Clear. GB (Insertar) and GB1 (Historial) go into dgvListaCompra, and GB2 (Ver) into
    ''' dgv_Requisiciones.
    ''' </summary>
    Dim GB As New DataGridViewButtonColumn
    Dim GB1 As New DataGridViewButtonColumn
    Dim GB2 As New DataGridViewButtonColumn


    ''' <summary>
    ''' Rebuilds dgv_Requisiciones from scratch, which also drops all rows, so callers run it before
    ''' ESCOJER_OPCION or a search refills the grid. Column names are the strings "0" to "8" and
    ''' match their indexes: marker, folio, consecutive, date, requester, numeric status, read flag,
    ''' status text and percentage. The Ver button follows at index 9, and the click and key
    ''' handlers test for that index.
    ''' </summary>
    Private Sub Formato_dgvRequisiciones()
        dgv_Requisiciones.Columns.Clear()
        dgv_Requisiciones.Columns.Add("0", "")
        dgv_Requisiciones.Columns.Add("1", "FOLIO")
        dgv_Requisiciones.Columns.Add("2", "ID CONSECUTIVO")
        dgv_Requisiciones.Columns.Add("3", "FECHA SOLICITUD")
        dgv_Requisiciones.Columns.Add("4", "SOLICITANTE")


        dgv_Requisiciones.Columns.Add("5", "ESTATUSN")
        dgv_Requisiciones.Columns.Add("6", "LEIDA")
        dgv_Requisiciones.Columns.Add("7", "ESTATUS")

        ' Column "8" holds the percentage. dgv_Requisiciones_CellPainting draws its content
        ' instead of showing it as text, and the column is read-only so it cannot be edited.
        dgv_Requisiciones.Columns.Add("8", "")
        dgv_Requisiciones.Columns.Item("8").ReadOnly = True


        ' The last assignment to Text wins, and UseColumnTextForButtonValue makes every row's
        ' button show "Ver" whatever the cell value is.
        GB2.DataPropertyName = "ver"
        GB2.Text = GB2.DataPropertyName
        GB2.HeaderText = ""
        GB2.Name = "btn3"
        GB2.Text = "Ver"
        GB2.UseColumnTextForButtonValue = True
        dgv_Requisiciones.Columns.Add(GB2)


        dgv_Requisiciones.Columns.Item("0").Width = 20
        dgv_Requisiciones.Columns.Item("1").Width = 40
        dgv_Requisiciones.Columns.Item("8").Width = 90

        ' Hidden columns still carry data. Index 5 holds the numeric status that picks the dialog
        ' and the marker color, and index 6 holds the read flag.
        dgv_Requisiciones.Columns(2).Visible = False


        dgv_Requisiciones.Columns(5).Visible = False
        dgv_Requisiciones.Columns(6).Visible = False

        dgv_Requisiciones.Columns.Item("btn3").Width = 90

    End Sub


    ''' <summary>
    ''' Rebuilds dgvListaCompra, clearing its rows, before cargar_ListaCompra fills it. Indexes 0 to
    ''' 7 use the names "0" to "7", the percentage column is named "pct" at index 8, and the two
    ''' button columns follow at 9 and 10.
    ''' </summary>
    Private Sub formato_DgvListaCompra()

        dgvListaCompra.Columns.Clear()
        dgvListaCompra.Columns.Add("0", "No.")
        dgvListaCompra.Columns.Add("1", "ID LISTA")
        dgvListaCompra.Columns.Add("2", "PROVEEDOR")
        dgvListaCompra.Columns.Add("3", "MONTO TOTAL")
        dgvListaCompra.Columns.Add("4", "FECHA ENT. ESTIMADA")
        dgvListaCompra.Columns.Add("5", "DIAS RESTANTES")
        dgvListaCompra.Columns.Add("6", "ID REQUI")
        dgvListaCompra.Columns.Add("7", "ESTADO")
        ' Named "pct" so dgvListaCompra_CellPainting can find it by name. It is read-only because
        ' its value is painted as a bar.
        dgvListaCompra.Columns.Add("pct", "PORCENTAJE ENTREGA")
        dgvListaCompra.Columns.Item("pct").ReadOnly = True


        GB.DataPropertyName = "ID"
        GB.Text = GB.DataPropertyName
        GB.HeaderText = ""
        GB.Name = "btn"
        GB.Text = "Insertar"
        GB.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB)

        GB1.DataPropertyName = "Historial"
        GB1.Text = GB1.DataPropertyName
        GB1.HeaderText = ""
        GB1.Name = "btn1"
        GB1.Text = "Historial"
        GB1.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB1)

        ' Index 1 stays hidden but holds the list id that both detail loaders read back from the
        ' current row.
        dgvListaCompra.Columns(1).Visible = False

        dgvListaCompra.Columns(6).Visible = False
        dgvListaCompra.Columns(7).Visible = False
        dgvListaCompra.Columns(9).Visible = False
        dgvListaCompra.Columns(10).Visible = False

        dgvListaCompra.Columns.Item("0").Width = 40
        dgvListaCompra.Columns(7).Width = 70
        dgvListaCompra.Columns(9).Width = 70
        dgvListaCompra.Columns(10).Width = 70


    End Sub

    ''' <summary>
    ''' Lays out DgvDetalle for the product lines of one purchase list: hidden detail id,
    ''' received/requested quantity, product name, unit, hidden photo path and unit price. These
    ''' match the six values added by the dgvListaCompra handlers.
    ''' </summary>
    Private Sub formato_DgvDetalle()

        DgvDetalle.Columns.Clear()
        DgvDetalle.Columns.Add("0", "ID DETALLE REQ")
        DgvDetalle.Columns.Add("1", "CANT. REC/SOLIC")
        DgvDetalle.Columns.Add("2", "PRODUCTO")
        DgvDetalle.Columns.Add("3", "UNIDAD")
        DgvDetalle.Columns.Add("4", "FOTOPRODUCTO")
        DgvDetalle.Columns.Add("5", "PRECIO UNITARIO")
        DgvDetalle.Columns(0).Visible = False
        DgvDetalle.Columns(4).Visible = False

        DgvDetalle.Columns.Item("3").Width = 90
    End Sub

    ''' <summary>
    ''' Rebuilds the same DgvDetalle grid with six columns under different headers. The load handler
    ''' calls it right after formato_DgvDetalle, so the grid starts with these headers until the
    ''' next formato_DgvDetalle call.
    ''' </summary>
    Private Sub formato_DgvHistorial()
        DgvDetalle.Columns.Clear()
        DgvDetalle.Columns.Add("0", "No.")
        DgvDetalle.Columns.Add("1", "Fecha")
        DgvDetalle.Columns.Add("2", "Cantidad")
        DgvDetalle.Columns.Add("3", "UNIDAD")
        DgvDetalle.Columns.Add("4", "FOTOPRODUCTO")
        DgvDetalle.Columns.Add("5", "PRECIO UNITARIO")
    End Sub

    ''' <summary>
    ''' Blanks the signer labels and sets the date labels to "---" whenever a filter reloads the
    ''' list. lblFolio, lblFechaRecepcion and lblFechaConcretada keep their old text here.
    ''' </summary>
    Private Sub formato_requisicion()
        lblSolicita.Text = ""
        lblAutoriza.Text = ""
        lblCompras.Text = ""
        lblDepartamento.Text = ""
        lblFechaSolic.Text = "---"
        lblFechaRevi.Text = "---"
        lblFechaAutoriza.Text = "---"
        lblFechaCompras.Text = "---"
        lblFechaEntrega.Text = "---"
    End Sub

    ''' <summary>
    ''' Resets every panel label, including the folio to "0000", before cargar_panelDatos runs.
    ''' Labels whose database value is NULL keep this "-", because cargar_panelDatos only overwrites
    ''' fields that are not NULL.
    ''' </summary>
    Private Sub Limpiar_panel()

        lblFolio.Text = "0000"
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaRevi.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblFechaRecepcion.Text = "-"
        lblFechaEntrega.Text = "-"
        lblFechaConcretada.Text = "-"
    End Sub

    ''' <summary>
    ''' Binds cmbFiltro to the status_requisicion rows with tipo_almacen=1, showing nombre_status
    ''' and returning id_status as SelectedValue. ESCOJER_OPCION and the search buttons read that
    ''' value, so this must run before the first ESCOJER_OPCION call in the load handler.
    ''' </summary>
    Private Sub cargar_cmbFiltro()
        Try
            Dim sSql As String
            sSql = "SELECT * FROM status_requisicion WHERE tipo_almacen=1"
            Dim bDatos As New SqlClient.SqlDataAdapter(sSql, conexion)
            Dim dtDatos As New DataTable("Estatus")
            bDatos.Fill(dtDatos)
            With cmbFiltro
                .DataSource = dtDatos
                .DisplayMember = "nombre_status"
                .ValueMember = "id_status"

            End With
        Catch exc As Exception
            ' After a failure the combo stays unbound. Its SelectedValue then converts to 0 in
            ' ESCOJER_OPCION, which matches no branch and loads nothing.
            MessageBox.Show(exc.Message)
            MsgBox("Llenar Estado de requsicion")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header panel for the folio in column 1 of dgv_Requisiciones' current row, using
    ''' four queries run one after another on conexion; each reader is closed before the next
    ''' ExecuteReader. Exceptions propagate to the caller. dgv_Requisiciones_CellClick1 catches them
    ''' into a message box, while the key handlers have no Try.
    ''' </summary>
    Private Sub cargar_panelDatos()

        Dim idRequisicion As Integer = 0

        idRequisicion = dgv_Requisiciones.Rows.Item(dgv_Requisiciones.CurrentRow.Index).Cells(1).Value

        ' Joins the requisition with its fechas_requisicion row, and fecha_validacion is shown in
        ' lblFechaCompras. If no row matches, the loop never runs and even lblFolio keeps its
        ' cleared value.
        Dim cmd As New SqlClient.SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion, fecha_concretada, id_usuario FROM REQUISICION INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi  WHERE requisicion.id_requi=@idRequi ", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequisicion)
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

        While dr.Read
            lblFolio.Text = idRequisicion
            ' Each date is written only when it is not NULL. For example, a requisition that has
            ' not been authorized leaves lblFechaAutoriza at the "-" set by Limpiar_panel.
            If dr(0) IsNot DBNull.Value Then
                lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If dr(1) IsNot DBNull.Value Then
                lblFechaRevi.Text = Format(dr(1), "dd/MM/yyyy HH:mm:ss")
            End If
            If dr(2) IsNot DBNull.Value Then
                lblFechaAutoriza.Text = Format(dr(2), "dd/MM/yyyy HH:mm:ss")
            End If
            If dr(3) IsNot DBNull.Value Then
                lblFechaCompras.Text = Format(dr(3), "dd/MM/yyyy HH:mm:ss")
            End If
            If dr(4) IsNot DBNull.Value Then
                lblFechaConcretada.Text = Format(dr(4), "dd/MM/yyyy HH:mm:ss")
            End If


        End While

        dr.Close()

        ' The requester name comes from requisicion.id_usuario. Read is called once, so only the
        ' first matching row is used.
        Dim cmdSolicita As New SqlClient.SqlCommand("SELECT nombre_completo  FROM requisicion INNER JOIN Usuarios ON requisicion.id_usuario = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cmdSolicita.Parameters.AddWithValue("@idRequi", idRequisicion)
        Dim drSolicita As SqlClient.SqlDataReader = cmdSolicita.ExecuteReader
        drSolicita.Read()
        If drSolicita(0) IsNot DBNull.Value Then
            lblSolicita.Text = drSolicita(0)
        End If
        drSolicita.Close()

        ' id_validacion is joined to Usuarios to get the purchasing signer shown in lblCompras.
        ' With no validator the inner join returns no row and the label keeps "-".
        Dim cmdComp As New SqlClient.SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cmdComp.Parameters.AddWithValue("@idRequi", idRequisicion)
        Dim drComp As SqlClient.SqlDataReader = cmdComp.ExecuteReader

        While drComp.Read
            If drComp(0) IsNot DBNull.Value Then
                lblCompras.Text = drComp(0)
            End If


        End While
        drComp.Close()

        ' Same pattern, using id_autorizante for lblAutoriza.
        Dim cmdaut As New SqlClient.SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cmdaut.Parameters.AddWithValue("@idRequi", idRequisicion)
        Dim draut As SqlClient.SqlDataReader = cmdaut.ExecuteReader

        While draut.Read
            If draut(0) IsNot DBNull.Value Then
                lblAutoriza.Text = draut(0)
            End If


        End While
        draut.Close()


    End Sub

    ''' <summary>
    ''' Adds one dgvListaCompra row per ListaCompra of the shared idRequi, so idRequi must be set
    ''' and formato_DgvListaCompra called first. For each list a second query runs on conexion while
    ''' the outer reader is still open, which requires the connection to allow multiple active
    ''' result sets. IId_ListaCompra ends holding the last list's id, or 0 when the requisition has
    ''' none.
    ''' </summary>
    Private Sub cargar_ListaCompra()


        IId_ListaCompra = 0

        Dim baran As Integer = 0
        ' cadena, fee and datofecha start as placeholders and are reset after every row. A list
        ' without a principal provider file therefore shows "NO ASIGNADO" and no day count, not
        ' the previous list's values.
        Dim cadena As String = "NO ASIGNADO"
        Dim mt As Double = 0
        Dim granTotal As Double = 0
        Dim fee As String = "NO ASIGNADO"
        Dim dias As Integer = 0
        Dim cont As Integer = 0
        Dim datofecha As String = ""
        Dim datoStatus As String = ""
        Dim porcent As Decimal = 0

        Dim cmd As New SqlClient.SqlCommand("select id_ListaCompra, monto_total, estatus, PORCENTAJE FROM ListaCompra where id_requisicion= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)


        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
        While dr.Read

            IId_ListaCompra = dr(0)
            mt = dr(1)

            ' estatus 1 maps to COMPLETA and 0 to INCOMPLETA, and this text goes to hidden column
            ' 7.
            If dr(2) = 1 Then
                datoStatus = "COMPLETA"
            End If
            If dr(2) = 0 Then
                datoStatus = "INCOMPLETA"
            End If
            porcent = dr(3)


            ' Takes the provider name and delivery date from the list's file with opc_principal =
            ' 1 and id_tipoArchivo = 1, joined to UTIL_Provider in BD_RenveMex. If several rows
            ' match, the last one read wins.
            Dim cmdFee As New SqlClient.SqlCommand("select ProviderName, fecha_entrega from archivos ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID  where ID_LISTACOMPRA= @idLista and opc_principal = 1  and id_tipoArchivo = 1", conexion)
            cmdFee.Parameters.AddWithValue("@idLista", IId_ListaCompra)
            Dim drFee As SqlClient.SqlDataReader = cmdFee.ExecuteReader

            While drFee.Read

                cadena = drFee(0)
                fee = Format(drFee(1), "dd/MM/yyyy HH:mm:ss")
                ' Whole days from today to the delivery date, stored as text. A delivery at
                ' midnight five days ahead gives "5", and dates more than a day past give negative
                ' counts.
                datofecha = DateDiff(DateInterval.Day, DateAndTime.Today, CDate(drFee(1)))
            End While
            drFee.Close()
            cont = cont + 1

            ' A completed list shows "Entrega Almacen" under DIAS RESTANTES even when a delivery
            ' date was found.
            If (datoStatus = "COMPLETA") Then
                datofecha = "Entrega Almacen"
            End If

            ' Values fill columns 0 to 8 in order, and cont is the 1-based row number. The amount
            ' is pre-formatted text, so 1234.5 becomes "$1,234.5". porcent goes unformatted into
            ' "pct", where the painting handler converts it to Decimal.
            dgvListaCompra.Rows.Add(cont, IId_ListaCompra, cadena, Format(mt, "$###,###,###.##"), fee, datofecha, idRequi, datoStatus, porcent)
            cadena = "NO ASIGNADO"
            datofecha = ""

            granTotal = granTotal + mt
            mt = 0
            fee = "NO ASIGNADO"

        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Runs the department lookup for the shared usuarioID. Errors are shown in a message box
    ''' instead of being passed to the caller.
    ''' </summary>
    Private Sub obtener_departamento()

        Try
            Dim cmdFee As New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            cmdFee.Parameters.AddWithValue("@idUsuario", usuarioID)
            Dim drFee As SqlClient.SqlDataReader = cmdFee.ExecuteReader
            drFee.Read()

            drFee.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub

    Private Sub ESCOJER_OPCION()
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value


        Dim var As Integer = cmbFiltro.SelectedValue
        Dim idComprasR As Integer = 0
        Dim consec As Integer = 0
        Dim id_usuario As Integer = 0
        Dim estatus As Integer = 0
        Dim leida As Integer = 0
        Dim date_emision As Date
        Dim Nombre_usuario As String = ""
        Dim porcent As Double = 0

        ' Status 4 rows are sorted by FECHA_VALIDACION and labelled "EN TRANSITO". The status 6
        ' branch below runs the same query sorted by id_requi and labelled "Entregada Almacen".
        ' Both require terminado=1.
        If var = 4 Then

            Dim cmd As New SqlClient.SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision, porcentaje from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=4  and terminado=1 and (@periodo = 0 or fecha_emision between @ini and @fin) order by FECHA_VALIDACION", conexion)
            cmd.Parameters.AddWithValue("@periodo", If(chkFiltroPeriodo.Checked, 1, 0))
            cmd.Parameters.AddWithValue("@ini", fecha1)
            cmd.Parameters.AddWithValue("@fin", fecha2)

            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr.Read
                idComprasR = dr(0)
                consec = dr(1)
                id_usuario = dr(2)
                estatus = dr(3)
                leida = dr(4)
                date_emision = dr(5)
                porcent = dr(6)
                ' The requester name is looked up per row on conexion while dr is still open, so
                ' this also needs multiple active result sets.
                Dim cmdA As New SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario=@idUsuario", conexion)
                cmdA.Parameters.AddWithValue("@idUsuario", id_usuario)
                Dim dra As SqlClient.SqlDataReader = cmdA.ExecuteReader
                While dra.Read
                    Nombre_usuario = dra(0)
                End While
                dra.Close()

                ' A zero percentage is stored as the number 0 and anything else as text with up to
                ' two decimals, so 45.678 becomes "45.68". The painting handler converts either
                ' form back to Decimal.
                If (porcent = 0) Then
                    dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, "EN TRANSITO", porcent)
                Else
                    dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, "EN TRANSITO", Format(porcent, "###.##"))
                End If

            End While
            dr.Close()


        ElseIf var = 6 Then
            Dim cmd As New SqlClient.SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision, porcentaje from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=6  and terminado=1 and (@periodo = 0 or fecha_emision between @ini and @fin) order by id_requi", conexion)
            cmd.Parameters.AddWithValue("@periodo", If(chkFiltroPeriodo.Checked, 1, 0))
            cmd.Parameters.AddWithValue("@ini", fecha1)
            cmd.Parameters.AddWithValue("@fin", fecha2)

            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr.Read
                idComprasR = dr(0)
                consec = dr(1)
                id_usuario = dr(2)
                estatus = dr(3)
                leida = dr(4)
                date_emision = dr(5)
                porcent = dr(6)
                Dim cmdA As New SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario=@idUsuario", conexion)
                cmdA.Parameters.AddWithValue("@idUsuario", id_usuario)
                Dim dra As SqlClient.SqlDataReader = cmdA.ExecuteReader
                While dra.Read
                    Nombre_usuario = dra(0)
                End While
                dra.Close()


                If (porcent = 0) Then
                    dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, "Entregada Almacen", porcent)
                Else
                    dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, "Entregada Almacen", Format(porcent, "###.##"))
                End If

            End While
            dr.Close()

        End If
    End Sub

    Private Sub frmPedidos_FormClosing(sender As Object, e As FormClosingEventArgs)

    End Sub

    ''' <summary>
    ''' Order matters here. The circle and grids are set up before any rows exist, cargar_cmbFiltro
    ''' binds the combo whose SelectedValue ESCOJER_OPCION reads, and only then is the requisition
    ''' list loaded.
    ''' </summary>
    Private Sub frmPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        formato_circuloPorcentaje()

        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()
        formato_DgvHistorial()
        cargar_cmbFiltro()

        ESCOJER_OPCION()


    End Sub

    ''' <summary>
    ''' Stores the folio in idRequi and uses column 6 of the current row to choose
    ''' frmRecepcionPedido (4), frmEnAlmacen (6) or frmEntregadas (7). On OK the grid columns are
    ''' rebuilt; for 4 and 6 the rows are reloaded, and for 7 the grid is only rebuilt.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        If dgv_Requisiciones.RowCount = 0 Then

            Exit Sub

        End If

        Dim Requi_var As Integer = 0
        Dim status As Integer = 0

        idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

        Requi_var = dgv_Requisiciones.CurrentRow.Cells(6).Value

        If Requi_var = 4 Then
            If (frmRecepcionPedido.ShowDialog() = DialogResult.OK) Then

                obtener_departamento()


                Formato_dgvRequisiciones()

                ESCOJER_OPCION()

            End If

        ElseIf Requi_var = 6 Then
            If (frmEnAlmacen.ShowDialog() = DialogResult.OK) Then

                obtener_departamento()


                Formato_dgvRequisiciones()

                ESCOJER_OPCION()

            End If

        ElseIf Requi_var = 7 Then
            If (frmEntregadas.ShowDialog() = DialogResult.OK) Then
                obtener_departamento()
                Formato_dgvRequisiciones()

            End If

        End If

    End Sub


    ''' <summary>
    ''' Colors the marker cell in column 0 from the value of a cell named "estatus", using the same
    ''' four colors as dgv_Requisiciones_CellFormatting1.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "estatus" Then
            dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White


            Dim r As DataGridViewRow = dgv_Requisiciones.Rows(e.RowIndex)
            Dim c As DataGridViewCell = dgv_Requisiciones.Rows(e.RowIndex).Cells("estatus")

            If c.Value = "1" Then dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 201, 0)
            If c.Value = "2" Then dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 23, 0)
            If c.Value = "3" Then dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(11, 70, 25)
            If c.Value = "4" Then dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(117, 49, 136)

        End If
    End Sub

    Private Sub cmbFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Main selection path for a click anywhere in dgv_Requisiciones. After the optional Ver
    ''' dialog, it loads the header panel, the purchase lists and an empty detail grid for the
    ''' current row, then sets CirculoBar from the percentage in column 8. Any exception, including
    ''' one from the queries, ends in a message box.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellClick
        Dim perent As Double = 0

        Try
            ' Column 9 is the "Ver" button. Hidden column 5 picks the dialog: 4 opens
            ' frmRecepcionPedido, 6 frmEnAlmacen. On OK or Abort the grid is rebuilt and reloaded.
            If dgv_Requisiciones.CurrentCell.ColumnIndex = 9 Then

                dgv_Requisiciones.BeginEdit(True)


                Dim Requi_var As Integer = 0
                Dim status As Integer = 0

                idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

                Requi_var = dgv_Requisiciones.CurrentRow.Cells(5).Value

                If Requi_var = 4 Then
                    Dim resRecepcion As DialogResult = frmRecepcionPedido.ShowDialog()
                    ' Abort is treated like OK, so either result reloads the list. Cancel or any
                    ' other result leaves the grid as it was.
                    If (resRecepcion = DialogResult.OK Or resRecepcion = DialogResult.Abort) Then

                        Formato_dgvRequisiciones()

                        ESCOJER_OPCION()

                    End If

                End If

                If Requi_var = 6 Then
                    Dim resEnAlmacen As DialogResult = frmEnAlmacen.ShowDialog()
                    If (resEnAlmacen = DialogResult.OK Or resEnAlmacen = DialogResult.Abort) Then


                        Formato_dgvRequisiciones()

                        ESCOJER_OPCION()

                    End If

                End If


            End If
            ' Read after the optional reload. Column 8 holds either 0 or text such as "45.68", and
            ' both convert to Double here.
            perent = dgv_Requisiciones.Rows.Item(dgv_Requisiciones.CurrentRow.Index).Cells(8).Value


            ' The panel is cleared before loading, so NULL dates show "-" instead of the previous
            ' requisition's values.
            If dgv_Requisiciones.RowCount <> 0 Then
                idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

                Limpiar_panel()
                cargar_panelDatos()
            End If


            ' Purchase lists reload for the same idRequi. DgvDetalle is cleared after
            ' cargar_ListaCompra, so no product lines show until a list row is selected.
            formato_DgvListaCompra()
            cargar_ListaCompra()
            formato_DgvDetalle()

            ' The bands are: below 30 Red, below 90 OrangeRed, below 95 DodgerBlue, and 95 or more
            ' green. For example, 92.5 shows "92.5 %" in DodgerBlue.
            ' dgv_Requisiciones_CellPainting uses the same thresholds.
            If perent < 30 Then
                CirculoBar.Value = perent
                CirculoBar.Text = Format(perent, "###.##") + " %"
                CirculoBar.ProgressColor = System.Drawing.Color.Red

            ElseIf perent < 90 Then
                CirculoBar.Value = perent
                CirculoBar.Text = Format(perent, "###.##") + " %"
                CirculoBar.ProgressColor = System.Drawing.Color.OrangeRed
            ElseIf perent < 95 Then
                CirculoBar.Value = perent
                CirculoBar.Text = Format(perent, "###.##") + " %"
                CirculoBar.ProgressColor = System.Drawing.Color.DodgerBlue
            Else
                ' At 95 or more, Value is pinned to 100 while the text keeps the real figure. So
                ' 120 gives a full bar, the text "120 %", and Red because it exceeds 100.
                CirculoBar.Value = 100
                CirculoBar.Text = Format(perent, "###.##") + " %"
                If perent > 100 Then
                    CirculoBar.ProgressColor = System.Drawing.Color.Red
                Else
                    CirculoBar.ProgressColor = System.Drawing.Color.Green
                End If


                ' Only in this top band is the first list row selected. That raises
                ' dgvListaCompra.SelectionChanged, which fills DgvDetalle for the current list
                ' row.
                If (dgvListaCompra.RowCount <> 0) Then
                    dgvListaCompra.Rows(0).Selected = True
                End If

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub dgv_Requisiciones_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellContentClick


    End Sub

    Private Sub dgv_Requisiciones_CellDoubleClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellDoubleClick


    End Sub

    ''' <summary>
    ''' Runs for every cell. It repaints the header color and, since no column is named "estatus",
    ''' always reads the hidden status in column "5" and colors the marker in column 0. Statuses 1
    ''' to 4 each get their own color. Rows loaded by ESCOJER_OPCION carry status 4 or 6, so status
    ''' 6 rows keep the default color.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellFormatting1(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Requisiciones.CellFormatting
        Me.dgv_Requisiciones.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(51, 66, 87)
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "estatus" Then
            dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White


            Dim r As DataGridViewRow = dgv_Requisiciones.Rows(e.RowIndex)
            Dim c As DataGridViewCell = dgv_Requisiciones.Rows(e.RowIndex).Cells("5")
            ' The cell holds an Integer, and Visual Basic's late-bound conversion handles the
            ' comparison with a string such as "1".
            If c.Value = "1" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 201, 0)

            End If
            If c.Value = "2" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 23, 0)

            End If
            If c.Value = "3" Then

                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(11, 70, 25)
            End If
            If c.Value = "4" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(117, 49, 136)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A committed status change rebuilds the requisition columns, blanks the panel labels and
    ''' reloads with the new status. The purchase list and detail grids keep their old rows.
    ''' </summary>
    Private Sub cmbFiltro_SelectionChangeCommitted1(sender As Object, e As EventArgs) Handles cmbFiltro.SelectionChangeCommitted

        Formato_dgvRequisiciones()
        formato_requisicion()
        ESCOJER_OPCION()

    End Sub


    ''' <summary>
    ''' Changing either date reloads the list, even when chkFiltroPeriodo is unchecked and the query
    ''' ignores the dates.
    ''' </summary>
    Private Sub DTFecha1_ValueChanged(sender As Object, e As EventArgs) Handles DTFecha1.ValueChanged
        Formato_dgvRequisiciones()
        formato_requisicion()
        ESCOJER_OPCION()
    End Sub

    Private Sub DTFecha2_ValueChanged(sender As Object, e As EventArgs) Handles DTFecha2.ValueChanged
        Formato_dgvRequisiciones()
        formato_requisicion()
        ESCOJER_OPCION()
    End Sub


    ''' <summary>
    ''' Draws column "8" as a gradient bar proportional to the percentage, with the number on top.
    ''' Other columns are painted normally because e.Handled stays False for them.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgv_Requisiciones.CellPainting
        ' Verifica si no se está accediendo a ninguna fila o columna
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return

        ' Obtiene la fila actual
        Dim row As DataGridViewRow = dgv_Requisiciones.CurrentRow

        If row.IsNewRow Then Return
        ' Si es la columna de porcentaje pinta la barra de progreso
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name = "8" Then

            ' Indica que va a dibujar manualmente el contenido de la celda
            e.Handled = True

            ' Crea un nuevo rectángulo basado en el de la celda
            Dim rect As Rectangle = e.CellBounds

            ' Obtiene el valor del porcentaje y lo transforma en commo el ancho de la celda
            Dim pct As Decimal = CType(dgv_Requisiciones.Rows(e.RowIndex).Cells("8").Value, Decimal)

            ' Revisa que no sea mayor a 100
            If pct > 100 Then pct = 100

            ' Obtiene el ancho del porcentaje
            rect.Width = Convert.ToInt32((rect.Width * pct) / 100)

            ' Dibuja el rectangulo solo si el ancho es positivo
            If rect.Width > 0 Then

                ' The bar color uses the same bands as CirculoBar. Because pct is capped at 100
                ' first, values over 100 are green here but red on CirculoBar in the click
                ' handler.
                Dim col As Drawing.Color

                If pct < 30 Then

                    col = Color.Red

                ElseIf pct < 90 Then

                    col = Color.OrangeRed

                ElseIf pct < 95 Then

                    col = Color.DodgerBlue

                Else

                    col = Color.Green

                End If

                ' Crea el Brush de las dos tonalidades
                Dim br As New Drawing2D.LinearGradientBrush(rect, Color.WhiteSmoke, col, 80)

                ' The whole cell is filled with Gainsboro first, then the gradient covers only the
                ' scaled width. A 90-pixel cell at 45 % gives 90*45/100 = 40.5, which
                ' Convert.ToInt32 rounds to 40 pixels.
                e.Graphics.FillRectangle(Brushes.Gainsboro, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
                ' A new brush is created for every painted cell, so it is disposed right after
                ' use.
                br.Dispose()

            Else

                ' Si el porcentaje es 0 dibuja un solo pixel como progreso
                rect.Width = 1

                ' Width 1 with Red gives a one-pixel mark for 0 %. It does the same for any value
                ' that rounds to zero pixels, such as 0.5 % in a 90-pixel cell (0.45 pixels).
                Dim br As New Drawing2D.LinearGradientBrush(rect, Color.WhiteSmoke, Color.Red, 80)

                e.Graphics.FillRectangle(Brushes.Gainsboro, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
                br.Dispose()

            End If

            ' Escribe el numero de porcentaje al centro de la celda
            e.Graphics.DrawString(Convert.ToInt32(pct).ToString & "%", Me.Font, Brushes.Black, e.CellBounds, m_sf)

        End If

    End Sub

    ''' <summary>
    ''' Repeats the click path for keyboard use. It loads the panel and purchase lists for the
    ''' current row, runs the Ver dialog when the current cell is column 9, then reloads everything
    ''' and sets CirculoBar. It has no Try, so exceptions from the queries propagate out of the
    ''' handler.
    ''' </summary>
    Private Sub dgv_Requisiciones_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Requisiciones.KeyDown

        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

            Limpiar_panel()
            cargar_panelDatos()

        End If


        ' This first load reflects the row that is current when the key goes down.
        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        Dim perent As Double = 0


        If dgv_Requisiciones.CurrentCell.ColumnIndex = 9 Then

            dgv_Requisiciones.BeginEdit(True)              'Marca la Celda de la tabla en modo edicion

            Dim Requi_var As Integer = 0
            Dim status As Integer = 0

            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

            Requi_var = dgv_Requisiciones.CurrentRow.Cells(5).Value

            If Requi_var = 4 Then
                Dim resRecepcion As DialogResult = frmRecepcionPedido.ShowDialog()
                If (resRecepcion = DialogResult.OK Or resRecepcion = DialogResult.Abort) Then
                    Formato_dgvRequisiciones()
                    ESCOJER_OPCION()

                End If

            End If

            ' Status 6 opens no dialog from the keyboard, unlike the click handler.
            If Requi_var = 6 Then

            End If

        End If


        ' After the possible dialog and rebuild, the percentage, panel and lists are read again so
        ' they match the row that is current at that point.
        perent = dgv_Requisiciones.Rows.Item(dgv_Requisiciones.CurrentRow.Index).Cells(8).Value

        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

            Limpiar_panel()
            cargar_panelDatos()

        End If

        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        If perent < 30 Then
            CirculoBar.Value = perent
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.Red

        ElseIf perent < 90 Then
            CirculoBar.Value = perent
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.OrangeRed
        ElseIf perent < 95 Then
            CirculoBar.Value = perent
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.DodgerBlue
        Else
            ' Math.Min caps Value at 100 while the text keeps the real figure. Unlike the click
            ' handler, values over 100 stay green here.
            CirculoBar.Value = Math.Min(perent, 100)
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.Green
        End If

        If (dgvListaCompra.RowCount <> 0) Then
            dgvListaCompra.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as dgv_Requisiciones_KeyDown, run again when the key is released. A single key
    ''' press therefore loads the panel and purchase lists four times across the two handlers.
    ''' </summary>
    Private Sub dgv_Requisiciones_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Requisiciones.KeyUp


        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

            Limpiar_panel()
            cargar_panelDatos()

        End If

        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        Dim perent As Double = 0


        If dgv_Requisiciones.CurrentCell.ColumnIndex = 9 Then

            dgv_Requisiciones.BeginEdit(True)              'Marca la Celda de la tabla en modo edicion

            Dim Requi_var As Integer = 0
            Dim status As Integer = 0

            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

            Requi_var = dgv_Requisiciones.CurrentRow.Cells(5).Value

            If Requi_var = 4 Then
                Dim resRecepcion As DialogResult = frmRecepcionPedido.ShowDialog()
                If (resRecepcion = DialogResult.OK Or resRecepcion = DialogResult.Abort) Then

                    Formato_dgvRequisiciones()
                    ESCOJER_OPCION()

                End If

            End If

            If Requi_var = 6 Then

            End If

        End If


        perent = dgv_Requisiciones.Rows.Item(dgv_Requisiciones.CurrentRow.Index).Cells(8).Value

        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

            Limpiar_panel()
            cargar_panelDatos()

        End If

        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        If perent < 30 Then
            CirculoBar.Value = perent
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.Red

        ElseIf perent < 90 Then
            CirculoBar.Value = perent
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.OrangeRed
        ElseIf perent < 95 Then
            CirculoBar.Value = perent
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.DodgerBlue
        Else
            CirculoBar.Value = Math.Min(perent, 100)
            CirculoBar.Text = Format(perent, "###.##") + " %"
            CirculoBar.ProgressColor = System.Drawing.Color.Green
        End If

        If (dgvListaCompra.RowCount <> 0) Then
            dgvListaCompra.Rows(0).Selected = True
        End If
    End Sub


    ''' <summary>
    ''' Resets CirculoBar to zero with "0 %". It runs at load, before any requisition is selected.
    ''' </summary>
    Private Sub formato_circuloPorcentaje()
        CirculoBar.Value = 0
        CirculoBar.Text = "0 %"
    End Sub

    ''' <summary>
    ''' Reloads DgvDetalle with the product lines of the clicked purchase list, taking the list id
    ''' from hidden column 1 and storing it in IId_ListaCompra. dgvListaCompra_SelectionChanged does
    ''' the same, so a click that also changes the selection clears and loads the lines twice.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        formato_DgvDetalle()

        Dim SST As Decimal = 0
        Dim pm As Integer = 0
        Dim idRD As Integer = 0
        Dim mtt As Double = 0
        Dim ppu As Double = 0
        Dim datoCant As Double = 0
        Dim cantidadR As Double = 0

        Dim prod As String = ""
        Dim uni As String = ""
        Dim fotoP As String = ""

        IId_ListaCompra = dgvListaCompra.Rows.Item(dgvListaCompra.CurrentRow.Index).Cells(1).Value

        ' For each line, a product query runs while drDetalle is still open. Read is called once,
        ' so only the first product row is used.
        Dim cmdDetalle As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= @idLista ", conexion)
        cmdDetalle.Parameters.AddWithValue("@idLista", IId_ListaCompra)


        Dim drDetalle As SqlClient.SqlDataReader = cmdDetalle.ExecuteReader
        While drDetalle.Read
            idRD = drDetalle(0)
            SST = drDetalle(1)
            pm = drDetalle(2)
            ppu = drDetalle(3)
            cantidadR = drDetalle(4)

            Dim cmdDatosProducto As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            cmdDatosProducto.Parameters.AddWithValue("@idProducto", pm)

            Dim drDatosProducto As SqlClient.SqlDataReader = cmdDatosProducto.ExecuteReader
            drDatosProducto.Read()

            prod = drDatosProducto(0)
            uni = drDatosProducto(1)
            fotoP = ConfigurationManager.AppSettings("FilePath") & drDatosProducto(2)
            ' Quantity is shown as received over requested, so 3 received of 10 gives "3/10". The
            ' photo path is the FilePath app setting joined to prod_foto and is kept in a hidden
            ' column.
            DgvDetalle.Rows.Add(idRD, cantidadR & "/" & SST, prod, uni, fotoP, Format(ppu, "$###,###,###.##"))

            drDatosProducto.Close()

        End While
        drDetalle.Close()

    End Sub

    ''' <summary>
    ''' Column 9 is the Insertar button. Cells(0) holds the 1-based row number written by
    ''' cargar_ListaCompra and is stored in IIdRequisicionDetalle before RecepcionOrdenesCompra
    ''' opens. On OK the requisition list is also reloaded. On any result the purchase lists are
    ''' rebuilt for idRequi and the detail grid is cleared.
    ''' </summary>
    Private Sub dgvListaCompra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick

        If dgvListaCompra.CurrentCell.ColumnIndex = 9 Then
            dgvListaCompra.BeginEdit(True)

            IIdRequisicionDetalle = dgvListaCompra.CurrentRow.Cells(0).Value

            If (RecepcionOrdenesCompra.ShowDialog() = DialogResult.OK) Then

                Formato_dgvRequisiciones()
                ESCOJER_OPCION()

                formato_DgvListaCompra()
                cargar_ListaCompra()
                formato_DgvDetalle()
                dgvListaCompra.Refresh()
            Else
                formato_DgvListaCompra()
                cargar_ListaCompra()
                formato_DgvDetalle()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Checking only enables FiltroProveedor. Unchecking disables it, clears the purchase list and
    ''' detail grids, and reloads requisitions by status, dropping any provider search results.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltroProveedor.CheckedChanged
        If chkFiltroProveedor.Checked = True Then
            FiltroProveedor.Enabled = True
        End If

        If chkFiltroProveedor.Checked = False Then
            FiltroProveedor.Enabled = False

            formato_DgvListaCompra()
            Formato_dgvRequisiciones()

            formato_DgvDetalle()

            ESCOJER_OPCION()

        End If

    End Sub


    ''' <summary>
    ''' Only toggles FiltroPeriodo and does not reload the list. ESCOJER_OPCION reads
    ''' chkFiltroPeriodo.Checked on its next call.
    ''' </summary>
    Private Sub cheFiltroPeriodo_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltroPeriodo.CheckedChanged
        If chkFiltroPeriodo.Checked = True Then

            FiltroPeriodo.Enabled = True

        End If

        If chkFiltroPeriodo.Checked = False Then
            FiltroPeriodo.Enabled = False
        End If


    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub cmbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFiltro.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Searches by folio prefix within the selected status. LIKE compares id_requi as text, so "12"
    ''' matches 12, 120 and 1234, and an empty box matches every requisition of that status. The
    ''' date filter does not apply, any status id from the combo is accepted, and the status text
    ''' comes from cmbFiltro.Text.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()
        Dim var As Integer = cmbFiltro.SelectedValue
        Dim idComprasR As Integer = 0
        Dim consec As Integer = 0
        Dim id_usuario As Integer = 0
        Dim estatus As Integer = 0
        Dim leida As Integer = 0
        Dim date_emision As Date
        Dim Nombre_usuario As String = ""

        Dim cmdCompras As New SqlClient.SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=@status  and requisicion.id_requi like  @folio + '%'", conexion)
        cmdCompras.Parameters.AddWithValue("@status", cmbFiltro.SelectedValue)
        cmdCompras.Parameters.AddWithValue("@folio", TextBox1.Text)

        Dim drCompras As SqlClient.SqlDataReader = cmdCompras.ExecuteReader
        While drCompras.Read
            idComprasR = drCompras(0)
            consec = drCompras(1)
            id_usuario = drCompras(2)
            estatus = drCompras(3)
            leida = drCompras(4)
            date_emision = drCompras(5)


            Dim cmdA As New SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario=@idUsuario", conexion)
            cmdA.Parameters.AddWithValue("@idUsuario", id_usuario)
            Dim dra As SqlClient.SqlDataReader = cmdA.ExecuteReader
            While dra.Read
                Nombre_usuario = dra(0)
            End While
            dra.Close()


            ' Only eight values are added, so column 8 stays empty. CType turns that into 0 and
            ' the painting handler draws its one-pixel bar.
            dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, cmbFiltro.Text)
        End While
        drCompras.Close()


    End Sub

    ''' <summary>
    ''' Runs the status-and-folio query only while TextBox1 is empty, so the LIKE pattern is just
    ''' "%" and every requisition of the selected status is listed. It reads columns by position
    ''' from SELECT *, so the values depend on the column order of requisicion.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs)

        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim var As Integer = cmbFiltro.SelectedValue
        Dim idComprasR As Integer = 0
        Dim consec As Integer = 0
        Dim id_usuario As Integer = 0
        Dim estatus As Integer = 0
        Dim leida As Integer = 0
        Dim date_emision As Date
        Dim Nombre_usuario As String = ""

        If TextBox1.Text = "" Then
            Dim cmdCompras As New SqlClient.SqlCommand("select * from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=@status  and requisicion.id_requi like  @folio + '%'", conexion)
            cmdCompras.Parameters.AddWithValue("@status", cmbFiltro.SelectedValue)
            cmdCompras.Parameters.AddWithValue("@folio", TextBox1.Text)

            Dim drCompras As SqlClient.SqlDataReader = cmdCompras.ExecuteReader
            While drCompras.Read
                idComprasR = drCompras(0)
                consec = drCompras(1)
                id_usuario = drCompras(2)
                estatus = drCompras(3)
                leida = drCompras(4)
                date_emision = drCompras(5)


                Dim cmdA As New SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario=@idUsuario", conexion)
                cmdA.Parameters.AddWithValue("@idUsuario", id_usuario)
                Dim dra As SqlClient.SqlDataReader = cmdA.ExecuteReader
                While dra.Read
                    Nombre_usuario = dra(0)
                End While
                dra.Close()


                dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, cmbFiltro.Text)
            End While
            drCompras.Close()
        End If


    End Sub

    Private Sub cmbBuscarProveedor_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Provider search. With an empty box it falls back to ESCOJER_OPCION. Otherwise it finds
    ''' requisitions with a detail line whose provider name contains the text, then loads each one
    ''' only if its status equals the combo selection. Three readers are open at once on conexion,
    ''' so the connection must allow multiple active result sets. Dates are not filtered.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click


        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim idComprasR As Integer = 0
        Dim consec As Integer = 0
        Dim id_usuario As Integer = 0
        Dim estatus As Integer = 0
        Dim leida As Integer = 0
        Dim date_emision As Date
        Dim Nombre_usuario As String = ""
        Dim idRequisicion As Integer = 0
        Dim proveedor As String = ""
        Dim porcent As Double = 0


        proveedor = txtBuscarProveedor.Text

        If txtBuscarProveedor.Text = "" Then
            ESCOJER_OPCION()

        Else
            ' DISTINCT applies to id_requi, so a requisition with two providers matching the
            ' substring is listed once.
            Dim cmdProv As New SqlClient.SqlCommand("select distinct(id_requi) from requisicion_detalle inner join [BD_RenveMex].[dbo].[UTIL_Provider] PR on requisicion_detalle.id_proveedor=PR.Provider_ID where ProviderName like '%' + @proveedor + '%'", conexion)
            cmdProv.Parameters.AddWithValue("@proveedor", proveedor)
            Dim drProv As SqlClient.SqlDataReader = cmdProv.ExecuteReader
            While drProv.Read
                idRequisicion = drProv(0)

                Dim cmdCompras As New SqlClient.SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision, porcentaje from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=@status  and requisicion.id_requi = @idRequi", conexion)
                cmdCompras.Parameters.AddWithValue("@status", cmbFiltro.SelectedValue)
                cmdCompras.Parameters.AddWithValue("@idRequi", idRequisicion)

                Dim drCompras As SqlClient.SqlDataReader = cmdCompras.ExecuteReader
                While drCompras.Read
                    idComprasR = drCompras(0)
                    consec = drCompras(1)
                    id_usuario = drCompras(2)
                    estatus = drCompras(3)
                    leida = drCompras(4)
                    date_emision = drCompras(5)
                    porcent = drCompras(6)

                    Dim cmdA As New SqlClient.SqlCommand("select nombre_completo from usuarios where id_usuario=@idUsuario", conexion)
                    cmdA.Parameters.AddWithValue("@idUsuario", id_usuario)
                    Dim dra As SqlClient.SqlDataReader = cmdA.ExecuteReader
                    While dra.Read
                        Nombre_usuario = dra(0)
                    End While
                    dra.Close()


                    ' porcent goes in unformatted, unlike in ESCOJER_OPCION, and the painting
                    ' handler converts it either way.
                    dgv_Requisiciones.Rows.Add("■", idComprasR, consec, Format(date_emision, "dd/MM/yyyy HH:mm:ss"), Nombre_usuario, estatus, leida, cmbFiltro.Text, porcent)

                End While
                drCompras.Close()
            End While
            drProv.Close()

        End If

    End Sub

    Private Sub txtBuscarProveedor_TextChanged(sender As Object, e As EventArgs) Handles txtBuscarProveedor.TextChanged

    End Sub

    ''' <summary>
    ''' Draws the "pct" column of dgvListaCompra as a vertical-gradient bar with the number on top,
    ''' capping values at 100.
    ''' </summary>
    Private Sub dgvListaCompra_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvListaCompra.CellPainting
        ' Verifica si no se está accediendo a ninguna fila o columna
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return

        ' Obtiene la fila actual
        Dim row As DataGridViewRow = dgvListaCompra.CurrentRow

        If row.IsNewRow Then Return
        ' Si es la columna de porcentaje pinta la barra de progreso
        If dgvListaCompra.Columns(e.ColumnIndex).Name = "pct" Then

            ' Indica que va a dibujar manualmente el contenido de la celda
            e.Handled = True

            ' Crea un nuevo rectángulo basado en el de la celda
            Dim rect As Rectangle = e.CellBounds

            ' Obtiene el valor del porcentaje y lo transforma en commo el ancho de la celda
            Dim pct As Decimal = CType(dgvListaCompra.Rows(e.RowIndex).Cells("pct").Value, Decimal)

            ' Revisa que no sea mayor a 100
            If pct > 100 Then pct = 100

            ' Obtiene el ancho del porcentaje
            rect.Width = Convert.ToInt32((rect.Width * pct) / 100)

            ' Dibuja el rectangulo solo si el ancho es positivo
            If rect.Width > 0 Then

                ' Crea el Brush de las dos tonalidades
                Dim br As New Drawing2D.LinearGradientBrush(rect, Color.WhiteSmoke, If(rect.Width < 90, Color.Red, Color.Green), 90)

                ' The color is chosen from the filled width in pixels, not from the percentage:
                ' under 90 pixels gives Red, otherwise Green. So a 100-pixel cell turns green at
                ' 90 %, while an 80-pixel cell stays red even at 100 %.
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
                br.Dispose()

            Else

                ' Si el porcentaje es 0 dibuja un solo pixel como progreso
                rect.Width = 1

                ' rect.Width is 1 here, so this one-pixel mark is always Red.
                Dim br As New Drawing2D.LinearGradientBrush(rect, Color.WhiteSmoke, If(rect.Width < 90, Color.Red, Color.Green), 90)

                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
                br.Dispose()

            End If

            ' Escribe el numero de porcentaje al centro de la celda
            e.Graphics.DrawString(Convert.ToInt32(pct).ToString & "%", Me.Font, Brushes.Black, e.CellBounds, m_sf)

        End If
    End Sub

    Private Sub dgvListaCompra_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgvListaCompra.RowPrePaint

    End Sub

    ''' <summary>
    ''' Reloads DgvDetalle for dgvListaCompra's current row whenever the selection changes,
    ''' including when rows are added or the first row is selected after a requisition loads. When
    ''' there is no current row, such as right after formato_DgvListaCompra empties the list, it
    ''' exits after clearing the grid.
    ''' </summary>
    Private Sub dgvListaCompra_SelectionChanged(sender As Object, e As EventArgs) Handles dgvListaCompra.SelectionChanged


        formato_DgvDetalle()

        Dim SST As Decimal = 0
        Dim pm As Integer = 0
        Dim idRD As Integer = 0
        Dim mtt As Double = 0
        Dim ppu As Double = 0
        Dim datoCant As Double = 0
        Dim cantidadR As Double = 0

        Dim prod As String = ""
        Dim uni As String = ""
        Dim fotoP As String = ""

        If dgvListaCompra.CurrentRow Is Nothing Then Exit Sub
        IId_ListaCompra = dgvListaCompra.Rows.Item(dgvListaCompra.CurrentRow.Index).Cells(1).Value

        Dim cmdDetalle As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= @idLista ", conexion)
        cmdDetalle.Parameters.AddWithValue("@idLista", IId_ListaCompra)


        Dim drDetalle As SqlClient.SqlDataReader = cmdDetalle.ExecuteReader
        While drDetalle.Read
            idRD = drDetalle(0)
            SST = drDetalle(1)
            pm = drDetalle(2)
            ppu = drDetalle(3)
            cantidadR = drDetalle(4)

            Dim cmdDatosProducto As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            cmdDatosProducto.Parameters.AddWithValue("@idProducto", pm)

            Dim drDatosProducto As SqlClient.SqlDataReader = cmdDatosProducto.ExecuteReader
            drDatosProducto.Read()

            prod = drDatosProducto(0)
            uni = drDatosProducto(1)
            fotoP = ConfigurationManager.AppSettings("FilePath") & drDatosProducto(2)
            DgvDetalle.Rows.Add(idRD, cantidadR & "/" & SST, prod, uni, fotoP, Format(ppu, "$###,###,###.##"))

            drDatosProducto.Close()

        End While
        drDetalle.Close()


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Alternates row backgrounds just before each row is painted: even indexes get a tinted color
    ''' and odd ones get white.
    ''' </summary>
    Private Sub dgv_Requisiciones_RowPrePaint(sender As System.Object, e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgv_Requisiciones.RowPrePaint
        If e.RowIndex Mod 2 = 0 Then
            dgv_Requisiciones.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(247, 253, 250)

        Else
            dgv_Requisiciones.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White

        End If

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgv_Requisiciones_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Requisiciones.SelectionChanged

    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

    End Sub


End Class
