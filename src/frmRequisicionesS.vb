' Lists the requisitions that the logged-in user (usuarioID) created or coordinates, filtered by a
' status combo plus search text or by status checkboxes, and shows the detail lines and a header
' panel for the selected one. A filter change clears the panel, rebuilds the columns of both grids
' and then runs one parameterized query whose rows are added cell by cell in the column order set
' by Formato_dgvRequisiciones. Selecting or clicking a row stores its id in the shared idRequi and
' reloads dgv_Detalle and the panel. Button columns 12, 13 and 14 edit, delete or fetch the
' printable detail. Every query runs on the shared conexion, which must already be open.
Imports System.Data.SqlClient
Imports System.Net.Mail

Public Class frmRequisicionesS
    ''' <summary>
    ''' Status last taken from cmbFiltro by SCROLL_COMBO when it gets no explicit status. It starts
    ''' at -1 and is used to restore the filter after a delete, because rebinding the combo loses
    ''' the selection.
    ''' </summary>
    Dim IdStatusRequiSelected As Integer = -1

    ''' <summary>
    ''' GB itself is never added to a grid; only its DataPropertyName is read.
    ''' </summary>
    Dim GB As New DataGridViewButtonColumn()
    ''' <summary>
    ''' GBEdit and GBPrint live for the whole form and are added to the grid again on each rebuild.
    ''' This works only because Formato_dgvRequisiciones clears the grid's columns first, since a
    ''' DataGridView column can belong to one grid only once.
    ''' </summary>
    Dim GBEdit As New DataGridViewButtonColumn()
    Dim GBPrint As New DataGridViewButtonColumn()

    ''' <summary>
    ''' Shared handler for the status checkboxes listed in Handles. The panel is cleared and both
    ''' grids rebuilt before the query, so rows from the previous filter are dropped and the cells
    ''' that consultaRequisiciones adds line up with fresh columns.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNuevas.CheckedChanged, CheckBoxAutorizadas.CheckedChanged, CheckBoxTransito.CheckedChanged, CheckBoxAlmacen.CheckedChanged
        Limpiar_panel()
        Formato_dgvRequisiciones()

        formato_DgvDetalle()

        consultaRequisiciones()
    End Sub

    ''' <summary>
    ''' Reloads dgv_Requisiciones for one status option (1, 2 or 3) and the text in txtSearch. With
    ''' idStatus &gt;= 0 that value is used and IdStatusRequiSelected is left alone. Otherwise the
    ''' combo's value is used and also remembered. Any other option value adds no rows, and Label5
    ''' then shows 0.
    ''' </summary>
    Private Sub SCROLL_COMBO(Optional idStatus As Integer = -1, Optional searchText As String = "")
        Limpiar_panel()
        Formato_dgvRequisiciones()
        formato_DgvDetalle()

        Dim searchField As String = txtSearch.Text
        Dim optselect As Integer
        ' An explicit status from the delete path wins, because at that point the rebound combo
        ' may not yet hold the remembered value.
        If idStatus >= 0 Then
            optselect = idStatus
        Else
            ' SelectedValue is an Object holding id_status. cargar_cmbFiltro limits those to
            ' values up to 3. If the combo is unbound, Nothing converts to 0 and no branch runs.
            optselect = cmbFiltro.SelectedValue
            IdStatusRequiSelected = cmbFiltro.SelectedValue
        End If
        Dim monto As String = ""
        ' Option 1 covers requisitions still unread (requi_leida = 0) and neither authorized nor
        ' validated: status 1 or 2, or any status of 3 or more that is flagged IsEditable.
        If (optselect = 1) Then

            ' The IN subquery keeps an id when the search text is empty or occurs in the id or in
            ' any detail product's name. The LEFT JOINs keep requisitions with no detail lines
            ' when the search is empty. GROUP BY makes each id appear once however many lines
            ' match. For example, searching 12 matches ids 12, 112 and 1203.
            Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT 
                requisicion.id_requi, 
                fecha_emision, 
                monto_aprobado, 
                status_requi, 
                requi_leida, 
                calificada_solicita, 
                calificada_valida, 
                enviado,
                flag_autorizado
            FROM requisicion
            INNER JOIN fechas_requisicion 
                ON requisicion.id_requi = fechas_requisicion.id_requi
            INNER JOIN Usuarios U 
                ON U.id_usuario = requisicion.IdUserCreated
            WHERE requisicion.id_requi IN (
                SELECT R.id_requi
                FROM Requisicion R
                LEFT JOIN requisicion_detalle RD ON RD.id_requi = R.id_requi
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                WHERE (@txtSearch = '' OR R.id_requi LIKE '%' + @txtSearch + '%' OR P.prod_nombre LIKE '%' + @txtSearch + '%')
                GROUP BY R.id_requi
            )
            AND (status_requi = @IdStatusRequi OR status_requi = 2 OR (status_requi >= 3 AND IsEditable = 1))
            AND (IdUserCreated = @usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID)
            AND terminado = 1
            AND requi_leida = 0
            AND (check_autoriza = 0 OR IsEditable = 1)
            AND check_valida = 0", conexion)
            ' Trimming turns a search made only of spaces into an empty string, which matches
            ' every requisition.
            cms.Parameters.AddWithValue("@txtSearch", txtSearch.Text.Trim)
            cms.Parameters.AddWithValue("@IdStatusRequi", optselect)
            ' The user filter accepts requisitions created by usuarioID or by a user whose first
            ' or second coordinator is usuarioID.
            cms.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader
            While dr3.Read

                ' dr3(3) is status_requi: status 1 rows are labelled NUEVA and the rest of this
                ' result (status 2, or editable 3 and above) are labelled REVISION.
                If dr3(3) = 1 Then
                    ' The zero case is spelled out because the all-# pattern prints no digits for
                    ' 0. Formatting 0 would give "$ ", while 1234567 gives "$ 1,234,567".
                    If dr3(2) = 0 Then
                        monto = "$0"
                    Else
                        monto = Format(dr3(2), "$ ###,###,###")
                    End If
                    ' Cell order: marker, id (hidden), folio (same id), date, amount, numeric
                    ' status, leida, status label, calificada_solicita, calificada_valida,
                    ' enviado, and flag_autorizado for the Firma Coordinador checkbox column. The
                    ' button columns get their text from UseColumnTextForButtonValue.
                    dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), monto,
                                               dr3(3), dr3(4), "SOLICITADA/NUEVA", dr3(5), dr3(6), dr3(7), dr3(8))
                Else
                    If dr3(2) = 0 Then
                        monto = "$0"
                    Else
                        monto = Format(dr3(2), "$ ###,###,###")
                    End If
                    dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), monto,
                                               dr3(3), dr3(4), "SOLICITADA/REVISION", dr3(5), dr3(6), dr3(7), dr3(8))
                End If
            End While
            dr3.Close()

        ElseIf (optselect = 2) Then
            ' Option 2 is the read counterpart of option 1 (requi_leida = 1). It takes status 2 or
            ' editable status 3 and above, with the same authorization and validation checks, and
            ' labels every row EN REVISION.
            Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand(" SELECT 
            requisicion.id_requi, 
            fecha_emision, 
            monto_aprobado, 
            status_requi, 
            requi_leida, 
            calificada_solicita, 
            calificada_valida, 
            enviado,
            flag_autorizado
            FROM requisicion
            INNER JOIN fechas_requisicion 
                ON requisicion.id_requi = fechas_requisicion.id_requi
            INNER JOIN Usuarios U 
                ON U.id_usuario = requisicion.IdUserCreated
            WHERE requisicion.id_requi IN (
                SELECT R.id_requi
                FROM Requisicion R
                LEFT JOIN requisicion_detalle RD ON RD.id_requi = R.id_requi
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                WHERE (@txtSearch = '' OR  R.id_requi LIKE '%' + @txtSearch + '%' OR P.prod_nombre LIKE '%' + @txtSearch + '%')
                GROUP BY R.id_requi
            )
            AND (status_requi = @IdStatusRequi OR (status_requi >= 3 AND IsEditable = 1))
            AND (IdUserCreated = @usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID)
            AND terminado = 1
            AND requi_leida = 1
            AND (check_autoriza = 0 OR IsEditable = 1) 
            AND check_valida = 0", conexion)
            cms.Parameters.AddWithValue("@txtSearch", txtSearch.Text.Trim)
            cms.Parameters.AddWithValue("@IdStatusRequi", optselect)
            cms.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader
            While dr3.Read
                If dr3(2) = 0 Then
                    monto = "$0"
                Else
                    monto = Format(dr3(2), "$ ###,###,###")
                End If
                dgv_Requisiciones.Rows.Add("■ ", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), monto,
                                           dr3(3), dr3(4), "EN REVISION", dr3(5), dr3(6), dr3(7), dr3(8))

            End While
            dr3.Close()
        ElseIf optselect = 3 Then
            ' Option 3 takes every non-editable requisition at status 3 or beyond, including later
            ' stages, with no read or check filters, and labels them all AUTORIZADA. Editable rows
            ' at 3 and above go to options 1 and 2 instead.
            Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT 
            requisicion.id_requi, 
            fecha_emision, 
            monto_aprobado, 
            status_requi, 
            requi_leida, 
            calificada_solicita, 
            calificada_valida, 
            enviado,
            flag_autorizado
            FROM requisicion
            INNER JOIN fechas_requisicion 
                ON requisicion.id_requi = fechas_requisicion.id_requi
            INNER JOIN Usuarios U 
                ON U.id_usuario = requisicion.IdUserCreated
            WHERE requisicion.id_requi IN (
                SELECT R.id_requi
                FROM Requisicion R
                LEFT JOIN requisicion_detalle RD ON RD.id_requi = R.id_requi
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                WHERE (@txtSearch = '' OR R.id_requi LIKE '%' + @txtSearch + '%' OR P.prod_nombre LIKE '%' + @txtSearch + '%')
                GROUP BY R.id_requi
            )
            AND (status_requi >= @IdStatusRequi AND IsEditable = 0)
            AND (IdUserCreated = @usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID)
            AND terminado = 1", conexion)
            cms.Parameters.AddWithValue("@txtSearch", txtSearch.Text.Trim)
            cms.Parameters.AddWithValue("@IdStatusRequi", optselect)
            cms.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader
            While dr3.Read
                If dr3(2) = 0 Then
                    monto = "$0"
                Else
                    monto = Format(dr3(2), "$ ###,###,###")
                End If
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), monto,
                                           dr3(3), dr3(4), "AUTORIZADA", dr3(5), dr3(6), dr3(7), dr3(8))
            End While
            dr3.Close()
        End If
        ' The count shown is the grid's RowCount after loading.
        Label5.Text = dgv_Requisiciones.RowCount
    End Sub

    ''' <summary>
    ''' Checkbox variant of the loader. It queues one command per checked box, runs them in order
    ''' and appends all their rows without merging, so a requisition matched by two checked queries
    ''' is listed once per query. With nothing checked, the grid stays empty and Label5 shows 0.
    ''' These queries ignore txtSearch and do not select flag_autorizado.
    ''' </summary>
    Private Sub consultaRequisiciones()
        Dim monto As String = ""
        Dim commandsList As List(Of SqlClient.SqlCommand) = New List(Of SqlClient.SqlCommand)
        If CheckBoxNuevas.Checked Then
            ' Same conditions as option 1 of SCROLL_COMBO, without the search subquery.
            commandsList.Add(New SqlClient.SqlCommand("SELECT requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado FROM requisicion INNER JOIN fechas_requisicion ON requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE (status_requi=1 or status_requi=2 or (status_requi >= 3 AND IsEditable = 1)) and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1 AND requi_leida=0 AND (check_autoriza=0 OR IsEditable = 1) AND check_valida=0", conexion))
        End If
        If CheckBoxRevision.Checked Then
            ' Same conditions as option 2 of SCROLL_COMBO, without the search subquery.
            commandsList.Add(New SqlClient.SqlCommand("SELECT requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado FROM requisicion INNER JOIN fechas_requisicion ON requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE (status_requi=2 or (status_requi >= 3 AND IsEditable = 1)) and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1 AND requi_leida=1 AND (check_autoriza=0 OR IsEditable = 1) AND check_valida=0", conexion))
        End If
        If CheckBoxAutorizadas.Checked Then
            ' Exact status 3 only, unlike option 3 of SCROLL_COMBO, which takes 3 and above.
            commandsList.Add(New SqlClient.SqlCommand("SELECT requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado FROM requisicion INNER JOIN fechas_requisicion ON requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE status_requi=3 and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1", conexion))
        End If
        If CheckBoxTransito.Checked Then
            commandsList.Add(New SqlClient.SqlCommand("SELECT requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado FROM requisicion INNER JOIN fechas_requisicion ON requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE status_requi=4 and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1", conexion))
        End If
        If CheckBoxAlmacen.Checked Then
            commandsList.Add(New SqlClient.SqlCommand("SELECT requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado FROM requisicion INNER JOIN fechas_requisicion ON requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE status_requi=6 and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1", conexion))
        End If

        'Recorremos la lista de comandos que hay y despues verificaos que monto resivio para asiganr la condificon del mensaje de monto
        For Each comando As SqlClient.SqlCommand In commandsList
            ' Each command has its own parameter collection, so the user id is added to every
            ' command just before it runs.
            comando.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = comando.ExecuteReader
            While dr3.Read
                If dr3(2) = 0 Then
                    monto = "$0"
                Else
                    monto = Format(dr3(2), "$ ###,###,###")
                End If
                Dim estado As String = ""
                ' The label comes from the numeric status. Status 1 is split by requi_leida and
                ' status 8 by calificada_solicita. A status not listed, such as 5, gets an empty
                ' label.
                Select Case dr3(3)
                    Case 1
                        estado = If(dr3(4) = 0, "SOLICITADA/NUEVA", "SOLICITADA/REVISION")
                    Case 2
                        estado = "EN REVISION"
                    Case 3
                        estado = "AUTORIZADA"
                    Case 4
                        estado = "EN TRANSITO"
                    Case 6
                        estado = "EN ALMACEN"
                    Case 7
                        estado = "ENTREGADAS"
                    Case 8
                        estado = If(dr3(5) = 0, "CONCRETADA", "CONCRETADAS")
                End Select
                ' Only eleven values are passed, so the Firma Coordinador checkbox cell stays
                ' empty for these rows.
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), monto,
                                               dr3(3), dr3(4), estado, dr3(5), dr3(6), dr3(7))
            End While
            dr3.Close()
        Next
        Label5.Text = dgv_Requisiciones.RowCount
    End Sub

    ''' <summary>
    ''' Rebuilds the requisition grid. The indexes matter elsewhere: 0 marker, 1 id, 2 folio, 3
    ''' date, 4 amount, 5 numeric status ("estatus"), 6 leida, 7 label, 8 and 9 ratings, 10 enviado,
    ''' 11 checkbox, 12 Editar, 13 Eliminar, 14 Imprimir. CellClick dispatches on 12 to 14,
    ''' enviar_correo reads 10 and CellFormatting reads "estatus".
    ''' </summary>
    Private Sub Formato_dgvRequisiciones()
        dgv_Requisiciones.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        ' Clearing the columns also drops every row. It is also what lets the form-level button
        ' columns be added again below.
        dgv_Requisiciones.Columns.Clear()
        dgv_Requisiciones.Columns.Add("estado", "")
        dgv_Requisiciones.Columns.Add("ID", "ID")
        dgv_Requisiciones.Columns.Add("folio", "FOLIO")
        dgv_Requisiciones.Columns.Add("fecha", "FECHA SOLICITUD")
        dgv_Requisiciones.Columns.Add("monto", "MONTO ESTIMADO")
        dgv_Requisiciones.Columns.Add("estatus", "ESTATUS")
        dgv_Requisiciones.Columns.Add("leida", "LEIDA")
        dgv_Requisiciones.Columns.Add("status", "ESTATUS")
        dgv_Requisiciones.Columns.Add("calificadaS", "calificadaS")
        dgv_Requisiciones.Columns.Add("calificadaV", "calificadaV")
        dgv_Requisiciones.Columns.Add("10", "enviado")
        Dim colAutorizado As New DataGridViewCheckBoxColumn()
        colAutorizado.Name = "colAutorizado"
        colAutorizado.HeaderText = "Firma Coordinador"
        ' DataPropertyName matters only for a bound grid. Rows here are added by hand, so the
        ' checkbox takes the twelfth value passed to Rows.Add.
        colAutorizado.DataPropertyName = "autorizado"
        colAutorizado.Width = 60
        dgv_Requisiciones.Columns.Add(colAutorizado)

        GBEdit.DataPropertyName = "ID"
        GBEdit.Text = GBEdit.DataPropertyName
        GBEdit.HeaderText = ""
        GBEdit.Name = "bntEditar"
        ' This later assignment replaces the Text set from DataPropertyName. With
        ' UseColumnTextForButtonValue, every row's button shows "Editar".
        GBEdit.Text = "Editar"
        GBEdit.UseColumnTextForButtonValue = True
        dgv_Requisiciones.Columns.Add(GBEdit)

        'Se agrega boton con opcion de eliminar
        Dim GBDelete As New DataGridViewButtonColumn()
        GBDelete.DataPropertyName = ""
        GBDelete.Text = GB.DataPropertyName
        GBDelete.HeaderText = ""
        GBDelete.Name = "btnEliminar"
        GBDelete.Text = "Eliminar"
        GBDelete.UseColumnTextForButtonValue = True
        dgv_Requisiciones.Columns.Add(GBDelete)

        'Se agrega boton con opcion de imprimir
        GBPrint.DataPropertyName = ""
        GBPrint.Text = GBPrint.DataPropertyName
        GBPrint.HeaderText = ""
        GBPrint.Name = "btnPrint"
        ' As with Editar, the final Text is what each row's button displays.
        GBPrint.Text = "Imprimir"
        GBPrint.UseColumnTextForButtonValue = True
        dgv_Requisiciones.Columns.Add(GBPrint)

        dgv_Requisiciones.Columns("estado").Width = 20
        dgv_Requisiciones.Columns("folio").Width = 40

        dgv_Requisiciones.Columns("btnEliminar").Width = 40
        dgv_Requisiciones.Columns("bntEditar").Width = 40
        dgv_Requisiciones.Columns("btnPrint").Width = 40
        
        ' Left visible are the marker, folio, date, status label, Firma Coordinador checkbox and
        ' the three buttons. The id, amount, numeric status, leida, ratings and enviado stay in
        ' hidden cells for the code to read.
        dgv_Requisiciones.Columns(1).Visible = False
        dgv_Requisiciones.Columns(4).Visible = False
        dgv_Requisiciones.Columns(5).Visible = False
        dgv_Requisiciones.Columns(6).Visible = False
        dgv_Requisiciones.Columns(8).Visible = False
        dgv_Requisiciones.Columns(9).Visible = False
        dgv_Requisiciones.Columns(10).Visible = False

    End Sub
    ''' <summary>
    ''' Detail grid columns in the order cargar_dgvDetalle fills them. The last column receives the
    ''' product's prod_foto value, and it is hidden together with the detail id.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")

        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(4).Visible = False

    End Sub

    ''' <summary>
    ''' Reload used after the edit dialog returns OK. It has the same three branches as SCROLL_COMBO
    ''' but no search filter and no "$0" special case. The option 2 query here has no authorization
    ''' or validation checks. It adds rows without clearing, so the caller rebuilds the columns
    ''' first.
    ''' </summary>
    Private Sub ESCOJER_OPCION()
        Dim flagG As Integer = 0
        Dim cont As Integer = 0
        Dim optselect As Integer = cmbFiltro.SelectedValue

        ' Same status test as option 1 of SCROLL_COMBO, with the status passed as @optselect.
        If optselect = 1 Then
            Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("select requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado, flag_autorizado from requisicion inner join fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE (status_requi=@optselect or status_requi='2' or (status_requi >= 3 AND IsEditable = 1)) and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1 and requi_leida=0 AND (check_autoriza=0 OR IsEditable = 1) AND check_valida=0", conexion)
            cms.Parameters.AddWithValue("@optselect", optselect)
            cms.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader
            While dr3.Read
                If dr3(3) = 1 Then

                    dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), Format(dr3(2), "$ ###,###,###"),
                                               dr3(3), dr3(4), "SOLICITADA/NUEVA", dr3(5), dr3(6), dr3(7), dr3(8))
                Else

                    dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), Format(dr3(2), "$ ###,###,###"),
                                               dr3(3), dr3(4), "SOLICITADA/REVISION", dr3(5), dr3(6), dr3(7), dr3(8))
                End If
            End While
            dr3.Close()

        ElseIf optselect = 2 Then
            ' Read requisitions at status 2, or editable at 3 and above. Only ten values are added
            ' per row, leaving enviado and the checkbox empty.
            Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("select  requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado, flag_autorizado  from requisicion inner join fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE (status_requi=@optselect or (status_requi >= 3 AND IsEditable = 1)) and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1 AND requi_leida=1", conexion)
            cms.Parameters.AddWithValue("@optselect", optselect)
            cms.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader
            While dr3.Read
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), Format(dr3(2), "$ ###,###,###"),
                                           dr3(3), dr3(4), "EN REVISION", dr3(5), dr3(6))
            End While

            dr3.Close()
        ElseIf optselect = 3 Then
            ' Every status from 3 up, editable or not, labelled AUTORIZADA, again with ten values
            ' per row.
            Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("select  requisicion.id_requi, fecha_emision, monto_aprobado, status_requi, requi_leida, calificada_solicita, calificada_valida, enviado, flag_autorizado  from requisicion inner join fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE status_requi>=@optselect and (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1", conexion)
            cms.Parameters.AddWithValue("@optselect", optselect)
            cms.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader
            While dr3.Read

                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), Format(dr3(2), "$ ###,###,###"),
                                           dr3(3), dr3(4), "AUTORIZADA", dr3(5), dr3(6))
            End While
            dr3.Close()
            dr3.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads every finished requisition the user may see and labels it with independent If tests on
    ''' status and requi_leida. A row matching none of them is not added; status 1 with leida 1 is
    ''' one example. The amount goes in unformatted, and status 4 is labelled VALIDADA here but EN
    ''' TRANSITO in consultaRequisiciones.
    ''' </summary>
    Private Sub cargar_dgvRequisiciones()
        Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("select requisicion.id_requi, fecha_emision, monto_aprobado, STATUS_REQUI, requi_leida, calificada_solicita, calificada_valida, enviado FROM requisicion INNER JOIN fechas_requisicion ON requisicion.id_requi= fechas_requisicion.id_requi INNER JOIN Usuarios U ON U.id_usuario = requisicion.IdUserCreated WHERE (IdUserCreated=@usuarioID OR U.CoordinadorAutorizante = @usuarioID OR U.CoordinadorAutorizante2 = @usuarioID) AND terminado=1 ", conexion)
        cms.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim dr3 As SqlClient.SqlDataReader = cms.ExecuteReader

        While dr3.Read
            If dr3(3) = 1 And dr3(4) = 0 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "SOLICITADA/NUEVA", dr3(5), dr3(6), dr3(7))
            End If

            If dr3(3) = 2 And dr3(4) = 0 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                            "SOLICITADA/REVISION", dr3(5), dr3(6), dr3(7))
            End If

            If dr3(3) = 2 And dr3(4) = 1 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "REVISION", dr3(5), dr3(6), dr3(7))
            End If

            If dr3(3) = 3 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "AUTORIZADA", dr3(5), dr3(6), dr3(7))
            End If
            If dr3(3) = 4 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "VALIDADA", dr3(5), dr3(6), dr3(7))
            End If
            If dr3(3) = 5 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "PEDIDO", dr3(5), dr3(6))
            End If
            If dr3(3) = 6 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "EN ALMACEN", dr3(5), dr3(6))
            End If
            If dr3(3) = 7 Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "ENTREGADA", dr3(5), dr3(6))
            End If

            ' For status 8, calificada_solicita is compared with the strings "FALSE" and "TRUE",
            ' choosing between ENTREGADA and CONCRETADA.
            If dr3(3) = 8 And dr3(5) = "FALSE" Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "ENTREGADA", dr3(5), dr3(6))
            End If
            If dr3(3) = 8 And dr3(5) = "TRUE" Then
                dgv_Requisiciones.Rows.Add("■", dr3(0), dr3(0), Format(dr3(1), "dd/MM/yyyy HH:mm:ss"), dr3(2), dr3(3), dr3(4),
                                           "CONCRETADA", dr3(5), dr3(6))
            End If

        End While
        dr3.Close()
    End Sub


    ''' <summary>
    ''' Binds cmbFiltro to the requester-type statuses with id 1 to 3, showing nombre_status and
    ''' returning id_status. Binding selects the first item without raising
    ''' SelectionChangeCommitted, which only user changes raise, so binding alone never reloads the
    ''' grid. On failure, two messages are shown and the combo stays unbound.
    ''' </summary>
    Private Sub cargar_cmbFiltro()
        Try
            Dim cml1 As String = "SELECT * FROM status_requisicion WHERE tipo_solicitante=1 AND id_status <= 3"
            Dim dra As SqlDataAdapter
            Dim dta As DataTable
            dra = New SqlDataAdapter(cml1, conexion)
            dta = New DataTable("Estatus")
            ' dra.Fill opens and closes the connection itself only when it is closed; otherwise it
            ' uses the open conexion as it is.
            dra.Fill(dta)
            With Me.cmbFiltro
                .DataSource = dta
                .DisplayMember = "nombre_status"
                .ValueMember = "id_status"

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MsgBox("Llenar Estado de requsicion")
        End Try
    End Sub

    ''' <summary>
    ''' For each detail line, a second reader is opened on the same connection while the outer one
    ''' is still open. SqlClient allows this only when the connection enables
    ''' MultipleActiveResultSets. A line whose product no longer exists shows no name
    ''' and no photo.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim requi As Integer
        ' The id comes from hidden column 1 of the current row. Callers check RowCount first so
        ' that CurrentRow exists.
        requi = (dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(1).Value)
        Dim Command As SqlClient.SqlCommand = New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        Command.Parameters.AddWithValue("@idRequi", requi)
        Dim dr As SqlClient.SqlDataReader = Command.ExecuteReader

        While dr.Read
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Select prod_nombre, prod_foto from productos where id_producto=@idProducto", conexion)
            ' dr(2) is the product id of the detail line, used to look up its name and photo.
            cmd.Parameters.AddWithValue("@idProducto", dr(2))
            Dim dr2 As SqlClient.SqlDataReader = cmd.ExecuteReader
            dr2.Read()
            ' Cell order matches formato_DgvDetalle: detail id, quantity, product name, motive,
            ' photo.
            dgv_Detalle.Rows.Add(dr(0), dr(1), If(dr2.HasRows, dr2(0), DBNull.Value), dr(3), If(dr2.HasRows, dr2(1), DBNull.Value))
            dr2.Close()
        End While
        dr.Close()
    End Sub
    ''' <summary>
    ''' Puts the logged-in user's department name into Label12. The result of Read is not tested, so
    ''' the user must have a department row.
    ''' </summary>
    Private Sub obtener_departamento()
        Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioID ", conexion)
        cms.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim dr1 As SqlClient.SqlDataReader = cms.ExecuteReader
        dr1.Read()
        Label12.Text = dr1(0)
        dr1.Close()
    End Sub

    ''' <summary>
    ''' Fills the header panel from the shared idRequi and, as side effects, sets the shared
    ''' idProveedor and usuarioRequi. Its four later queries run one after another, and each reader
    ''' is closed before the next command executes.
    ''' </summary>
    Private Sub CARGAR_REQUISICION(Optional search As String = "")
        lblFolio.Text = idRequi
        Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("
        select 
        fecha_solicita,
        observacion_solicita,
        id_usuario,
        observacion_autoriza,
        fecha_revision,
        monto_aprobado,
        R.id_proveedor,
        fecha_autorizacion,
        fecha_validacion,
        UN.nombre_unidadNegocio
        FROM REQUISICION R
        INNER JOIN UnidadNegocio UN on UN.id_unidadNegocio = R.id_unidadNegocio
        WHERE ID_REQUI=@idRequi ", conexion)
        cms.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dr As SqlClient.SqlDataReader = cms.ExecuteReader
        dr.Read()
        ' A date, unit or provider that is still NULL leaves the placeholder that Limpiar_panel
        ' set.
        If dr(0) IsNot DBNull.Value Then
            lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
        End If
        If dr(7) IsNot DBNull.Value Then
            lblFechaAutoriza.Text = Format(dr(7), "dd/MM/yyyy HH:mm:ss")
        End If
        If dr(9) IsNot DBNull.Value Then
            lblUnidadNegocio.Text = dr(9)
        End If
        ' Regresa el valor numerico del proveedor para poder mandarlo al formulario cotizacion
        If dr(6) IsNot DBNull.Value Then
            idProveedor = dr(6)
        End If
        ' id_usuario is read without a DBNull test, so the requisition must have a requester.
        usuarioRequi = dr(2)
        dr.Close()
        ' usuarioRequi, the requisition's requester, supplies the department and the Solicitada
        ' por name.
        Dim Command As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
        Command.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
        Dim dr2 As SqlClient.SqlDataReader = Command.ExecuteReader
        dr2.Read()
        If dr2(0) IsNot DBNull.Value Then
            lblDepartamento.Text = dr2(0)
        End If
        If dr2(2) IsNot DBNull.Value Then
            lblSolicita.Text = dr2(2)
        End If
        dr2.Close()

        'FECHAS
        Dim cmsFecha As SqlClient.SqlCommand = New SqlClient.SqlCommand("select entrega_estimada, fecha_recepcion, fecha_entrega, fecha_concretada from fechas_requisicion where id_requi=@idRequi", conexion)
        cmsFecha.Parameters.AddWithValue("@idRequi", idRequi)
        Dim drFecha As SqlClient.SqlDataReader = cmsFecha.ExecuteReader
        drFecha.Read()

        If drFecha(1) IsNot DBNull.Value Then
            ' These dates are shown with the default DateTime text rather than the dd/MM/yyyy
            ' HH:mm:ss format used for the other dates.
            lblFechaRecepcion.Text = drFecha(1)
        End If
        If drFecha(2) IsNot DBNull.Value Then
            lblFechaEntrega.Text = drFecha(2)
        End If
        If drFecha(3) IsNot DBNull.Value Then
            lblFechaConcretada.Text = drFecha(3)
        End If
        drFecha.Close()



        ' The authorizer's name is shown whether or not the authorization was signed, unlike
        ' cargar_panelDatos, which checks check_autoriza.
        Dim cms1 As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cms1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dr1 As SqlClient.SqlDataReader = cms1.ExecuteReader
        dr1.Read()
        If dr1(1) IsNot DBNull.Value Then
            lblAutoriza.Text = dr1(1)
        End If
        dr1.Close()

        ' The creator (IdUserCreated) can differ from the requester, so it has its own label.
        Dim cms3 As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.IdUserCreated = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cms3.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dr3 As SqlClient.SqlDataReader = cms3.ExecuteReader
        dr3.Read()
        If dr3(1) IsNot DBNull.Value Then
            lblUserCreated.Text = dr3(1)
        End If
        dr3.Close()

    End Sub

    ''' <summary>
    ''' Puts back the placeholders. The data loaders overwrite only values that are not NULL, so
    ''' each load must follow this reset or values from the previously selected requisition stay on
    ''' screen.
    ''' </summary>
    Private Sub Limpiar_panel()

        lblFolio.Text = "0000"
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblUserCreated.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblUnidadNegocio.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblFechaRecepcion.Text = "-"
        lblFechaEntrega.Text = "-"
        lblFechaConcretada.Text = "-"


    End Sub

    ''' <summary>
    ''' Mails the user returned by idAutorizante1 for the logged-in user, listing the products of
    ''' each unsent requisition in the grid. The While loops keep the last row read. If the first
    ''' query returns no row, the recipient stays unset and adding it to the message fails outside
    ''' the Try.
    ''' </summary>
    Private Sub enviar_correo()

        Dim nombre As String
        Dim nombre1 As String
        Dim folio As Integer
        Dim correo As String = ""
        Dim correoAutoriza, nombreAutoriza As String
        Dim idValidador As Integer = idValida(usuarioID)
        Dim Idautoriza As Integer = idAutorizante1(usuarioID)

        Dim cms1 As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idAutoriza ", conexion)
        cms1.Parameters.AddWithValue("@idAutoriza", Idautoriza)
        Dim dr1 As SqlClient.SqlDataReader = cms1.ExecuteReader
        While dr1.Read
            correoAutoriza = dr1(0)
            nombreAutoriza = dr1(1)
        End While
        dr1.Close()

        ' The sender's address, full name and department. Like the recipient, the loop keeps the
        ' last row read.
        cms1 = New SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@usuarioID OR IdUserCreated=@usuarioID  ", conexion)
        cms1.Parameters.AddWithValue("@usuarioID", usuarioID)
        dr1 = cms1.ExecuteReader
        While dr1.Read
            correo = dr1(0)
            nombre = dr1(1)
            nombre1 = dr1(2)
        End While
        dr1.Close()
        ' Walks the rows currently in the grid, not the database. Cells(10) holds the enviado
        ' value loaded with the row, and an empty cell converts to False, so such a row is mailed
        ' as unsent.
        For Each dr As DataGridViewRow In dgv_Requisiciones.Rows
            Dim isSend As Boolean = dr.Cells(10).Value
            If Not isSend Then
                If dr IsNot Nothing Then
                    folio = dr.Cells(2).Value
                    ' A new client is made per row. It uses port 25 with EnableSsl, and the
                    ' password is read from the application settings under the account's name.
                    Dim clienteCorreo As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient()
                    Dim mensajeCorreo As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()
                    With clienteCorreo
                        .Port = 25
                        .Host = "smtp.correo.example"
                        .Credentials = New System.Net.NetworkCredential("requisiciones@correo.example", System.Configuration.ConfigurationManager.AppSettings("requisiciones@correo.example"))
                        .EnableSsl = True

                    End With

                    Dim message As String = ""
                    ' Builds the HTML product list for this folio. A product lookup opens a second
                    ' reader while dr2 is still open, which needs MultipleActiveResultSets on the
                    ' connection.
                    Dim Command2 As SqlClient.SqlCommand = New SqlClient.SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @folio", conexion)
                    Command2.Parameters.AddWithValue("@folio", folio)
                    Dim dr2 As SqlClient.SqlDataReader = Command2.ExecuteReader

                    While dr2.Read
                        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
                        cmd.Parameters.AddWithValue("@idProducto", dr2(1))
                        Dim dr3 As SqlClient.SqlDataReader = cmd.ExecuteReader
                        dr3.Read()

                        ' One bullet line per detail line. For example, quantity 3 of "Cable" with
                        ' motive "obra" gives "● 3 Cable , para / motivo: obra" with the styling
                        ' tags. A missing product leaves the name blank.
                        message = message + "<b> <font color= ""#FDA856""> ●  " & dr2(0) & " " & If(dr3.HasRows, dr3(0), "") & " <font color= ""#666666"">" & ", para / motivo: " & "</b>" & dr2(2) & "</font>" & "<br>"
                        dr3.Close()
                    End While
                    dr2.Close()

                    With mensajeCorreo
                        ' The mail is sent from the requester's own address, taken from the second
                        ' query.
                        .From = New System.Net.Mail.MailAddress(correo)
                        .To.Add(correoAutoriza)
                        .Subject = "Se ha emitido una requisición con Folio: #" & folio
                        .Body = "<h1>  <font color= ""#FDA856"">HOLA, " & nombreAutoriza & "</font> </h1>" & "<h3> <font color= ""#1C658C""> Se ha <font color= ""#357C3C""> emitido </font> una nueva requisición de materiales, con los siguientes datos: </h3>" & "<font color= ""#666666""> <b>  Folio: </b>" & folio & "</font>" & "<br>" & "<font color= ""#666666""> <b>  Solicita: </b><br>" & nombre & "</font>" & "<br>" & "<font color= ""#666666""> <b> Departamento: </b><br>" & nombre1 & "</font>" & " <br> <br><h3><b> Lista de productos que han sido solicitados</b></h3>" & message & "<br> <font color= ""#1C658C""> Es necesario completar la requisición, favor de revisar en el software de <b> REQUISICIONES </b>"
                        .IsBodyHtml = True
                        .Priority = MailPriority.Normal
                    End With
                    Try
                        ' On success, enviado is set to 1 so that reloaded rows are skipped next
                        ' time. On any failure it is set to 0 so the row is tried again. Cell 10
                        ' in the grid is not updated either way, and a message box appears for
                        ' each row.
                        clienteCorreo.Send(mensajeCorreo)

                        MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)

                        cms1 = New SqlClient.SqlCommand("UPDATE REQUISICION SET enviado=1  WHERE id_requi = @folio ", conexion)
                        cms1.Parameters.AddWithValue("@folio", folio)
                        cms1.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show("No fue posible enviar a correo", "Correo no enviado", MessageBoxButtons.OK)
                        cms1 = New SqlClient.SqlCommand("UPDATE REQUISICION SET enviado=0  WHERE id_requi = @folio ", conexion)
                        cms1.Parameters.AddWithValue("@folio", folio)
                        cms1.ExecuteNonQuery()
                    End Try
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Fills the panel for the selected row. Dates and business unit come from the row's id
    ''' (requi). The Solicitada por name and the department come from the row's requester
    ''' (id_usuario), and the first creator query reads the global idRequi, so callers set idRequi
    ''' to the same row first.
    ''' </summary>
    Private Sub cargar_panelDatos()
        ' Fills the header panel from the current grid row's id (requi), reading dates and unit
        ' with the joined dates table and names from Usuarios. Each label keeps its Limpiar_panel
        ' placeholder when the value is NULL.
        Dim fecha1 As Integer = 0
        Dim requi As Integer
        Dim solicitante As Integer

        requi = (dgv_Requisiciones.Rows(dgv_Requisiciones.CurrentRow.Index).Cells(1).Value)

        Dim cms As SqlClient.SqlCommand = New SqlClient.SqlCommand("select 
        FR.fecha_emision, 
        FR.fecha_revision, 
        FR.fecha_autorizacion, 
        FR.fecha_validacion, 
        FR.fecha_concretada, 
        R.id_usuario,
        UN.nombre_unidadNegocio
        FROM REQUISICION R
        INNER JOIN UnidadNegocio UN on UN.id_unidadNegocio = R.id_unidadNegocio
        INNER JOIN fechas_requisicion FR on R.id_requi= FR.id_requi  WHERE R.id_requi=@requi ", conexion)
        cms.Parameters.AddWithValue("@requi", requi)
        Dim dr As SqlClient.SqlDataReader = cms.ExecuteReader
        ' If the id has no dates row, the loop does not run and solicitante stays 0.
        While dr.Read
            lblFolio.Text = requi
            solicitante = dr(5)
            If dr(0) IsNot DBNull.Value Then
                lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If dr(6) IsNot DBNull.Value Then
                lblUnidadNegocio.Text = dr(6)
            End If
            If dr(2) IsNot DBNull.Value Then
                lblFechaAutoriza.Text = Format(dr(2), "dd/MM/yyyy HH:mm:ss")
            End If
            If dr(4) IsNot DBNull.Value Then
                lblFechaConcretada.Text = Format(dr(4), "dd/MM/yyyy HH:mm:ss")
            End If

        End While
        dr.Close()

        ' cargar el nombre en vez del ID en los usuarios
        Dim cms2 As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT nombre_completo, nombre_departamento FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioID ", conexion)
        cms2.Parameters.AddWithValue("@usuarioID", solicitante)
        Dim dr2 As SqlClient.SqlDataReader = cms2.ExecuteReader
        ' dr2 is still open when cms2Creado executes, so this step also depends on
        ' MultipleActiveResultSets.
        dr2.Read()
        If dr2(0) IsNot DBNull.Value Then
            lblSolicita.Text = dr2(0)
        End If

        Dim cms2Creado As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.IdUserCreated = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cms2Creado.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dr2Creado As SqlClient.SqlDataReader = cms2Creado.ExecuteReader
        dr2Creado.Read()
        If dr2Creado(1) IsNot DBNull.Value Then
            lblUserCreated.Text = dr2Creado(1)
        End If
        dr2Creado.Close()

        ' The department is read from dr2 after the creator query, then dr2 is closed.
        lblDepartamento.Text = dr2(1)
        dr2.Close()

        ' Runs after the idRequi-based creator query and overwrites lblUserCreated with the
        ' creator of requi itself, so the label matches the selected row.
        Dim cms3 As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.IdUserCreated = usuarios.id_usuario where id_REQUI=@requi ", conexion)
        cms3.Parameters.AddWithValue("@requi", requi)
        Dim dr3 As SqlClient.SqlDataReader = cms3.ExecuteReader
        While dr3.Read
            If dr3(0) IsNot DBNull.Value Then
                lblUserCreated.Text = dr3(0)
            End If
        End While
        dr3.Close()

        Dim cms1 As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT nombre_completo, check_autoriza FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@requi ", conexion)
        cms1.Parameters.AddWithValue("@requi", requi)
        Dim dr1 As SqlClient.SqlDataReader = cms1.ExecuteReader

        ' The authorizer's name appears only when check_autoriza is true; otherwise the label
        ' keeps "-".
        While dr1.Read
            ' Si el coordinador ya firmo
            If dr1(0) IsNot DBNull.Value And dr1(1) = True Then
                lblAutoriza.Text = dr1(0)
            End If

        End While
        dr1.Close()

    End Sub

    ''' <summary>
    ''' Order matters: the combo must be bound before SCROLL_COMBO reads its first value. An unbound
    ''' combo would give option 0, and no rows would load.
    ''' </summary>
    Private Sub frmPendientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar_panel()

        formato_DgvDetalle()
        Formato_dgvRequisiciones()

        obtener_departamento()
        cargar_cmbFiltro()
        SCROLL_COMBO()
        Label5.Text = dgv_Requisiciones.RowCount
    End Sub


    ''' <summary>
    ''' Raised only when the user picks an item. SCROLL_COMBO then reads the new value and remembers
    ''' it in IdStatusRequiSelected.
    ''' </summary>
    Private Sub cmbFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFiltro.SelectionChangeCommitted
        SCROLL_COMBO()
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgv_Requisiciones_CellFormatting_1(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgv_Detalle_CellDoubleClick_1(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Detalle_SelectionChanged_1(sender As Object, e As EventArgs) Handles dgv_Detalle.SelectionChanged

    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored. For a data row, idRequi is set first because the
    ''' dialog, delete and panel loads all use it. The current cell's column index then selects
    ''' Editar (12), Eliminar (13) or Imprimir (14). After any click, including button clicks, the
    ''' detail grid and panel reload for whichever row is current once the action is done.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellClick
        If e.RowIndex < 0 Then Exit Sub
        idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value

        If Me.dgv_Requisiciones.CurrentCell.ColumnIndex = 12 Then

            ' Column 5 holds the numeric status_requi.
            Dim statusSeleccionado As Integer = dgv_Requisiciones.CurrentRow.Cells(5).Value

            Dim editableManager As DbManager = New DbManager
            Dim IsEditable = editableManager.GetIsEditable(idRequi)

            ' Editing is allowed before authorization (status below 3) or when GetIsEditable
            ' reports the requisition as editable. On OK, the grid is rebuilt and refilled by
            ' ESCOJER_OPCION from the combo's current value, ignoring the search text.
            If statusSeleccionado < 3 Or IsEditable Then
                If frmRequiRevisionS.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    obtener_departamento()
                    Formato_dgvRequisiciones()
                    formato_DgvDetalle()
                    ESCOJER_OPCION()
                End If
            Else
                MessageBox.Show("Esta requisición ya esta autorizada. No se puede modificar.")
            End If


        ElseIf Me.dgv_Requisiciones.CurrentCell.ColumnIndex = 13 Then
            Dim requisicionManager As DbManager = New DbManager
            ' DbManager reports the outcome through _result and, on failure, _message.
            requisicionManager.DeleteRequisicion(idRequi)
            If requisicionManager._result Then
                MessageBox.Show("Se elimino correctamente.")
                Limpiar_panel()

                formato_DgvDetalle()
                Formato_dgvRequisiciones()

                obtener_departamento()
                ' Rebinding the combo resets its selection, so the remembered IdStatusRequiSelected
                ' is selected again and passed to the reload.
                cargar_cmbFiltro()
                cmbFiltro.SelectedValue = IdStatusRequiSelected
                SCROLL_COMBO(IdStatusRequiSelected, "")
                Label5.Text = dgv_Requisiciones.RowCount
            Else
                MessageBox.Show($"{requisicionManager._message}")
            End If

        ElseIf Me.dgv_Requisiciones.CurrentCell.ColumnIndex = 14 Then
            ' The printable detail is fetched by the folio column's value, converted to Int32.
            Dim folio = System.Convert.ToInt32(dgv_Requisiciones.CurrentRow.Cells("FOLIO").Value)
            Dim manager As RequisicionesManager = New RequisicionesManager()
            manager.GetRequisicionDetalle(folio, Nothing)
        End If

        ' When a click moves the current cell, CurrentCellChanged runs this same reload as well.
        If dgv_Requisiciones.RowCount <> 0 Then
            formato_DgvDetalle()
            cargar_dgvDetalle()
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value
            Call Limpiar_panel()
            cargar_panelDatos()
        End If
    End Sub

    Private Sub dgv_Requisiciones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Runs for every cell except those in the hidden "estatus" column. It colors the marker in
    ''' cell 0 from that row's numeric status: statuses 1 to 4 each get their own color, while 5, 6
    ''' and 8 share one. Any other status, such as 7, keeps the default color. The values are
    ''' compared as text through CStr.
    ''' </summary>
    Private Sub dgv_Requisiciones_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Requisiciones.CellFormatting
        If dgv_Requisiciones.Columns(e.ColumnIndex).Name <> "estatus" Then
            dgv_Requisiciones.DefaultCellStyle.SelectionForeColor = Color.White
            Dim r As DataGridViewRow = dgv_Requisiciones.Rows(e.RowIndex)
            Dim act As DataGridViewCell = dgv_Requisiciones.Rows(e.RowIndex).Cells("estatus")

            If CStr(act.Value) = "1" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 201, 0)
            End If
            If CStr(act.Value) = "2" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(255, 23, 0)
            End If
            If CStr(act.Value) = "3" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(11, 70, 25)
            End If
            If CStr(act.Value) = "4" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(117, 49, 136)
            End If
            If CStr(act.Value) = "5" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(254, 131, 198)
            End If
            If CStr(act.Value) = "6" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(254, 131, 198)
            End If
            If CStr(act.Value) = "8" Then
                dgv_Requisiciones.Rows(e.RowIndex).Cells(0).Style.ForeColor = Color.FromArgb(254, 131, 198)
            End If
        End If

    End Sub

    Private Sub cmbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFiltro.SelectedIndexChanged

    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' SuppressKeyPress stops Enter reaching the text box. The search runs within the status
        ' currently selected in the combo.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SCROLL_COMBO()
            Label5.Text = dgv_Requisiciones.RowCount
        End If
    End Sub

    Private Sub dgv_Requisiciones_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Requisiciones.CellContentClick

    End Sub

    Private Sub dgv_Requisiciones_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgv_Requisiciones.CurrentCellChanged
        ' CurrentCell becomes Nothing while columns are cleared and rebuilt, and under Mono a row
        ' becomes current inside Rows.Add before its cells hold the folio; the guard keeps the
        ' detail load from reading a row that does not exist.
        If Me.dgv_Requisiciones.CurrentCell Is Nothing OrElse Me.dgv_Requisiciones.CurrentRow.Cells(1).Value Is Nothing Then Exit Sub
        ' Same reload as the end of CellClick, so moving the selection with the keyboard also
        ' refreshes the detail grid and panel.
        If dgv_Requisiciones.RowCount <> 0 Then
            formato_DgvDetalle()
            cargar_dgvDetalle()
            idRequi = dgv_Requisiciones.CurrentRow.Cells(1).Value
            Call Limpiar_panel()
            cargar_panelDatos()
        End If
    End Sub
End Class
