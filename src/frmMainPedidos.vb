Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary>
''' Warehouse screen that lists requisitions in delivery states and shows who handled the selected
''' one and when. It also lists that requisition's purchase orders with their delivery progress, and
''' the product lines of each order. On Load it builds the grid columns, fills the status combo and
''' calls ESCOJER_OPCION; every refresh path calls Formato_dgvRequisiciones before adding rows,
''' because the loaders only append. Selecting a requisition stores its folio in idRequi, refills
''' the header panel through Limpiar_panel and cargar_panelDatos, lists the orders with
''' cargar_ListaCompra and sets the circular bar from the row's percentage; selecting an order
''' stores IId_ListaCompra and lists its products. All queries run on conexion, and several open a
''' second reader while another is still open, so that connection must allow multiple active result
''' sets.
''' </summary>
Public Class frmMainPedidos

    Dim m_meta As Decimal = 0.0
    ''' <summary>
    ''' Format handed to DrawString when the percentage text is written over the progress bars in
    ''' both grids.
    ''' </summary>
    Dim m_sf As StringFormat
    ''' <summary>
    ''' The three button columns are created once and reused: GB is "Insertar" and GB1 is
    ''' "Historial" in the order grid, GB2 is "Ver" in the requisition grid. Each grid rebuild
    ''' clears its columns first, which detaches them so they can be added again instead of failing
    ''' as already belonging to a grid.
    ''' </summary>
    Dim GB As New DataGridViewButtonColumn
    Dim GB1 As New DataGridViewButtonColumn
    Dim GB2 As New DataGridViewButtonColumn


    'CARGAR DATA GRID VIEW  PEDIDOS
    Private Sub Formato_dgvRequisiciones()
        ' Clearing the columns also drops every row, so calling this before ESCOJER_OPCION or any
        ' other loader is what keeps rows from piling up on each refresh.
        dgv_Requisiciones.Columns.Clear()
        ' Layout read by index elsewhere: 0 coloured marker, 1 folio (id_requi), 2 consecutive, 3
        ' issue date, 4 requester, 5 numeric status, 6 read flag, 7 status text, 8 delivery
        ' percentage painted as a bar, 9 the Ver button.
        dgv_Requisiciones.Columns.Add("0", "")
        dgv_Requisiciones.Columns.Add("1", "FOLIO")
        dgv_Requisiciones.Columns.Add("2", "ID CONSECUTIVO")
        dgv_Requisiciones.Columns.Add("3", "FECHA SOLICITUD")
        dgv_Requisiciones.Columns.Add("4", "SOLICITANTE")
        dgv_Requisiciones.Columns.Add("5", "ESTATUSN")
        dgv_Requisiciones.Columns.Add("6", "LEIDA")
        dgv_Requisiciones.Columns.Add("7", "ESTATUS")
        dgv_Requisiciones.Columns.Add("8", "")
        ' Column 8 is drawn by dgv_Requisiciones_CellPainting, which finds it by the name "8".
        dgv_Requisiciones.Columns("8").ReadOnly = True
        With GB2
            .DataPropertyName = "ver"
            .Text = .DataPropertyName
            .HeaderText = ""
            .Name = "btn3"
            ' Text is assigned twice and the later "Ver" wins; UseColumnTextForButtonValue makes
            ' every button show it whatever the cell holds.
            .Text = "Ver"
            .UseColumnTextForButtonValue = True
        End With
        dgv_Requisiciones.Columns.Add(GB2)
        dgv_Requisiciones.Columns("0").Width = 20
        dgv_Requisiciones.Columns("1").Width = 40
        dgv_Requisiciones.Columns("8").Width = 90
        ' Hidden columns still keep their values; the click and key handlers read the status from
        ' column 5 and the formatting handler reads it by the name "5".
        dgv_Requisiciones.Columns(2).Visible = False
        dgv_Requisiciones.Columns(5).Visible = False
        dgv_Requisiciones.Columns(6).Visible = False
        dgv_Requisiciones.Columns("btn3").Width = 90

    End Sub


    'ORDENES DE COMPRA
    Private Sub formato_DgvListaCompra()
        ' Same rebuild-to-clear rule as the requisition grid, since cargar_ListaCompra only
        ' appends rows.
        dgvListaCompra.Columns.Clear()
        ' Layout: 0 row counter, 1 order id (read back into IId_ListaCompra), 2 supplier, 3
        ' formatted total, 4 estimated delivery, 5 days left, 6 requisition id, 7
        ' complete/incomplete text, 8 "pct" delivery percentage, 9 Insertar button, 10 Historial
        ' button.
        dgvListaCompra.Columns.Add("0", "No.")
        dgvListaCompra.Columns.Add("1", "ID LISTA")
        dgvListaCompra.Columns.Add("2", "PROVEEDOR")
        dgvListaCompra.Columns.Add("3", "MONTO TOTAL")
        dgvListaCompra.Columns.Add("4", "FECHA ENT. ESTIMADA")
        dgvListaCompra.Columns.Add("5", "DIAS RESTANTES")
        dgvListaCompra.Columns.Add("6", "ID REQUI")
        dgvListaCompra.Columns.Add("7", "ESTADO")
        ' Named "pct" rather than by number so dgvListaCompra_CellPainting can find it by name.
        dgvListaCompra.Columns.Add("pct", "PORCENTAJE ENTREGA")
        dgvListaCompra.Columns("pct").ReadOnly = True
        With GB
            .DataPropertyName = "ID"
            .Text = .DataPropertyName
            .HeaderText = ""
            .Name = "btn"
            .Text = "Insertar"
            .UseColumnTextForButtonValue = True
        End With
        dgvListaCompra.Columns.Add(GB)

        With GB1
            .DataPropertyName = "Historial"
            .Text = .DataPropertyName
            .HeaderText = ""
            .Name = "btn1"
            .Text = "Historial"
            .UseColumnTextForButtonValue = True
        End With
        dgvListaCompra.Columns.Add(GB1)

        ' Columns 9 and 10 are the two button columns added just above.
        dgvListaCompra.Columns(1).Visible = False
        dgvListaCompra.Columns(6).Visible = False
        dgvListaCompra.Columns(7).Visible = False
        dgvListaCompra.Columns(9).Visible = False
        dgvListaCompra.Columns(10).Visible = False
        dgvListaCompra.Columns("0").Width = 40
        dgvListaCompra.Columns(7).Width = 70
        dgvListaCompra.Columns(9).Width = 70
        dgvListaCompra.Columns(10).Width = 70

    End Sub


    'CARGAR DETALLE
    Private Sub formato_DgvDetalle()
        DgvDetalle.Columns.Clear()
        ' Detail layout: 0 detail id, 1 "received/requested", 2 product name, 3 unit, 4 photo
        ' path, 5 unit price; the id and photo stay hidden but keep their values.
        DgvDetalle.Columns.Add("0", "ID DETALLE REQ")
        DgvDetalle.Columns.Add("1", "CANT. REC/SOLIC")
        DgvDetalle.Columns.Add("2", "PRODUCTO")
        DgvDetalle.Columns.Add("3", "UNIDAD")
        DgvDetalle.Columns.Add("4", "FOTOPRODUCTO")
        DgvDetalle.Columns.Add("5", "PRECIO UNITARIO")
        DgvDetalle.Columns(0).Visible = False
        DgvDetalle.Columns(4).Visible = False
        DgvDetalle.Columns("3").Width = 90

    End Sub

    ''' <summary>
    ''' Gives DgvDetalle history headings. On Load it runs right after formato_DgvDetalle, so the
    ''' product grid shows these headings until the next formato_DgvDetalle call, which happens
    ''' whenever a requisition or an order is selected.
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

    'LIMPIAR FORMATO DE REQUISICION

    Private Sub formato_requisicion()
        ' Used when the list is reloaded from a filter: names go blank and dates show "---";
        ' unlike Limpiar_panel it leaves the folio, reception and concluded-date labels unchanged.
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


    Private Sub Limpiar_panel()

        ' Puts back the designer placeholders before cargar_panelDatos, which only overwrites
        ' fields whose value is not NULL, so a missing date shows "-" instead of the previous
        ' requisition's date.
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

    Private Sub cargar_cmbFiltro()
        Try
            ' Only statuses flagged for the warehouse become filter options; id_status becomes
            ' SelectedValue, which ESCOJER_OPCION compares with 4 and 6 and the search buttons
            ' pass as @status.
            Dim query = "SELECT * FROM status_requisicion WHERE tipo_almacen=1"
            Dim da As New SqlDataAdapter(query, conexion)
            Dim dt As New DataTable("Estatus")
            da.Fill(dt)
            With cmbFiltro
                ' Binding a DataSource selects the first item, so the first status this query
                ' returns is the one ESCOJER_OPCION uses at load.
                .DataSource = dt
                .DisplayMember = "nombre_status"
                .ValueMember = "id_status"
            End With

        Catch ex As Exception
            ' If the query fails, no DataSource is set, SelectedValue stays Nothing, escojer_red
            ' becomes 0 and the list stays empty.
            MessageBox.Show(ex.Message)
            MsgBox("Llenar Estado de requsicion")
        End Try
    End Sub

    'FUNCION PARA CARGAR INFORMACION DEL PANEL SEGUN COLUMNA
    Private Sub cargar_panelDatos()

        Dim LEIDA_OPC As Integer = 0
        ' The folio comes from column 1 of the current row; the click handler only calls this
        ' after checking that the grid has rows.
        Dim FOLIO As Integer = CInt(dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(1).Value)

        ' One row per requisition joined with its date record; read by position as issued,
        ' revised, authorized, validated (shown as the order date) and concluded.
        Dim comando As New SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion, fecha_concretada, id_usuario FROM REQUISICION INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi  WHERE requisicion.id_requi='" & FOLIO & "' ", conexion)
        Dim reader As SqlDataReader = comando.ExecuteReader()

        While reader.Read
            ' lblFolio only changes when a date row exists for the folio.
            lblFolio.Text = FOLIO

            ' Each date is written day first with 24-hour time; a NULL keeps the placeholder that
            ' Limpiar_panel set.
            If Not reader(0) Is DBNull.Value Then
                lblFechaSolic.Text = Format(reader(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not reader(1) Is DBNull.Value Then
                lblFechaRevi.Text = Format(reader(1), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not reader(2) Is DBNull.Value Then
                lblFechaAutoriza.Text = Format(reader(2), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not reader(3) Is DBNull.Value Then
                ' The validation date goes to the label captioned "Fecha de Pedido".
                lblFechaCompras.Text = Format(reader(3), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not reader(4) Is DBNull.Value Then
                lblFechaConcretada.Text = Format(reader(4), "dd/MM/yyyy HH:mm:ss")
            End If

        End While
        reader.Close()

        ' Three lookups resolve user names through different requisition columns: id_usuario for
        ' the requester, id_validacion for the validator and id_autorizante for the authorizer.
        Dim comando_solicitante As New SqlCommand("SELECT nombre_completo  FROM requisicion INNER JOIN Usuarios ON requisicion.id_usuario = usuarios.id_usuario where id_REQUI='" & FOLIO & "' ", conexion)
        Dim lector_solicita As SqlDataReader = comando_solicitante.ExecuteReader()
        ' Read's result is not checked here, so when no requisition matches, reading column 0
        ' raises an exception; in the click handler it ends in the message box of its Catch.
        lector_solicita.Read()
        If Not lector_solicita(0) Is DBNull.Value Then
            lblSolicita.Text = lector_solicita(0)
        End If
        lector_solicita.Close()

        Dim comando_compras As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI='" & FOLIO & "' ", conexion)
        Dim reader_compras As SqlDataReader = comando_compras.ExecuteReader()

        ' If several rows match, the last name wins; with none, the label keeps its "-"
        ' placeholder.
        While reader_compras.Read
            If Not reader_compras(0) Is DBNull.Value Then
                lblCompras.Text = reader_compras(0)
            End If
        End While
        reader_compras.Close()


        Dim comando_autoriza As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI='" & FOLIO & "' ", conexion)
        Dim lector_autoriza As SqlDataReader = comando_autoriza.ExecuteReader()
        While lector_autoriza.Read
            If Not lector_autoriza(0) Is DBNull.Value Then
                lblAutoriza.Text = lector_autoriza(0)
            End If
        End While
        lector_autoriza.Close()

    End Sub

    'PROCEDIMIENTO CARGAR ORDENES DE COMPRA
    Private Sub cargar_ListaCompra()
        ' Reset so that a requisition with no orders leaves this at 0 rather than at a previous
        ' requisition's order.
        IId_ListaCompra = 0
        Dim POS_PROV As Integer = 0
        Dim NO_PROV As String = "NO ASIGNADO"
        Dim total As Double = 0
        Dim TOTAL_BASE As Double = 0
        Dim fecha_ent As String = "NO ASIGNADO"
        Dim NO As Integer = 0
        Dim CONTADOR As Integer = 0
        Dim dias_r As String = ""
        Dim ESTATU As String = ""
        Dim PORCENTAJE As Decimal = 0


        ' Lists every purchase order of idRequi, which the selection handlers set before calling;
        ' columns are id, total, status flag and delivery percentage.
        Dim query_lista As String = "select id_ListaCompra, monto_total, estatus, PORCENTAJE FROM ListaCompra where id_requisicion= '" & idRequi & "'"
        Dim comando_lista As New SqlCommand(query_lista, conexion)
        Dim reader_lista As SqlDataReader = comando_lista.ExecuteReader()

        While reader_lista.Read()
            IId_ListaCompra = CInt(reader_lista(0))
            total = CDbl(reader_lista(1))
            ' Flag 1 shows COMPLETA and 0 INCOMPLETA; any other value keeps whatever ESTATU held
            ' for the previous order.
            If reader_lista(2) = 1 Then
                ESTATU = "COMPLETA"
            End If
            If reader_lista(2) = 0 Then
                ESTATU = "INCOMPLETA"
            End If
            PORCENTAJE = ((reader_lista(3)))
            ' Supplier and delivery date come from the order's main file (opc_principal = 1) of
            ' file type 1, joined to a provider table in another database. If several rows match,
            ' the last wins. This reader opens while reader_lista is still open.
            Dim scProveedor As New SqlCommand("select ProviderName, fecha_entrega from archivos ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID  where ID_LISTACOMPRA= " & IId_ListaCompra & " and opc_principal = 1  and id_tipoArchivo = 1", conexion)
            Dim rdProveedor As SqlDataReader = scProveedor.ExecuteReader()
            While rdProveedor.Read()
                NO_PROV = rdProveedor(0)
                fecha_ent = Format(rdProveedor(1), "dd/MM/yyyy HH:mm:ss")
                ' Whole days from today to the delivery date: due two days ahead gives "2", one
                ' day overdue gives "-1".
                dias_r = CStr(DateDiff(DateInterval.Day, Today, rdProveedor(1)))
            End While
            rdProveedor.Close()

            CONTADOR = CONTADOR + 1

            ' Completed orders show "Entrega Almacen" in the days column instead of a count.
            If ESTATU = "COMPLETA" Then
                dias_r = "Entrega Almacen"
            End If
            ' The total uses optional digits: 1234.5 becomes "$1,234.5" and 1234567.891 becomes
            ' "$1,234,567.89". PORCENTAJE lands in the "pct" column, which is painted as a bar.
            dgvListaCompra.Rows.Add(CONTADOR, IId_ListaCompra, NO_PROV, Format(total, "$###,###,###.##"), fecha_ent, dias_r, idRequi, ESTATU, PORCENTAJE)
            ' Reset so the next order shows NO ASIGNADO unless its own supplier query finds a row.
            NO_PROV = "NO ASIGNADO"
            TOTAL_BASE = TOTAL_BASE + total
            total = 0
            fecha_ent = "NO ASIGNADO"
            dias_r = ""

        End While
        reader_lista.Close()

    End Sub

    Private Sub obtener_departamento()
        Try
            ' Reads the department row of usuarioID through the user's id_departamento; any error
            ' is shown in a message box.
            Dim comando As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario='" & usuarioID & "' ", conexion)
            Dim reader As SqlDataReader = comando.ExecuteReader()
            reader.Read()

            reader.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub ESCOJER_OPCION()
        Dim FechaIni As Date = DTFecha1.Value
        Dim FechaFinal As Date = DTFecha2.Value

        ' SelectedValue is the id_status of the chosen combo item; only 4 and 6 load rows, and any
        ' other status leaves the grid empty.
        Dim escojer_red As Integer = cmbFiltro.SelectedValue
        Dim ID_requi As Integer = 0
        Dim con_requi As Integer = 0
        Dim SOLI_USU As Integer = 0
        Dim ESTADUS_REQUI As Integer = 0
        Dim LEIDA_OPC As Integer = 0
        Dim FECHA_EMISION As Date
        Dim USUARI_SOLIC As String = ""

        Dim PCTS As Double = 0


        ' Status 4 lists finished requisitions labelled EN TRANSITO, ordered by validation date.
        If escojer_red = 4 Then

            Dim COMANDO As New SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision, porcentaje from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=4  and terminado=1 and (@periodo = 0 or fecha_emision between @ini and @fin) order by FECHA_VALIDACION", conexion)
            COMANDO.Parameters.AddWithValue("@periodo", If(chkFiltroPeriodo.Checked, 1, 0))
            COMANDO.Parameters.AddWithValue("@ini", FechaIni)
            COMANDO.Parameters.AddWithValue("@fin", FechaFinal)
            Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader()
            While LECTOR.Read
                ID_requi = CInt(LECTOR(0))
                con_requi = CInt(LECTOR(1))
                SOLI_USU = CInt(LECTOR(2))
                ESTADUS_REQUI = CInt(LECTOR(3))
                LEIDA_OPC = CInt(LECTOR(4))
                FECHA_EMISION = CDate(LECTOR(5))
                PCTS = CDbl(LECTOR(6))

                ' The requester name is looked up per row while LECTOR is still open; if no user
                ' matches, USUARI_SOLIC keeps the previous row's name.
                Dim Query_SOLITANTE As New SqlCommand("select nombre_completo from usuarios where id_usuario=" & SOLI_USU & "", conexion)
                Dim READ_SOLI_U As SqlDataReader = Query_SOLITANTE.ExecuteReader()
                While READ_SOLI_U.Read
                    USUARI_SOLIC = CStr(READ_SOLI_U(0))
                End While
                READ_SOLI_U.Close()

                ' Format "###.##" would turn 0 into an empty string, so a zero percentage is
                ' stored raw and the bar painter still converts it to 0. Other values are rounded
                ' to two places, e.g. 87.456 becomes "87.46".
                If PCTS = 0 Then
                    dgv_Requisiciones.Rows.Add("■", ID_requi, con_requi, Format(FECHA_EMISION, "dd/MM/yyyy HH:mm:ss"), USUARI_SOLIC, ESTADUS_REQUI, LEIDA_OPC, "EN TRANSITO", PCTS)
                Else
                    dgv_Requisiciones.Rows.Add("■", ID_requi, con_requi, Format(FECHA_EMISION, "dd/MM/yyyy HH:mm:ss"), USUARI_SOLIC, ESTADUS_REQUI, LEIDA_OPC, "EN TRANSITO", Format(PCTS, "###.##"))
                End If
            End While
            LECTOR.Close()

        ElseIf escojer_red = 6 Then
            ' Status 6 lists finished requisitions labelled Entregada Almacen, ordered by id.
            Dim COMANDO As New SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision, porcentaje from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=6  and terminado=1 and (@periodo = 0 or fecha_emision between @ini and @fin) order by id_requi", conexion)
            COMANDO.Parameters.AddWithValue("@periodo", If(chkFiltroPeriodo.Checked, 1, 0))
            COMANDO.Parameters.AddWithValue("@ini", FechaIni)
            COMANDO.Parameters.AddWithValue("@fin", FechaFinal)
            Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader()
            While LECTOR.Read
                ID_requi = CInt(LECTOR(0))
                con_requi = CInt(LECTOR(1))
                SOLI_USU = CInt(LECTOR(2))
                ESTADUS_REQUI = CInt(LECTOR(3))
                LEIDA_OPC = CInt(LECTOR(4))
                FECHA_EMISION = CDate(LECTOR(5))
                PCTS = CDbl(LECTOR(6))

                Dim Query_SOLITANTE As New SqlCommand("select nombre_completo from usuarios where id_usuario=" & SOLI_USU & "", conexion)
                Dim READ_SOLI_U As SqlDataReader = Query_SOLITANTE.ExecuteReader()
                While READ_SOLI_U.Read
                    USUARI_SOLIC = CStr(READ_SOLI_U(0))
                End While
                READ_SOLI_U.Close()
                ' As in status 4, a zero percentage is stored raw and other values use "###.##".
                dgv_Requisiciones.Rows.Add("■", ID_requi, con_requi, Format(FECHA_EMISION, "dd/MM/yyyy HH:mm:ss"), USUARI_SOLIC, ESTADUS_REQUI, LEIDA_OPC, "Entregada Almacen", If(PCTS = 0, CObj(PCTS), CObj(Format(PCTS, "###.##"))))
            End While
            LECTOR.Close()
        End If

    End Sub

    Private Sub frmPedidos_FormClosing(sender As Object, e As FormClosingEventArgs)
    End Sub


    ''' <summary>
    ''' Order matters: the grids need their columns before rows are added, and the combo must be
    ''' bound before ESCOJER_OPCION reads its SelectedValue.
    ''' </summary>
    Private Sub frmPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Clears the designer preview values (68 and "100%") so the circle shows 0 until a
        ' requisition is selected.
        formato_circuloPorcentaje()

        formato_DgvListaCompra()

        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        formato_DgvHistorial()
        cargar_cmbFiltro()
        ESCOJER_OPCION()
    End Sub

    'DOBLE CLICK EN EL DGV
    Private Sub dgv_Requisiciones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Picks a dialog by the number in column 6 (4 frmRecepcionPedido, 6 frmEnAlmacen, 7
        ' frmEntregadas) after storing the folio in idRequi, and rebuilds the requisition grid
        ' when the dialog returns OK.
        If dgv_Requisiciones.RowCount <> 0 Then
            Dim ESTADUS_REQUI As Integer = 0
            Dim CONT As Integer = 0

            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)
            ESTADUS_REQUI = CInt(dgv_Requisiciones.CurrentRow.Cells(6).Value)

            If ESTADUS_REQUI = 4 Then
                If frmRecepcionPedido.ShowDialog = DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    ESCOJER_OPCION()
                End If
            ElseIf ESTADUS_REQUI = 6 Then
                If frmEnAlmacen.ShowDialog = DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    ESCOJER_OPCION()
                End If

            ElseIf ESTADUS_REQUI = 7 Then
                If frmEntregadas.ShowDialog = DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                End If
            End If

        End If

    End Sub

    'COLORES DE COLUMNANS CELDAS
    Private Sub dgv_Requisiciones_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "estatus" Then
            dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White
            Dim row = dgv_Requisiciones.Rows(e.RowIndex)
            Dim CEL_COL = dgv_Requisiciones.Rows(e.RowIndex).Cells("estatus")
            Select Case CStr(CEL_COL.Value)
                Case "1" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 201, 0)
                Case "2" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 23, 0)
                Case "3" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(11, 70, 25)
                Case "4" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(117, 49, 136)
            End Select
        End If
    End Sub

    Private Sub cmbFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Handles every click on the requisition grid. A click on column 9 (Ver) first opens the
    ''' dialog for the row's status. Then any click loads the current row into the panel, the order
    ''' list and the progress circle.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellClick
        Dim PorcentajeF2 As Double = 0.0
        Try
            If dgv_Requisiciones.CurrentCell.ColumnIndex = 9 Then
                dgv_Requisiciones.BeginEdit(True)
                Dim idRequisicion As Integer = 0
                Dim estado As Integer = 0
                idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)
                ' The status comes from hidden column 5: 4 opens frmRecepcionPedido and 6 opens
                ' frmEnAlmacen, both with idRequi already set to the row's folio.
                estado = CInt(dgv_Requisiciones.CurrentRow.Cells(5).Value)
                If estado = 4 Then
                    Dim resRecepcion As DialogResult = frmRecepcionPedido.ShowDialog
                    If resRecepcion = Windows.Forms.DialogResult.OK Or resRecepcion = Windows.Forms.DialogResult.Abort Then
                        Formato_dgvRequisiciones()
                        ESCOJER_OPCION()
                    End If
                End If
                If estado = 6 Then
                    Dim resEnAlmacen As DialogResult = frmEnAlmacen.ShowDialog
                    If resEnAlmacen = Windows.Forms.DialogResult.OK Or resEnAlmacen = Windows.Forms.DialogResult.Abort Then
                        Formato_dgvRequisiciones()
                        ESCOJER_OPCION()
                    End If
                End If

            End If
            ' Column 8 holds a number or a "###.##" string, and assigning it to Double converts
            ' it, e.g. "87.46" gives 87.46; an empty cell gives 0. It is read after any dialog
            ' refresh, from whichever row is current then.
            PorcentajeF2 = dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(8).Value

            If dgv_Requisiciones.RowCount <> 0 Then
                idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)

                Limpiar_panel()
                cargar_panelDatos()
            End If
            ' Rebuilding before cargar_ListaCompra drops the previous requisition's orders;
            ' formato_DgvDetalle runs last so the product grid starts empty.
            formato_DgvListaCompra()
            cargar_ListaCompra()
            formato_DgvDetalle()
            ' Bands match the bar colours in column 8: below 30 red, below 90 orange-red, below 95
            ' dodger blue. For example, 45.5 gives value 46, text "45.5 %" and orange-red.
            If (PorcentajeF2) < 30 Then
                CirculoBar.Value = CInt(PorcentajeF2)
                CirculoBar.Text = Format(PorcentajeF2, "###.##") & " %"
                CirculoBar.ProgressColor = Color.Red
            ElseIf PorcentajeF2 < 90 Then
                CirculoBar.Value = CInt(PorcentajeF2)
                CirculoBar.Text = Format(PorcentajeF2, "###.##") & " %"

                CirculoBar.ProgressColor = Color.OrangeRed
            ElseIf PorcentajeF2 < 95 Then
                CirculoBar.Value = CInt(PorcentajeF2)
                CirculoBar.Text = Format(PorcentajeF2, "###.##") & " %"
                CirculoBar.ProgressColor = Color.DodgerBlue

            Else
                ' At 95 or more the circle is full and the text keeps the real figure: 96.5 shows
                ' "96.5 %" in green, 120 shows "120 %" in red.
                CirculoBar.Value = 100
                CirculoBar.Text = Format(PorcentajeF2, "###.##") & " %"
                If PorcentajeF2 > 100 Then
                    CirculoBar.ProgressColor = Color.Red
                Else
                    CirculoBar.ProgressColor = Color.Green

                End If
                ' Only in this band is the first order row explicitly selected.
                If dgvListaCompra.RowCount <> 0 Then
                    dgvListaCompra.Rows(0).Selected = True
                End If


            End If
        Catch ex As Exception
            ' Any failure in the dialogs, queries or conversions ends here as a message, and the
            ' remaining steps of the click are skipped.
            MessageBox.Show(ex.Message)

        End Try

    End Sub


    Private Sub dgv_Requisiciones_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellContentClick
    End Sub

    Private Sub dgv_Requisiciones_CellDoubleClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Runs for every cell that is formatted. It reapplies the header colour, then colours the ■
    ''' marker in column 0 from the hidden status column "5": 1 yellow-orange, 2 red, 3 dark green,
    ''' 4 purple. Other statuses, such as 6, keep the default text colour.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellFormatting1(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Requisiciones.CellFormatting
        dgv_Requisiciones.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(51, 66, 87)

        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "estatus" Then
            dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White
            Dim row = dgv_Requisiciones.Rows(e.RowIndex)
            Dim cel_estatus = dgv_Requisiciones.Rows(e.RowIndex).Cells("5")
            Select Case CStr(cel_estatus.Value)
                Case "1" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 201, 0)
                Case "2" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 23, 0)
                Case "3" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(11, 70, 25)
                Case "4" : dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(117, 49, 136)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user changes, not when cargar_cmbFiltro binds the
    ''' DataSource, so loading does not trigger a second reload.
    ''' </summary>
    Private Sub cmbFiltro_SelectionChangeCommitted1(sender As Object, e As EventArgs) Handles cmbFiltro.SelectionChangeCommitted
        Formato_dgvRequisiciones()
        formato_requisicion()

        ESCOJER_OPCION()
    End Sub

    ''' <summary>
    ''' A date change reloads the list for the current status, with the same rebuild-then-load order
    ''' as the combo handler.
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

    Private Sub dgv_Requisiciones_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgv_Requisiciones.CellPainting

        ' Header cells (index -1) are left to the grid's default painting.
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return

        Dim row As DataGridViewRow = dgv_Requisiciones.CurrentRow
        If row.IsNewRow Then Return

        ' Only column "8" is custom drawn; e.Handled stops the grid from drawing that cell itself.
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name = "8" Then
            e.Handled = True
            Dim rect As Rectangle = e.CellBounds
            ' The value converts from a number or a "###.##" string, and anything above 100 is
            ' capped so the bar never overflows the cell.
            Dim PercentF As Decimal = dgv_Requisiciones.Rows(e.RowIndex).Cells("8").Value
            If PercentF > 100 Then PercentF = 100
            ' The width scales with the percentage: a 90-pixel cell at 50 gets a 45-pixel bar.
            rect.Width = rect.Width * PercentF / 100
            If (rect.Width > 0) Then
                Dim BackColor_gradient As Color
                ' Colour bands match the progress circle: below 30 red, below 90 orange-red, below
                ' 95 dodger blue, otherwise green; 50 gives orange-red.
                If PercentF < 30 Then
                    BackColor_gradient = Color.Red
                ElseIf PercentF < 90 Then
                    BackColor_gradient = Color.OrangeRed
                ElseIf PercentF < 95 Then
                    BackColor_gradient = Color.DodgerBlue
                Else
                    BackColor_gradient = Color.Green
                End If
                ' The gradient runs from white smoke to the band colour at 80 degrees; the whole
                ' cell is filled gainsboro first, so the unfilled part shows as a track.
                Dim backBrush = New LinearGradientBrush(rect, Color.WhiteSmoke, BackColor_gradient, 80)
                e.Graphics.FillRectangle(Brushes.Gainsboro, e.CellBounds)
                e.Graphics.FillRectangle(backBrush, rect)
                backBrush.Dispose()
            Else
                ' A zero-width rectangle cannot be used to build a gradient brush, so 0% draws a
                ' 1-pixel red sliver instead.
                rect.Width = 1
                Dim backBrush = New LinearGradientBrush(rect, Color.WhiteSmoke, Color.Red, 80)
                e.Graphics.FillRectangle(Brushes.Gainsboro, e.CellBounds)
                e.Graphics.FillRectangle(backBrush, rect)
                backBrush.Dispose()
            End If
            ' The text is rounded to a whole number: 87.46 shows "87%".
            e.Graphics.DrawString(Convert.ToInt32(PercentF).ToString() & "%", Me.Font, Brushes.Black, e.CellBounds, m_sf)

        End If
    End Sub

    ''' <summary>
    ''' Keyboard navigation reloads the panel, the orders and the circle for the current row; KeyUp
    ''' runs the same steps again.
    ''' </summary>
    Private Sub dgv_Requisiciones_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Requisiciones.KeyDown

        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)

            Limpiar_panel()
            cargar_panelDatos()
        End If
        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()


        Dim PorcentajeF3 As Double = 0.0
        ' A key press while the Ver column is current opens frmRecepcionPedido for status 4;
        ' status 6 does nothing here.
        If dgv_Requisiciones.CurrentCell.ColumnIndex = 9 Then
            dgv_Requisiciones.BeginEdit(True)
            Dim idRequisicion As Integer = 0
            Dim estado As Integer = 0
            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)
            estado = CInt(dgv_Requisiciones.CurrentRow.Cells(5).Value)
            If estado = 4 Then
                Dim resRecepcion As DialogResult = frmRecepcionPedido.ShowDialog
                If resRecepcion = Windows.Forms.DialogResult.OK Or resRecepcion = Windows.Forms.DialogResult.Abort Then
                    Formato_dgvRequisiciones()
                    ESCOJER_OPCION()
                End If
            End If
            If estado = 6 Then

            End If
        End If

        ' Read after the possible dialog and refresh, from whichever row is current at that point.
        PorcentajeF3 = dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(8).Value


        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)

            Limpiar_panel()
            cargar_panelDatos()
        End If
        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        If PorcentajeF3 < 30 Then
            CirculoBar.Value = CInt(PorcentajeF3)
            CirculoBar.Text = Format(PorcentajeF3, "###.##") & " %"
            CirculoBar.ProgressColor = Color.Red
        ElseIf PorcentajeF3 < 90 Then
            CirculoBar.Value = CInt(PorcentajeF3)
            CirculoBar.Text = Format(PorcentajeF3, "###.##") & " %"

            CirculoBar.ProgressColor = Color.OrangeRed
        ElseIf PorcentajeF3 < 95 Then
            CirculoBar.Value = CInt(PorcentajeF3)
            CirculoBar.Text = Format(PorcentajeF3, "###.##") & " %"
            CirculoBar.ProgressColor = Color.DodgerBlue

        Else
            ' At 95 or more the circle is capped at 100, the text keeps the real figure and the
            ' colour is green; 120 shows a full circle with "120 %".
            CirculoBar.Value = If(PorcentajeF3 > 100, 100, CInt(PorcentajeF3))
            CirculoBar.Text = Format(PorcentajeF3, "###.##") & " %"
            CirculoBar.ProgressColor = Color.Green

        End If
        ' Here the first order row is selected whatever the percentage band.
        If dgvListaCompra.RowCount <> 0 Then
            dgvListaCompra.Rows(0).Selected = True
        End If


    End Sub

    ''' <summary>
    ''' Repeats the KeyDown steps for the row that is current when the key is released.
    ''' </summary>
    Private Sub dgv_Requisiciones_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Requisiciones.KeyUp

        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)

            Limpiar_panel()
            cargar_panelDatos()
        End If
        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        Dim PorcentajeF As Double = 0.0
        If dgv_Requisiciones.CurrentCell.ColumnIndex = 9 Then
            dgv_Requisiciones.BeginEdit(True)
            Dim idRequisicion As Integer = 0
            Dim estado As Integer = 0
            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)
            estado = CInt(dgv_Requisiciones.CurrentRow.Cells(5).Value)
            If estado = 4 Then
                Dim resRecepcion As DialogResult = frmRecepcionPedido.ShowDialog
                If resRecepcion = Windows.Forms.DialogResult.OK Or resRecepcion = Windows.Forms.DialogResult.Abort Then
                    Formato_dgvRequisiciones()
                    ESCOJER_OPCION()
                End If
            End If
            If estado = 6 Then
            End If
        End If

        PorcentajeF = dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(8).Value

        If dgv_Requisiciones.RowCount <> 0 Then
            idRequi = CInt(dgv_Requisiciones.CurrentRow.Cells(1).Value)

            Limpiar_panel()
            cargar_panelDatos()
        End If
        formato_DgvListaCompra()
        cargar_ListaCompra()
        formato_DgvDetalle()

        If PorcentajeF < 30 Then
            CirculoBar.Value = CInt(PorcentajeF)
            CirculoBar.Text = Format(PorcentajeF, "###.##") & " %"
            CirculoBar.ProgressColor = Color.Red
        ElseIf PorcentajeF < 90 Then
            CirculoBar.Value = CInt(PorcentajeF)
            CirculoBar.Text = Format(PorcentajeF, "###.##") & " %"

            CirculoBar.ProgressColor = Color.OrangeRed
        ElseIf PorcentajeF < 95 Then
            CirculoBar.Value = CInt(PorcentajeF)
            CirculoBar.Text = Format(PorcentajeF, "###.##") & " %"
            CirculoBar.ProgressColor = Color.DodgerBlue

        Else
            CirculoBar.Value = If(PorcentajeF > 100, 100, CInt(PorcentajeF))
            CirculoBar.Text = Format(PorcentajeF, "###.##") & " %"
            CirculoBar.ProgressColor = Color.Green

        End If
        If dgvListaCompra.RowCount <> 0 Then
            dgvListaCompra.Rows(0).Selected = True
        End If


    End Sub
    ''' <summary>
    ''' Resets the circle's value and text; only Load calls it, and selection handlers set both
    ''' afterwards.
    ''' </summary>
    Private Sub formato_circuloPorcentaje()
        CirculoBar.Value = 0
        CirculoBar.Text = "0 %"
    End Sub

    ''' <summary>
    ''' Reads the order id from hidden column 1 into IId_ListaCompra and lists its product lines;
    ''' the body is the same as dgvListaCompra_SelectionChanged.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        formato_DgvDetalle()
        Dim cantida As Decimal = 0
        Dim id_detalleTabla As Integer = 0
        Dim id_producto As Integer = 0
        Dim unidades_rec As Double = 0
        Dim precio_unitario As Double = 0

        Dim cantidad_rec As Double = 0.0

        Dim unidad As String = ""
        Dim producto As String = ""
        Dim foto As String = ""
        IId_ListaCompra = CInt(dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value)

        ' One row per requisition line in the order, read by position as detail id, requested
        ' quantity, product id, unit price and received quantity.
        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= '" & IId_ListaCompra & "' ", conexion)
        Dim lector As SqlDataReader = comando.ExecuteReader()

        While lector.Read()
            id_detalleTabla = CInt(lector(0))
            cantida = CDec(lector(1))
            id_producto = CInt(lector(2))
            precio_unitario = CDbl(lector(3))

            cantidad_rec = CDbl(lector(4))

            'LLAMADA DE OTRA TABLA PRODUCTO
            Dim comando_producto As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto='" & id_producto & "'", conexion)
            ' The product lookup runs while lector is still open; its first row is read without a
            ' check, so a product id missing from productos raises an exception.
            Dim dr As SqlDataReader = comando_producto.ExecuteReader()
            dr.Read()
            producto = CStr(dr(0))
            unidad = CStr(dr(1))
            ' The FilePath app setting and the stored file name are joined as-is, so the setting
            ' must end with a path separator to form a valid path.
            foto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & dr(2)

            ' The quantity column shows received over requested, e.g. 3 received of 10 gives
            ' "3/10"; the price uses the same optional-digit format as the order totals.
            DgvDetalle.Rows.Add(id_detalleTabla, CStr(cantidad_rec) & "/" & CStr(cantida), producto, unidad, foto, Format(precio_unitario, "$###,###,###.##"))

            dr.Close()
        End While
        lector.Close()

    End Sub

    Private Sub dgvListaCompra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick
        ' Column 9 is the Insertar button; the row's column 0 value is stored in
        ' IIdRequisicionDetalle before RecepcionOrdenesCompra opens.
        If dgvListaCompra.CurrentCell.ColumnIndex = 9 Then
            dgvListaCompra.BeginEdit(True)
            IIdRequisicionDetalle = CInt(dgvListaCompra.CurrentRow.Cells(0).Value)

            ' After OK the requisition list, the orders of idRequi and the product grid are all
            ' rebuilt; after any other result only the orders are reloaded and the product grid is
            ' emptied.
            If RecepcionOrdenesCompra.ShowDialog = DialogResult.OK Then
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

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltroProveedor.CheckedChanged

        ' Checking only enables the supplier search box. Unchecking disables it and drops the
        ' supplier filter: it clears all three grids and reloads the full list for the selected
        ' status.
        If chkFiltroProveedor.Checked Then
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


    Private Sub cheFiltroPeriodo_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltroPeriodo.CheckedChanged
        ' Only enables or disables the period group box with its two date pickers.
        If chkFiltroPeriodo.Checked Then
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
    ''' Folio search for the selected status: requisitions whose id starts with TextBox1's text,
    ''' e.g. "12" matches 12, 120 and 1203. Empty text matches every id.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()
        Dim escojer_red As Integer = cmbFiltro.SelectedValue


        Dim ID_requi As Integer = 0
        Dim con_requi As Integer = 0
        Dim SOLI_USU As Integer = 0
        Dim ESTADUS_REQUI As Integer = 0
        Dim LEIDA_OPC As Integer = 0
        Dim FECHA_EMISION As Date
        Dim USUARI_SOLIC As String = ""

        ' Both values travel as parameters, and the trailing "%" turns the folio into a prefix
        ' match.
        Dim comando As New SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=@status  and requisicion.id_requi like  @folio", conexion)
        comando.Parameters.AddWithValue("@status", cmbFiltro.SelectedValue)
        comando.Parameters.AddWithValue("@folio", TextBox1.Text & "%")
        Dim lector As SqlDataReader = comando.ExecuteReader
        While lector.Read
            ID_requi = CInt(lector(0))
            con_requi = CInt(lector(1))
            SOLI_USU = CInt(lector(2))
            ESTADUS_REQUI = CInt(lector(3))
            LEIDA_OPC = CInt(lector(4))
            FECHA_EMISION = CDate(lector(5))

            Dim Query_SOLITANTE As New SqlCommand("select nombre_completo from usuarios where id_usuario=" & SOLI_USU & "", conexion)
            Dim READ_SOLI_U As SqlDataReader = Query_SOLITANTE.ExecuteReader()
            While READ_SOLI_U.Read
                USUARI_SOLIC = CStr(READ_SOLI_U(0))
            End While
            READ_SOLI_U.Close()

            ' Rows get cmbFiltro.Text as status text and nothing in column 8, which the bar
            ' painter shows as 0%.
            dgv_Requisiciones.Rows.Add("■", ID_requi, con_requi, Format(FECHA_EMISION, "dd/MM/yyyy HH:mm:ss"), USUARI_SOLIC, ESTADUS_REQUI, LEIDA_OPC, cmbFiltro.Text)
        End While
        lector.Close()

    End Sub

    ''' <summary>
    ''' Same folio search as Button3_Click, but it only runs when TextBox1 is empty, so it lists
    ''' every requisition of the selected status.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs)
        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim escojer_red As Integer = cmbFiltro.SelectedValue

        Dim ID_requi As Integer = 0
        Dim con_requi As Integer = 0
        Dim SOLI_USU As Integer = 0
        Dim ESTADUS_REQUI As Integer = 0
        Dim LEIDA_OPC As Integer = 0
        Dim FECHA_EMISION As Date
        Dim USUARI_SOLIC As String = ""

        If TextBox1.Text = "" Then
            ' SELECT * is read by position 0 to 5, so it relies on requisicion's first six columns
            ' being id, consecutive, user, status, read flag and issue date in that order.
            Dim comando As New SqlCommand("select * from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=@status  and requisicion.id_requi like  @folio", conexion)
            comando.Parameters.AddWithValue("@status", cmbFiltro.SelectedValue)
            comando.Parameters.AddWithValue("@folio", TextBox1.Text & "%")
            Dim lector As SqlDataReader = comando.ExecuteReader
            While lector.Read
                ID_requi = CInt(lector(0))
                con_requi = CInt(lector(1))
                SOLI_USU = CInt(lector(2))
                ESTADUS_REQUI = CInt(lector(3))
                LEIDA_OPC = CInt(lector(4))
                FECHA_EMISION = CDate(lector(5))

                Dim Query_SOLITANTE As New SqlCommand("select nombre_completo from usuarios where id_usuario=" & SOLI_USU & "", conexion)
                Dim READ_SOLI_U As SqlDataReader = Query_SOLITANTE.ExecuteReader()
                While READ_SOLI_U.Read
                    USUARI_SOLIC = CStr(READ_SOLI_U(0))
                End While
                READ_SOLI_U.Close()

                dgv_Requisiciones.Rows.Add("■", ID_requi, con_requi, Format(FECHA_EMISION, "dd/MM/yyyy HH:mm:ss"), USUARI_SOLIC, ESTADUS_REQUI, LEIDA_OPC, cmbFiltro.Text)
            End While
            lector.Close()
        End If
    End Sub

    Private Sub cmbBuscarProveedor_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Supplier search. An empty box falls back to ESCOJER_OPCION. Otherwise it lists requisitions
    ''' of the selected status that have a line from a supplier whose name contains the text, e.g.
    ''' "acer" is matched as %acer%.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        formato_DgvListaCompra()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim ID_requi As Integer = 0
        Dim con_requi As Integer = 0
        Dim SOLI_USU As Integer = 0
        Dim ESTADUS_REQUI As Integer = 0
        Dim LEIDA_OPC As Integer = 0
        Dim FECHA_EMISION As Date
        Dim USUARI_SOLIC As String = ""
        Dim Columna_proveedor As Integer = 0
        Dim Variable_Proveedor As String = ""
        Dim porcentaje As Double = 0.0

        Variable_Proveedor = txtBuscarProveedor.Text

        If txtBuscarProveedor.Text = "" Then
            ESCOJER_OPCION()

        Else

            ' DISTINCT applies to the id, so a requisition with lines from several matching
            ' suppliers comes back once.
            Dim comando_id_proveedor As New SqlCommand("select distinct(id_requi) from requisicion_detalle inner join [BD_RenveMex].[dbo].[UTIL_Provider] PR on requisicion_detalle.id_proveedor=PR.Provider_ID where ProviderName like @proveedor", conexion)
            comando_id_proveedor.Parameters.AddWithValue("@proveedor", "%" & Variable_Proveedor & "%")
            Dim lector_id_proveedor As SqlDataReader = comando_id_proveedor.ExecuteReader()

            While lector_id_proveedor.Read
                Columna_proveedor = lector_id_proveedor(0)
                ' The status goes as a parameter and the id comes from the outer reader; this
                ' query runs while lector_id_proveedor is still open.
                Dim Querys As New SqlCommand("select requisicion.id_requi, consecutivo, id_usuario, status_requi, requi_leida, fecha_emision, porcentaje from requisicion INNER JOIN fechas_requisicion on requisicion.id_requi=fechas_requisicion.id_requi WHERE STATUS_REQUI=@status  and requisicion.id_requi = '" & Columna_proveedor & "'", conexion)
                Querys.Parameters.AddWithValue("@status", cmbFiltro.SelectedValue)
                Dim lectores As SqlDataReader = Querys.ExecuteReader

                While lectores.Read
                    ID_requi = CInt(lectores(0))
                    con_requi = CInt(lectores(1))
                    SOLI_USU = CInt(lectores(2))
                    ESTADUS_REQUI = CInt(lectores(3))
                    LEIDA_OPC = CInt(lectores(4))
                    FECHA_EMISION = CDate(lectores(5))
                    porcentaje = CDbl(lectores(6))

                    Dim Query_SOLITANTE As New SqlCommand("select nombre_completo from usuarios where id_usuario=" & SOLI_USU & "", conexion)
                    Dim READ_SOLI_U As SqlDataReader = Query_SOLITANTE.ExecuteReader()
                    While READ_SOLI_U.Read
                        USUARI_SOLIC = CStr(READ_SOLI_U(0))
                    End While
                    READ_SOLI_U.Close()



                    ' Unlike the folio search, this fills column 8 with the percentage, so the bar
                    ' shows the real value.
                    dgv_Requisiciones.Rows.Add("■", ID_requi, con_requi, Format(FECHA_EMISION, "dd/MM/yyyy HH:mm:ss"), USUARI_SOLIC, ESTADUS_REQUI, LEIDA_OPC, cmbFiltro.Text, porcentaje)
                End While
                lectores.Close()

            End While
            lector_id_proveedor.Close()

        End If

    End Sub

    Private Sub txtBuscarProveedor_TextChanged(sender As Object, e As EventArgs) Handles txtBuscarProveedor.TextChanged

    End Sub

    ''' <summary>
    ''' Draws the "pct" column as a bar, as dgv_Requisiciones_CellPainting does for column 8, but
    ''' with a white-smoke track and a 90-degree gradient; values over 100 are capped.
    ''' </summary>
    Private Sub dgvListaCompra_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvListaCompra.CellPainting

        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return

        Dim row As DataGridViewRow = dgvListaCompra.CurrentRow
        If row.IsNewRow Then Return

        If dgvListaCompra.Columns(e.ColumnIndex).Name = "pct" Then
            e.Handled = True
            Dim rect As Rectangle = e.CellBounds
            Dim PercentF As Decimal = dgvListaCompra.Rows(e.RowIndex).Cells("pct").Value
            If PercentF > 100 Then PercentF = 100
            rect.Width = rect.Width * PercentF / 100
            If (rect.Width > 0) Then
                Dim backBrush = New LinearGradientBrush(rect, Color.WhiteSmoke, If(rect.Width < 90, Color.Red, Color.Green), 90)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(backBrush, rect)
                backBrush.Dispose()
            Else
                ' Same zero-width guard as the requisition grid: 0% draws a 1-pixel sliver.
                rect.Width = 1
                Dim backBrush = New LinearGradientBrush(rect, Color.WhiteSmoke, If(rect.Width < 90, Color.Red, Color.Green), 90)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(backBrush, rect)
                backBrush.Dispose()
            End If
            e.Graphics.DrawString(Convert.ToInt32(PercentF).ToString() & "%", Me.Font, Brushes.Black, e.CellBounds, m_sf)

        End If

    End Sub

    Private Sub dgvListaCompra_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgvListaCompra.RowPrePaint

    End Sub

    ''' <summary>
    ''' Loads the product lines for the current order, with the same body as
    ''' dgvListaCompra_CellClick; it fires whenever the selection changes, including while
    ''' cargar_ListaCompra fills the grid.
    ''' </summary>
    Private Sub dgvListaCompra_SelectionChanged(sender As Object, e As EventArgs) Handles dgvListaCompra.SelectionChanged
        formato_DgvDetalle()
        Dim cantida As Decimal = 0
        Dim id_detalleTabla As Integer = 0
        Dim id_producto As Integer = 0
        Dim unidades_rec As Double = 0
        Dim precio_unitario As Double = 0

        Dim cantidad_rec As Double = 0.0

        Dim unidad As String = ""
        Dim producto As String = ""
        Dim foto As String = ""
        If dgvListaCompra.CurrentRow Is Nothing Then Return
        IId_ListaCompra = CInt(dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value)

        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= '" & IId_ListaCompra & "' ", conexion)
        Dim lector As SqlDataReader = comando.ExecuteReader()

        While lector.Read()
            id_detalleTabla = CInt(lector(0))
            cantida = CDec(lector(1))
            id_producto = CInt(lector(2))
            precio_unitario = CDbl(lector(3))

            cantidad_rec = CDbl(lector(4))

            'LLAMADA DE OTRA TABLA PRODUCTO
            Dim comando_producto As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto='" & id_producto & "'", conexion)
            Dim dr As SqlDataReader = comando_producto.ExecuteReader()
            dr.Read()
            producto = CStr(dr(0))
            unidad = CStr(dr(1))
            foto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & dr(2)

            DgvDetalle.Rows.Add(id_detalleTabla, CStr(cantidad_rec) & "/" & CStr(cantida), producto, unidad, foto, Format(precio_unitario, "$###,###,###.##"))

            dr.Close()
        End While
        lector.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    'FORMATO DE COLORES EN RENGLONES
    Private Sub dgv_Requisiciones_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgv_Requisiciones.RowPrePaint
        ' Alternating row colours: even indexes (0, 2, ...) very pale green, odd ones white. The
        ' colour is set on every prepaint, so it follows each row's position after a reload.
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
