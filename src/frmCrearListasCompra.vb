' Manages the purchase lists of one requisition, whose id is held in the shared idRequi. It loads
' the requisition, its requester and its authoriser, shows the requisition's lists in
' dgvListaCompra, and shows the items of a clicked list in DgvDetalle. Lists are created,
' modified, priced and deleted through other dialogs. IId_ListaCompra carries the selected list
' between the grid, the deletion code and those dialogs. After a dialog returns OK, the grids are
' rebuilt by their format routines and refilled by cargar_ListaCompra, and RevisarDisponibles
' recounts items not yet in any list. Sending marks the requisition complete and mails the
' warehouse users by SMTP, with an Outlook draft as the fallback.
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Net.Mail
Imports System.Text
Public Class frmCrearListasCompra
    ''' <summary>
    ''' SRutaFinal and SnombreFinal hold the remote path and file name of the last PDF picked in
    ''' buscarArchivo. SRutaFinal is the same name with a leading backslash.
    ''' </summary>
    Dim SRutaFinal As String = ""
    Dim SnombreFinal As String = ""
    ''' <summary>
    ''' Rebuilds the detail grid from scratch. Clearing the columns also drops every row, which is
    ''' why callers run this before refilling. Column 0 keeps the requisition-detail id and column 4
    ''' the photo path; both are hidden but still readable from code.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        DgvDetalle.Columns.Clear()
        DgvDetalle.Columns.Add("ID", "ID DETALLE REQ")
        DgvDetalle.Columns.Add("cantidad", "CANT.")
        DgvDetalle.Columns.Add("descripcion", "PRODUCTO")
        DgvDetalle.Columns.Add("unidad", "UNIDAD")
        DgvDetalle.Columns.Add("foto", "FOTOPRODUCTO")
        DgvDetalle.Columns.Add("precioUnitario", "Precio Unitario")

        DgvDetalle.Columns(0).Visible = False
        DgvDetalle.Columns(4).Visible = False

        DgvDetalle.Columns("cantidad").Width = 40
        DgvDetalle.Columns("unidad").Width = 90
        DgvDetalle.Columns("precioUnitario").Width = 60

    End Sub

    ''' <summary>
    ''' Button columns are kept as fields, so each rebuild re-adds the same instances. GB becomes
    ''' column 7 and GB1 becomes column 8, which are the indexes dgvListaCompra_CellClick1 tests.
    ''' </summary>
    Dim GB As DataGridViewButtonColumn = New DataGridViewButtonColumn()
    Dim GB1 As DataGridViewButtonColumn = New DataGridViewButtonColumn()
    Dim GB2 As DataGridViewButtonColumn = New DataGridViewButtonColumn()

    ''' <summary>
    ''' Resets dgvListaCompra to nine columns: 0 row number, 1 hidden list id, 2 provider, 3 amount,
    ''' 4 currency, 5 delivery date, 6 hidden requisition id, then the two button columns at 7 and
    ''' 8. Every handler reads the selected list id from Cells(1), so this column order must not
    ''' change.
    ''' </summary>
    Private Sub formato_DgvListaCompra()
        dgvListaCompra.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvListaCompra.Columns.Clear()
        dgvListaCompra.Columns.Add("00", "No.")
        dgvListaCompra.Columns.Add("0", "ID LISTA")
        dgvListaCompra.Columns.Add("1", "PROVEEDOR")
        dgvListaCompra.Columns.Add("2", "MONTO TOTAL")
        dgvListaCompra.Columns.Add("2A", "MONEDA")
        dgvListaCompra.Columns.Add("3", "FECHA ENTREGA")
        dgvListaCompra.Columns.Add("4", "ID REQUI")

        GB.DataPropertyName = "solicitar"
        GB.Text = GB.DataPropertyName
        GB.HeaderText = ""
        GB.Name = "solicitar"
        GB.Text = "Solicitar Cotizacion"
        ' With UseColumnTextForButtonValue, every row's button shows the column Text. That is why
        ' Rows.Add in cargar_ListaCompra supplies only seven values and leaves columns 7 and 8 to
        ' the column.
        GB.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB)

        GB1.DataPropertyName = "asignar"
        GB1.Text = GB1.DataPropertyName
        GB1.HeaderText = ""
        GB1.Name = "asignar"
        GB1.Text = "Asignar Cotizacion"
        GB1.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB1)

        ' Columns 1 and 6 hold ids that code reads, so they are hidden rather than removed.
        dgvListaCompra.Columns(1).Visible = False
        dgvListaCompra.Columns(6).Visible = False

        dgvListaCompra.Columns("00").Width = 70
    End Sub

    ''' <summary>
    ''' Sdepartamento and SSolicita are filled by CARGAR_REQUISICION and reused later as the
    ''' department and requester shown in the quote e-mails.
    ''' </summary>
    Dim Sdepartamento As String
    Dim SSolicita As String
    Dim DfechaSolicita As Date
    Dim DfechaRevi As Date

    ''' <summary>
    ''' Fills dgvListaCompra with the requisition's lists whose status_lista is 4, one row each, and
    ''' keeps a running total in lblTotal. The grid must already have its columns, so callers run
    ''' formato_DgvListaCompra first. That also clears old rows, so reloading does not duplicate
    ''' them.
    ''' </summary>
    Private Sub cargar_ListaCompra()
        Try
            ' IId_ListaCompra is reset here. It ends holding the id of the last list read, or 0
            ' when there is none.
            IId_ListaCompra = 0
            Dim idProveedor As Integer = 0
            Dim NombreProveedor As String = "NO ASIGNADO"
            Dim Dmonto As Double = 0
            Dim Dmt As Double = 0
            Dim DFECHA As String = "NO ASIGNADO"
            Dim idMoneda As Integer = 0
            Dim cont As Integer = 0
            Dim nombreMoneda As String = ""

            ' ISNULL makes a list with no amount read as 0 instead of DBNull, so the Double
            ' assignment below works.
            Dim cmd_Ver As New SqlClient.SqlCommand("select id_ListaCompra, ISNULL(monto_total,0) FROM ListaCompra where id_requisicion= @idRequi and status_lista=4", conexion)
            cmd_Ver.Parameters.AddWithValue("@idRequi", idRequi)
            Dim Dr_Ver As SqlClient.SqlDataReader
            Dr_Ver = cmd_Ver.ExecuteReader

            ' Each inner query opens its reader while Dr_Ver is still open. SqlClient only allows
            ' this on a connection with multiple active result sets enabled.
            Do While Dr_Ver.Read
                ' Cargar la lista de compras previamente ingresada
                IId_ListaCompra = Dr_Ver.Item(0)
                Dmonto = Dr_Ver.Item(1)
                ' Provider, delivery date and currency come from the archivos row flagged
                ' opc_principal=1 for this list, joined to the provider table. With no such row
                ' the defaults stay, and the grid shows NO ASIGNADO.
                Dim cmd_List As New SqlClient.SqlCommand("select ProviderName, fecha_entrega, id_moneda from archivos ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID  where ID_LISTACOMPRA= @idListaCompra and opc_principal=1  ", conexion)
                cmd_List.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                Dim Dr_List As SqlClient.SqlDataReader
                Dr_List = cmd_List.ExecuteReader
                If Dr_List.Read Then
                    NombreProveedor = Dr_List.Item(0)
                    ' A null delivery date keeps NO ASIGNADO. Otherwise the date is shown as
                    ' day/month/year with 24-hour time.
                    If Not IsDBNull(Dr_List.Item(1)) Then DFECHA = CDate(Dr_List.Item(1)).ToString("dd/MM/yyyy HH:mm:ss")
                    idMoneda = Dr_List.Item(2)
                End If
                Dr_List.Close()

                ' CARGAR NOMBRE DE MONEDAS
                Dim cmd_SIMP As New SqlClient.SqlCommand("select simbologia FROM moneda WHERE id_moneda= @idMoneda ", conexion)
                cmd_SIMP.Parameters.AddWithValue("@idMoneda", idMoneda)
                Dim Dr_SIMP As SqlClient.SqlDataReader
                Dr_SIMP = cmd_SIMP.ExecuteReader
                If Dr_SIMP.Read Then
                    nombreMoneda = Dr_SIMP.Item(0)
                End If
                Dr_SIMP.Close()


                cont = cont + 1
                ' The format '$ ###,###,###.##' groups thousands and keeps up to two decimals. So
                ' 1234.567 shows as '$ 1,234.57' and 1234.5 as '$ 1,234.5'.
                dgvListaCompra.Rows.Add(cont, IId_ListaCompra, NombreProveedor, Format(Dmonto, "$ ###,###,###.##"), nombreMoneda, DFECHA, idRequi)
                ' Provider, amount and date are reset after each row, so the next list does not
                ' inherit them when it has no principal file.
                NombreProveedor = "NO ASIGNADO"
                Dmt = Dmt + Dmonto
                Dmonto = 0
                DFECHA = "NO ASIGNADO"
                ' Dmt adds up every list's amount: two lists of 1000 and 250.5 leave 'Total $
                ' 1,250.5'. The label is only written inside the loop, so with no lists it keeps
                ' its earlier text.
                lblTotal.Text = "Total $ " & Format(Dmt, "###,###,###.##")
            Loop
            Dr_Ver.Close()


        Catch ex As Exception
            ' Any failure ends the load with a message. Rows already added stay in the grid.
            MessageBox.Show($"Error al cargar la lista de compra.{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Loads requester data, including usuarioRequi, which enviar_correo later uses as sender. Any
    ''' error is shown in a message: the labels keep their "-" text and usuarioRequi keeps its previous
    ''' value. The INNER JOIN means a requisition without a FECHAS_REQUISICION row reads nothing.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Try
            Dim cmd_Ver As New SqlClient.SqlCommand("select FECHA_EMISION, OBSERVACION_SOLICITA, ID_USUARIO, OBSERVACION_AUTORIZA, FECHA_REVISION, monto_aprobado FROM REQUISICION INNER JOIN FECHAS_REQUISICION ON REQUISICION.ID_REQUI = FECHAS_REQUISICION.ID_REQUI WHERE REQUISICION.ID_REQUI=@idRequi ", conexion)
            cmd_Ver.Parameters.AddWithValue("@idRequi", idRequi)
            Dim Dr_Ver As SqlClient.SqlDataReader
            Dr_Ver = cmd_Ver.ExecuteReader
            ' Only the first joined row is used. FECHA_REVISION may be null, and in that case
            ' DfechaRevi keeps its earlier value.
            If Dr_Ver.Read Then
                DfechaSolicita = CDate(Dr_Ver.Item(0))
                usuarioRequi = Dr_Ver.Item(2)
                If Not IsDBNull(Dr_Ver.Item(4)) Then DfechaRevi = CDate(Dr_Ver.Item(4))
            End If
            Dr_Ver.Close()
            Dim Scmd As String
            Dim Sdr As SqlDataReader
            ' This second lookup depends on usuarioRequi from the first one. It fetches the
            ' requester's department, signature file and full name.
            Scmd = "SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario "
            Dim icmd As New SqlClient.SqlCommand(Scmd, conexion)
            icmd.Parameters.AddWithValue("@idUsuario", usuarioRequi)
            Sdr = icmd.ExecuteReader
            If Sdr.Read Then
                Sdepartamento = Sdr.Item(0)
                ' And evaluates both operands, which does no harm here because reading Item has no
                ' side effect. The image path is the FilePath app setting followed directly by the
                ' stored file name, so the setting must end with a separator.
                If Sdr.Item(1) IsNot Nothing And Not IsDBNull(Sdr.Item(1)) Then
                    pctFirmaSolic.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{Sdr.Item(1)}"
                End If
                txtSolicitante.Text = Sdr.Item(2)
                SSolicita = Sdr.Item(2)
            End If
            Sdr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the list selected in dgvListaCompra and needs a current row there. Its detail rows
    ''' are released first: status_partida goes back to 3, id_ListaCompra to '0', and price and
    ''' amount are zeroed, which is the state RevisarDisponibles counts as available. The
    ''' ListaCompra row is deleted afterwards.
    ''' </summary>
    Private Sub Eliminar_Lista()
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
        Dim cmd_dNULL As New SqlClient.SqlCommand("UPDATE requisicion_detalle SET status_partida=3, id_ListaCompra='0', precio_unitario=0, importe=0  WHERE id_listaCompra = @idListaCompra ", conexion)
        cmd_dNULL.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        cmd_dNULL.ExecuteNonQuery()

        Dim cmd_delete As New SqlClient.SqlCommand("delete listaCompra  WHERE id_listaCompra = @idListaCompra ", conexion)
        cmd_delete.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        cmd_delete.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Shows the requisition's authoriser with a signature, and in txtValida the full name of the
    ''' user in usuarioID. The result of Read is not checked. When either query returns no row, Item
    ''' throws, the catch shows the message, and the later fields stay unfilled.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()

        Try
            Dim cmdFA As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdFA.Parameters.AddWithValue("@idRequi", idRequi)
            Dim DrFA As SqlClient.SqlDataReader
            DrFA = cmdFA.ExecuteReader
            DrFA.Read()
            txtAutoriza.Text = DrFA.Item(1)
            ' The signature is loaded only when the stored file name is neither null nor empty.
            ' AndAlso stops at the first test that fails.
            If DrFA.Item(0) IsNot Nothing AndAlso Not IsDBNull(DrFA.Item(0)) AndAlso Not String.IsNullOrEmpty(DrFA.Item(0).ToString()) Then
                pctFirmaAutori.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{DrFA.Item(0)}"
            End If
            DrFA.Close()

            ' The same variable is reused for the second command; the first reader is closed
            ' before this one opens.
            cmdFA = New SqlClient.SqlCommand("SELECT nombre_completo from usuarios where id_usuario=@idUsuario", conexion)
            cmdFA.Parameters.AddWithValue("@idUsuario", usuarioID)
            DrFA = cmdFA.ExecuteReader
            DrFA.Read()
            txtValida.Text = DrFA.Item(0)
            DrFA.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Marks the requisition as complete: status_requi 4, llena_full 1, check_valida true,
    ''' porcentaje 0, with the user in usuarioID recorded as validator. Button2_Click_1 calls it
    ''' before any e-mail is sent.
    ''' </summary>
    Private Sub completar_requisicion()
        Dim DfechaValida As Date
        Dim DMonto_aprobado As Double = 0
        DfechaValida = Date.Now

        Dim cmd_ML As New SqlClient.SqlCommand("select monto_total FROM ListaCompra where id_requisicion= @idRequi", conexion)
        cmd_ML.Parameters.AddWithValue("@idRequi", idRequi)
        Dim Dr_ML As SqlClient.SqlDataReader

        Dr_ML = cmd_ML.ExecuteReader
        ' monto_aprobado is the sum of monto_total over every ListaCompra row of the requisition,
        ' whatever its status, skipping nulls. Lists of 1500.50 and 300 store 1800.50.
        Do While Dr_ML.Read
            If Not IsDBNull(Dr_ML.Item(0)) Then DMonto_aprobado += Dr_ML.Item(0)
        Loop
        Dr_ML.Close()

        ' This update and the dates update below are separate statements. If the second one fails,
        ' the first stays applied and the error goes up to the catch in Button2_Click_1.
        cmd_ML = New SqlClient.SqlCommand("UPDATE REQUISICION SET status_requi=4, llena_full=1, monto_aprobado=@montoAprobado, id_validacion=@idValidacion, check_valida='true', porcentaje=0 WHERE id_requi = @idRequi ", conexion)
        cmd_ML.Parameters.AddWithValue("@montoAprobado", DMonto_aprobado)
        cmd_ML.Parameters.AddWithValue("@idValidacion", usuarioID)
        cmd_ML.Parameters.AddWithValue("@idRequi", idRequi)
        cmd_ML.ExecuteNonQuery()

        ' DfechaValida is sent as a date value, so no text conversion depends on the session's
        ' date format. The same value goes to both fecha_validacion and fecha_revision.
        cmd_ML = New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_validacion=@fechaValida, fecha_revision=@fechaValida WHERE id_requi = @idRequi", conexion)
        cmd_ML.Parameters.AddWithValue("@fechaValida", DfechaValida)
        cmd_ML.Parameters.AddWithValue("@idRequi", idRequi)
        cmd_ML.ExecuteNonQuery()
    End Sub


    '                   Asignacion de proveedor
    '                       -------------------
    Private Sub BuscarProveedor()
        ' Opens the provider search dialog modally. On OK, the provider id is taken from the
        ' shared idProveedor and looked up in the provider table.
        Dim result As DialogResult
        result = frmBuscarProveedor.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Dim cmd_ver As New SqlClient.SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmd_ver.Parameters.AddWithValue("@idProveedor", idProveedor)
            Dim Dr_Ver As SqlClient.SqlDataReader
            Dr_Ver = cmd_ver.ExecuteReader
            Dr_Ver.Read()
            Dr_Ver.Close()

        End If

    End Sub
    ''' <summary>
    ''' Sends the warehouse notice for the requisition by SMTP. The requester in usuarioRequi is the
    ''' sender, and every user whose idTipoUsuario is '4' is a recipient. The body is an HTML table
    ''' with one row per detail item. If sending fails, the user may rebuild a similar table and
    ''' open it as an Outlook draft instead. usuarioRequi must already be set, which
    ''' CARGAR_REQUISICION does during load.
    ''' </summary>
    Private Sub enviar_correo()
        Dim Sdestinatarios As String
        Dim Remitente As String
        Dim Rsolicita As String
        Dim Departamento As String

        Dim Cantidad As Integer = 0
        Dim CantidadProducto As Decimal = 0
        Dim Sproducto As String = ""
        Dim Sproveedor As String = ""
        Dim fechaEntrega As Date
        Dim idLista As Integer = 0
        Dim idProducto As Integer = 0
        Dim tipoUnidad As String = ""
        Dim Idcategoria As Integer = 0

        '*********************************
        'CONSULTAR CORREO DE REQUISICION
        Dim cmd_Correo As New SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        cmd_Correo.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        Dim Dr_Correo As SqlClient.SqlDataReader
        Dr_Correo = cmd_Correo.ExecuteReader()
        If Dr_Correo.Read Then
            Remitente = Dr_Correo.Item(0)
            Rsolicita = Dr_Correo.Item(1)
            Departamento = Dr_Correo.Item(2)
        End If
        Dr_Correo.Close()

        'Crear una lista de arreglos para los destinatarios
        Dim destinatarios As New List(Of String())

        'Consultar los correos de los usuarios
        Dim cmd_CorreoUsuario As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where idTipoUsuario='4' ", conexion)
        Dim Dr_CorreoUsuario As SqlClient.SqlDataReader
        Dr_CorreoUsuario = cmd_CorreoUsuario.ExecuteReader()

        Do While Dr_CorreoUsuario.Read()
            'Crear un arreglo con el correo y el nombre
            Dim destinatario As String() = New String(1) {}
            destinatario(0) = Dr_CorreoUsuario.GetString(0) 'Correo
            destinatario(1) = Dr_CorreoUsuario.GetString(1) 'Nombre

            'Agregar el arreglo a la lista
            destinatarios.Add(destinatario)
        Loop
        Dr_CorreoUsuario.Close() 'Cerrar DataReader

        ' *********************************

        Dim smtp As New SmtpClient()
        Dim mensaje As New MailMessage()

        ' Port 25 with EnableSsl means SmtpClient upgrades the plain connection with STARTTLS. The
        ' password is read from the SMTP_USUARIO app setting.
        With smtp
            .Port = 25
            .Host = "mail.empresa.example"

            .Credentials = New System.Net.NetworkCredential("SMTP_USUARIO", ConfigurationManager.AppSettings("SMTP_USUARIO")) 'propiedades de la autenticacion
            .EnableSsl = True
        End With


        ' The table header and rows are built in a StringBuilder and placed in the body after the
        ' folio, requester and department block.
        Dim stringBuilder As New StringBuilder()
        stringBuilder.AppendLine("<table border='1' cellpadding='5' style='border-collapse: collapse;'>")
        stringBuilder.AppendLine("<tr>")
        stringBuilder.AppendLine("<th style='background-color: #FDA856; color: white;'>Cantidad</th>")
        stringBuilder.AppendLine("<th style='background-color: #FDA856; color: white;'>Producto</th>")
        stringBuilder.AppendLine("<th style='background-color: #FDA856; color: white;'>Proveedor</th>")
        stringBuilder.AppendLine("<th style='background-color: #FDA856; color: white;'>Fecha de entrega</th>")
        stringBuilder.AppendLine("</tr>")

        ' Rows are ordered by id_listaCompra, so items of the same list sit together in the e-mail
        ' table. The fifth column is id_unidad, and it is used below as the unit id.
        Dim cmd_ver As New SqlClient.SqlCommand("select cantidad, prod_nombre, requisicion_detalle.id_proveedor, id_listaCompra, id_unidad from requisicion_detalle inner join productos  on requisicion_detalle.producto=productos.id_producto where id_requi= @idRequi ORDER BY id_listaCompra ASC", conexion)
        cmd_ver.Parameters.AddWithValue("@idRequi", idRequi)
        Dim Dr_Ver As SqlClient.SqlDataReader
        Dr_Ver = cmd_ver.ExecuteReader
        Do While Dr_Ver.Read

            ' These assignments need non-null ids. When a provider, date or unit lookup finds no
            ' row, the value from the previous item is kept.
            idProveedor = Dr_Ver.Item(2)
            idLista = Dr_Ver.Item(3)
            idProducto = Dr_Ver.Item(4)

            Dim cmd_proveedor As New SqlClient.SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmd_proveedor.Parameters.AddWithValue("@idProveedor", idProveedor)
            Dim Dr_proveedor As SqlClient.SqlDataReader
            Dr_proveedor = cmd_proveedor.ExecuteReader
            If Dr_proveedor.Read Then
                Sproveedor = Dr_proveedor.Item(0)
            End If
            Dr_proveedor.Close()

            ' The delivery date comes from the item's list. The assignment converts it to Date and
            ' throws if fecha_entrega is null.
            Dim cmd_fecha As New SqlClient.SqlCommand("select fecha_entrega from ListaCompra where id_listaCompra= @idListaCompra", conexion)
            cmd_fecha.Parameters.AddWithValue("@idListaCompra", idLista)
            Dim Dr_fecha As SqlClient.SqlDataReader
            Dr_fecha = cmd_fecha.ExecuteReader
            If Dr_fecha.Read Then
                fechaEntrega = Dr_fecha.Item(0)
            End If
            Dr_fecha.Close()

            ' idProducto holds id_unidad from the query above, so this reads the unit type of the
            ' item.
            Dim cmd_unidad As New SqlClient.SqlCommand("select unidad_tipo from unidades where id_unidad= @idUnidad", conexion)
            cmd_unidad.Parameters.AddWithValue("@idUnidad", idProducto)
            Dim Dr_unidad As SqlClient.SqlDataReader
            Dr_unidad = cmd_unidad.ExecuteReader
            If Dr_unidad.Read Then
                tipoUnidad = Dr_unidad.Item(0)
            End If
            Dr_unidad.Close()

            ' Aquí obtienes los datos del grupo en tu DataReader y los agregas a la tabla
            stringBuilder.AppendLine("<tr>")
            ' Quantity and unit share one cell, so 5 and PIEZA give '5 PIEZA'.
            stringBuilder.AppendLine("<td>" & Dr_Ver(0) & " " & tipoUnidad & "</td>")
            stringBuilder.AppendLine("<td>" & Dr_Ver(1) & "</td>")
            stringBuilder.AppendLine("<td>" & Sproveedor & "</td>")
            ' Concatenating a Date writes it as the current culture's date and time text.
            stringBuilder.AppendLine("<td>" & fechaEntrega & "</td>")
            stringBuilder.AppendLine("</tr>")
        Loop

        Dr_Ver.Close()

        ' Concluye la tabla
        stringBuilder.AppendLine("</table>")

        ' Crear el mensaje de correo
        mensaje.From = New MailAddress(Remitente)
        ' Adds each recipient's address. If(x, "") turns a Nothing address into an empty string.
        For Each destinatario As String() In destinatarios
            Sdestinatarios = If(destinatario(0), "") ' Acceder al elemento del arreglo

            mensaje.To.Add(Sdestinatarios)
        Next

        With mensaje

            .Subject = "Nuevo pedido para la requisición: #" & idRequi

            .Body = "<h1><font color=" & Chr(34) & "#FDA856" & Chr(34) & ">Saludos</font></h1><h3><font color=" & Chr(34) & "#1C658C" & Chr(34) & ">Estimado equipo de almacén, les informo que hay un <font color=" & Chr(34) & "#357C3C" & Chr(34) & ">Nuevo Pedido</font> una nueva requisición de materiales, con los siguientes datos:</h3><font color=" & Chr(34) & "#666666" & Chr(34) & "><b>Folio:</b> " & idRequi & "</font><br>" & "<font color=" & Chr(34) & "#666666" & Chr(34) & "><b>Solicita:</b><br>" & Rsolicita & "</font><br>" & "<font color=" & Chr(34) & "#666666" & Chr(34) & "><b>Departamento:</b><br>" & Departamento & "</font><br><br>" & "<h3><b>Lista de productos que han sido solicitados</b></h3>" + stringBuilder.ToString() + "<br><font color=" & Chr(34) & "#1C658C" & Chr(34) & ">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b>"
            .IsBodyHtml = True
            .Priority = MailPriority.Normal

        End With

        ' Only the send is guarded, so a send failure offers the fallback instead of raising. The
        ' success box appears only after Send returns.
        Try

            smtp.Send(mensaje)
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)

        Catch ex As Exception

            ' MsgBox returns vbYes when the user accepts; any other answer ends the method without
            ' mail.
            Dim p As Integer = MsgBox("¿No fue posible enviar a correo, Deseas Enviarlo manual", MsgBoxStyle.YesNo)
            If p = vbYes Then
                ' Late-bound Outlook automation: CreateItem(0) makes a mail item. The draft is
                ' shown with Display, not sent, so the user reviews and sends it.
                Dim Email As Object = CreateObject("Outlook.Application", "")
                Dim Mail As Object = Email.CreateItem(0)
                Dim Para As String
                Dim Mensaje4 As String

                Mensaje4 = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                    "<tr style='background-color: #eee;'>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>PRODUCTO</th>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>PROVEEDOR</th>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>FECHA DE ENTREGA</th>" &
                    "</tr>"

                ' The fallback table comes from its own query. Here producto is the product id,
                ' and name and unit are looked up per row from productos joined to unidades.
                Dim cmd_VerCuerpoCompra As New SqlClient.SqlCommand("select cantidad, producto, id_proveedor, id_listaCompra from requisicion_detalle where id_requi= @idRequi ", conexion)
                cmd_VerCuerpoCompra.Parameters.AddWithValue("@idRequi", idRequi)
                Dim DrVerCuerpoCompra As SqlClient.SqlDataReader

                DrVerCuerpoCompra = cmd_VerCuerpoCompra.ExecuteReader
                Do While DrVerCuerpoCompra.Read
                    CantidadProducto = DrVerCuerpoCompra.Item(0)
                    idProducto = DrVerCuerpoCompra.Item(1)
                    idProveedor = DrVerCuerpoCompra.Item(2)
                    IId_ListaCompra = DrVerCuerpoCompra.Item(3)

                    Dim cmd_BuscarA As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                    cmd_BuscarA.Parameters.AddWithValue("@idProducto", idProducto)
                    Dim Dr_BuscarA As SqlClient.SqlDataReader

                    Dr_BuscarA = cmd_BuscarA.ExecuteReader
                    If Dr_BuscarA.Read Then
                        Sproducto = Dr_BuscarA.Item(0)
                        tipoUnidad = Dr_BuscarA.Item(1)
                    End If
                    Dr_BuscarA.Close()

                    Dim cmd_VerFecha As New SqlClient.SqlCommand("Select fecha_entrega from ListaCompra where id_listaCompra =@idListaCompra", conexion)
                    cmd_VerFecha.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                    Dim Dr_VerFecha As SqlClient.SqlDataReader
                    Dr_VerFecha = cmd_VerFecha.ExecuteReader
                    If Dr_VerFecha.Read Then
                        fechaEntrega = Dr_VerFecha.Item(0)
                    End If
                    Dr_VerFecha.Close()

                    Dim cmd_Proveedor3 As New SqlClient.SqlCommand("Select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID =@idProveedor", conexion)
                    cmd_Proveedor3.Parameters.AddWithValue("@idProveedor", idProveedor)
                    Dim Dr_Proveedor3 As SqlClient.SqlDataReader
                    Dr_Proveedor3 = cmd_Proveedor3.ExecuteReader
                    If Dr_Proveedor3.Read Then
                        Sproveedor = Dr_Proveedor3.Item(0)
                    End If
                    Dr_Proveedor3.Close()

                    ' Agregar una nueva fila a la tabla con los datos
                    Mensaje4 += "<tr style='border: 1px solid #ccc;'>" &
                        "<td style='border: 1px solid #ccc; padding: 5px;'>" & CantidadProducto & " " & tipoUnidad & "</td>" &
                        "<td style='border: 1px solid #ccc; padding: 5px;'>" & Sproducto & "</td>" &
                        "<td style='border: 1px solid #ccc; padding: 5px;'>" & Sproveedor & "</td>" &
                        "<td style='border: 1px solid #ccc; padding: 5px;'>" & fechaEntrega & "</td>" &
                        "</tr>"
                Loop

                DrVerCuerpoCompra.Close()

                ' Concluye la tabla
                Mensaje4 += "</table>"

                With Mail
                    ' Para is not assigned in this block, so the draft opens with no recipient for
                    ' the user to fill in.
                    .To = Para
                    .Subject = "Nuevo pedido para la requisición: #" & idRequi
                    .HTMLBody = "<h1>  <font color= " & Chr(34) & "#FDA856" & Chr(34) & "> Saludos </font> </h1><h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> </h3><h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> Estimado equipo de almacén, les informo que hay un <font color=" & Chr(34) & "#357C3C" & Chr(34) & ">Nuevo Pedido</font> en transito de una requisición de materiales, con los siguientes datos: </h3>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b>  Folio: </b>" & idRequi & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b>  Solicita: </b>" & Rsolicita & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b> Departamento: </b>" & Departamento & "</font><h3><b> Lista de productos que se solicita cotización </b></h3>" + Mensaje4

                    .Display()
                End With

                ' Clearing the references lets the COM wrappers be released.
                Mail = Nothing
                Email = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a PDF and uploads it under a generated name through FTP_Helper.
    ''' Cancelling, or picking a file with another extension, shows a message and uploads nothing.
    ''' </summary>
    Private Sub buscarArchivo()
        ' Configurar el diálogo
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"
        Dim Sextension As String
        ' Mostrar el diálogo y probar el resultado
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then
            ' The name joins the day as ddMMyy, the requisition, the user and the current
            ' millisecond with underscores. Requisition 15, user 7 and millisecond 342 give the
            ' day's six digits followed by _15_7_342.pdf.
            Dim StextoFecha As String = Format(Date.Today, "ddMMyy")
            Sextension = System.IO.Path.GetExtension(OpenFileDialog1.FileName)
            ' The comparison ignores case, so .pdf and .PDF both pass.
            If String.Equals(Sextension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ' Millisecond is between 0 and 999, so And Integer.MaxValue leaves it unchanged.
                ' Two uploads on the same day for the same requisition and user in the same
                ' millisecond get the same name.
                Dim Nrandom As Integer = DateTime.Now.Millisecond And Integer.MaxValue
                SnombreFinal = StextoFecha & "_" & idRequi & "_" & usuarioID & "_" & Nrandom & ".pdf"
                SRutaFinal = "\" & SnombreFinal
                Dim RutaFotos = ConfigurationManager.AppSettings("FilePath")
                Try
                    Dim con As New FTP_Helper
                    ' The remote target is the FTPHost app setting followed by the
                    ' backslash-prefixed name. An upload error only shows a message, and
                    ' SRutaFinal and SnombreFinal already hold the new name by then.
                    con.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & SRutaFinal)

                Catch ex As Exception
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor d eintentarlo mas tarde.")
                End Try
            Else
                MsgBox("Formato de archivo incorrecto")
            End If

        Else
            ' Se hizo clic en CANCELAR o en la 'X' de la esquina superior derecha
            MsgBox("No seleccionaste nada")
        End If


    End Sub

    ''' <summary>
    ''' Fills DgvDetalle with the items of the list in IId_ListaCompra and puts their summed importe
    ''' in lblTotal, rounded to whole units: 1234.6 shows '$ 1,235'.
    ''' </summary>
    Private Sub cargar_ListaDetalleCompra()
        formato_DgvDetalle()
        Dim Cantidad As Decimal = 0
        Dim Producto As Integer = 0
        Dim Precio As Double = 0
        Dim importe As Double = 0
        Dim suma As Double = 0
        Dim fotoProducto As String = ""
        Dim nombreProducto As String = ""
        Dim tipoUnidad As String = ""
        Dim RutaProductos As String
        Dim idPartida As Integer = 0

        Dim cmd_VerCompra As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, importe from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
        cmd_VerCompra.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        Dim DrVerCompra As SqlClient.SqlDataReader

        DrVerCompra = cmd_VerCompra.ExecuteReader
        Do While DrVerCompra.Read
            idPartida = DrVerCompra.Item(0)
            Cantidad = DrVerCompra.Item(1)
            Producto = DrVerCompra.Item(2)
            Precio = DrVerCompra.Item(3)
            importe = DrVerCompra.Item(4)

            Dim cmd_AgregarA As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            cmd_AgregarA.Parameters.AddWithValue("@idProducto", Producto)
            Dim Dr_AgregarA As SqlClient.SqlDataReader

            Dr_AgregarA = cmd_AgregarA.ExecuteReader
            ' The result of Read is not checked. An item whose product or unit row is missing
            ' makes Item throw, with DrVerCompra still open.
            Dr_AgregarA.Read()
            nombreProducto = Dr_AgregarA.Item(0)
            tipoUnidad = Dr_AgregarA.Item(1)
            fotoProducto = ConfigurationManager.AppSettings("FilePath") & Dr_AgregarA.Item(2)
            DgvDetalle.Rows.Add(idPartida, Cantidad, nombreProducto, tipoUnidad, fotoProducto, Precio, importe)

            Dr_AgregarA.Close()
            suma = suma + importe
        Loop
        DrVerCompra.Close()
        lblTotal.Text = "$ " & Format(suma, "###,###,###")


    End Sub

    Private Sub frmCrearListasCompra_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub
    ''' <summary>
    ''' Counts the requisition's detail items not yet placed in a list, where id_ListaCompra is '0',
    ''' the value Eliminar_Lista restores. If any exist, the create-list link is enabled with the
    ''' count in its text and btnEnviar is disabled. If none exist, only sending is enabled. For
    ''' example, 3 free items show 'Crear Lista(3)'.
    ''' </summary>
    Private Sub RevisarDisponibles()
        Try
            Dim cantidadDisponibles As Integer

            ' COUNT without GROUP BY always returns one row, so ExecuteScalar never gives Nothing
            ' here and CInt is enough.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(id_detalle) FROM requisicion_detalle WHERE id_requi = @idRequi AND id_ListaCompra = '0'", conexion)
                cmd.Parameters.AddWithValue("@idRequi", idRequi)
                cantidadDisponibles = CInt(cmd.ExecuteScalar())
            End Using

            If cantidadDisponibles > 0 Then
                LinkLabel1.Enabled = True
                btnEnviar.Enabled = False
                LinkLabel1.Text = $"Crear Lista({cantidadDisponibles})"
            Else
                LinkLabel1.Enabled = False
                btnEnviar.Enabled = True
                LinkLabel1.Text = $"Crear Lista(0)"

            End If
        Catch ex As Exception
            MessageBox.Show($"Error al ejecutar la consulta: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Load order matters. Both grids get their columns before any rows are added.
    ''' CARGAR_REQUISICION sets usuarioRequi, Sdepartamento and SSolicita, which the later e-mails
    ''' use. RevisarDisponibles runs last to set the link and button states.
    ''' </summary>
    Private Sub frmRequiSolicitadasv_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        btnEnviar.Visible = False
        lblFolio.Text = idRequi
        IId_ListaCompra = 0
        lblTotal.Text = "$ 0"
        formato_DgvDetalle()
        formato_DgvListaCompra()
        CARGAR_REQUISICION()
        obtener_FirmaAutorizante()
        cargar_ListaCompra()
        RevisarDisponibles()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Setting DialogResult on a modal form closes it, and frmCrearListasCompra_FormClosing
        ' then overwrites the value with OK.
        DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Sends the requisition. It needs at least one list row in the grid and no ListaCompra of the
    ''' requisition with monto_total equal to 0, and then asks for confirmation.
    ''' completar_requisicion writes to the database first, so the requisition is complete even if
    ''' the e-mail fails; enviar_correo handles its own send errors. If a check or update throws,
    ''' the catch shows it and the form stays open.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles btnEnviar.Click

        ' RowCount counts the rows cargar_ListaCompra last loaded, not the lists in the database.
        If dgvListaCompra.RowCount > 0 Then


            Try
                Dim countListaCompra As Integer
                ' A null monto_total does not match '= 0', so only lists priced at exactly zero
                ' block sending.
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(id_ListaCompra) FROM ListaCompra WHERE id_requisicion = @idRequi AND monto_total = 0", conexion)
                    cmd.Parameters.AddWithValue("@idRequi", idRequi)
                    countListaCompra = CInt(cmd.ExecuteScalar())
                End Using
                If countListaCompra > 0 Then
                    MsgBox("Faltan por asignar montos a las listas de compras")
                    Exit Sub
                End If

                Dim Smensaje = MsgBox("¿Desea enviar requisición?", vbOKCancel, "Requisiciones")
                If Smensaje = vbOK Then
                    completar_requisicion()
                    ' DialogResult is set before the e-mail so the form reports OK. Me.Close runs
                    ' once enviar_correo returns.
                    DialogResult = DialogResult.OK
                    enviar_correo()
                    Me.Close()
                End If
            Catch ex As Exception
                MsgBox($"Error al ejecutar la consulta: {ex.Message}", vbCritical, "Error")
            End Try

        Else
            MsgBox("Revisar Listas")

        End If

    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button8_Click_1(sender As Object, e As EventArgs)
        BuscarProveedor()
    End Sub

    Private Sub txtProveedor_MouseClick(sender As Object, e As MouseEventArgs)
        BuscarProveedor()
    End Sub

    Private Sub txtMonto_KeyPress1(sender As Object, e As KeyPressEventArgs)
        ' Marks the key as handled, which blocks it, unless it is numeric or a control key such as
        ' Backspace.
        e.Handled = Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar)
    End Sub

    Private Sub txtMonto_TextChanged_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs)
        enviar_correo()
    End Sub

    Private Sub Button3_Click_2(sender As Object, e As EventArgs)
        ' Shows the same millisecond value that buscarArchivo puts into upload names.
        Dim Nrandom As Integer = DateTime.Now.Millisecond And Integer.MaxValue
        MsgBox(Nrandom)
    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Button3_Click_3(sender As Object, e As EventArgs)
        buscarArchivo()

    End Sub

    Private Sub txtTipoArchivo_MouseClick(sender As Object, e As MouseEventArgs)

        buscarArchivo()
    End Sub

    Private Sub txtTipoArchivo_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtMonto_TextChanged_2(sender As Object, e As EventArgs)

    End Sub

    Private Sub dtpEntregaEstimada_ValueChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgvDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Button3_Click_5(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Any click on a list row reloads DgvDetalle with that list's items and prices. A click in
    ''' column 7 then drafts a quote-request e-mail in Outlook. A click in column 8 opens
    ''' frmLlenarListaCompra to price the list and reloads the grids on OK. No Try surrounds this
    ''' handler, so query errors are not caught here.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        formato_DgvDetalle()
        Dim Cantidad As Decimal = 0
        Dim Producto As Integer = 0
        Dim Precio As Double = 0
        Dim importe As Double = 0
        Dim suma As Double = 0
        Dim fotoProducto As String = ""
        Dim nombreProducto As String = ""
        Dim tipoUnidad As String = ""
        Dim RutaProductos As String
        Dim ID_SEGMENTO_NEGOCIO As Integer = 0
        Dim AGREGAR_UN As Boolean
        Dim DESCRIPCION As String = ""
        Dim idCategoria As Integer = 0
        Dim DfechaSol As Date?
        Dim unidadNegocio As String = ""

        ' DfechaSol and DESCRIPCION keep the last non-null requested date and Eco found in the
        ' first loop. Below, they decide whether the date and ECONÓMICO columns appear in the
        ' e-mail table.
        DfechaSol = Nothing

        ' Without a current row there is no list to show, so the handler stops.
        If dgvListaCompra.CurrentRow Is Nothing Then Exit Sub
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
        Dim idPartida As Integer

        ' The LEFT JOIN keeps items that have no Eco. FechaEntregaSolicitada and Eco may be null,
        ' so both are tested before use.
        Dim cmd_VerCompra As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, id_segmentoNegocio, FechaEntregaSolicitada, E.Eco from requisicion_detalle R LEFT JOIN BD_TRM.dbo.TRM_Eco E ON E.idEco = R.IdEco where id_listaCompra= @idListaCompra ", conexion)
        cmd_VerCompra.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        Dim DrVerCompra As SqlClient.SqlDataReader

        DrVerCompra = cmd_VerCompra.ExecuteReader
        Do While DrVerCompra.Read
            idPartida = DrVerCompra.Item(0)
            Cantidad = DrVerCompra.Item(1)
            Producto = DrVerCompra.Item(2)
            Precio = DrVerCompra.Item(3)
            ' ID_SEGMENTO_NEGOCIO ends as the value of the last item read. It is used below as a
            ' department id to find the business unit name.
            ID_SEGMENTO_NEGOCIO = DrVerCompra.Item(4)
            If DrVerCompra.Item(5) IsNot Nothing And Not IsDBNull(DrVerCompra.Item(5)) Then
                DfechaSol = DrVerCompra.Item(5)
            End If
            If DrVerCompra.Item(6) IsNot Nothing And Not IsDBNull(DrVerCompra.Item(6)) Then
                DESCRIPCION = DrVerCompra.Item(6)
            End If
            Dim cmd_AgregarA As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto, id_categoriaProducto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            cmd_AgregarA.Parameters.AddWithValue("@idProducto", Producto)
            Dim Dr_AgregarA As SqlClient.SqlDataReader

            Dr_AgregarA = cmd_AgregarA.ExecuteReader
            If Dr_AgregarA.Read Then
                nombreProducto = Dr_AgregarA.Item(0)
                tipoUnidad = Dr_AgregarA.Item(1)
                idCategoria = Dr_AgregarA.Item(3)

                ' AGREGAR_UN becomes True once any item is in category 28, because assigning the
                ' integer 28 to a Boolean converts it to True. Later it switches the subject to
                ' the order-based folio.
                If AGREGAR_UN = False And idCategoria = 28 Then AGREGAR_UN = Dr_AgregarA.Item(3)
                fotoProducto = ConfigurationManager.AppSettings("FilePath") & Dr_AgregarA.Item(2)
                ' Price is formatted like the list amounts, so 85.5 shows '$85.5'.
                DgvDetalle.Rows.Add(idPartida, Cantidad, nombreProducto, tipoUnidad, fotoProducto, Format(Precio, "$###,###,###.##"))
            End If
            Dr_AgregarA.Close()
        Loop
        DrVerCompra.Close()

        ' Buscar el nombre de la unidad de negocio
        cmd_VerCompra = New SqlClient.SqlCommand("SELECT  UN.nombre_unidadNegocio
        FROM Departamento D
        LEFT JOIN UnidadNegocio UN ON UN.id_unidadNegocio = D.id_UnidadNegocio
        WHERE id_departamento = @idDepartamento", conexion)
        cmd_VerCompra.Parameters.AddWithValue("@idDepartamento", ID_SEGMENTO_NEGOCIO)
        DrVerCompra = cmd_VerCompra.ExecuteReader

        If DrVerCompra.Read() Then
            unidadNegocio = DrVerCompra("nombre_unidadNegocio").ToString()
        End If
        DrVerCompra.Close()


        ' Column 7 is the Solicitar Cotizacion button (GB), and column 8 below is Asignar
        ' Cotizacion (GB1). CurrentCell is the clicked cell at this point.
        If dgvListaCompra.CurrentCell.ColumnIndex = 7 Then

            dgvListaCompra.BeginEdit(True)
            If dgvListaCompra.RowCount < 1 Then
                MsgBox("NO HAY LISTAS POR ENVIAR")
            Else

                Dim Scampo_SIN As String = ""
                ' The department shown in the e-mail is the requester's, set by
                ' CARGAR_REQUISICION.
                Dim Scampo_CON As String = Sdepartamento
                Dim SNumero_Serie As String = ""

                Dim unidadNegocioOC As String
                Dim dbManager As New DbManager

                ' Obtener un DataTable con los datos
                Dim dataTable As DataTable = dbManager.GetOrdenCompra(IId_ListaCompra)
                ' Rows(0) needs GetOrdenCompra to return at least one row for the list. Its UNIDAD
                ' DE NEGOCIO, FOLIO / OC2 and FOLIO / REQUI columns feed the subject and the
                ' folio.
                unidadNegocioOC = dataTable.Rows(0)("UNIDAD DE NEGOCIO").ToString()

                Dim numero As String

                Dim A_numero As String


                A_numero = dataTable.Rows(0)("FOLIO / OC2").ToString()
                numero = dataTable.Rows(0)("FOLIO / REQUI").ToString()
                ' The Outlook draft is created only after a click on the Solicitar button, and
                ' nothing is sent automatically.
                Dim Email As Object = CreateObject("Outlook.Application", "")
                Dim Mail As Object = Email.CreateItem(0)
                Dim Para As String = ""

                Dim Asunto As String = ""
                Dim Mensaje As String = ""
                Dim Mensaje4 As String
                Dim Paso As Integer = 0

                Mensaje4 = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                    "<tr style='background-color: #eee;'>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>UNIDAD DE MEDIDA</th>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL SOLICITADO</th>" &
                    "<th style='border: 1px solid #ccc; padding: 5px;'>CARACTERISTICAS</th>"
                ' BfechaSol is fixed from the first loop, before the second loop resets DfechaSol
                ' for each item. So once any item had a date, every row gets the date column, with
                ' an empty cell for items without one.
                Dim BfechaSol As Boolean = DfechaSol IsNot Nothing
                If DfechaSol IsNot Nothing Then
                    Mensaje4 += " <th style='border: 1px solid #ccc; padding: 5px;'>FECHA SOLICITADA DE ENTREGA</th>"
                End If
                ' For a String, <> Nothing compares with the empty string, so the ECONÓMICO header
                ' appears when some item had a non-empty Eco.
                If DESCRIPCION <> Nothing Then
                    Mensaje4 += "<th style='border: 1px solid #ccc; padding: 5px;'>ECONÓMICO</th>"
                End If

                Mensaje4 += "</tr>"

                ' The list id is read again from the current row. It matches the one read at the
                ' top of the handler.
                IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
                Dim cmd_VerCuerpoCompra As New SqlClient.SqlCommand("select cantidad, producto, FechaEntregaSolicitada, E.Eco from requisicion_detalle R LEFT JOIN BD_TRM.dbo.TRM_Eco E ON E.idEco = R.IdEco where id_listaCompra= @idListaCompra ", conexion)
                cmd_VerCuerpoCompra.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                Dim DrVerCuerpoCompra As SqlClient.SqlDataReader
                DrVerCuerpoCompra = cmd_VerCuerpoCompra.ExecuteReader
                Do While DrVerCuerpoCompra.Read
                    Cantidad = DrVerCuerpoCompra.Item(0)
                    Producto = DrVerCuerpoCompra.Item(1)
                    ' Each row gets its own date or Nothing. DESCRIPCION, by contrast, is only
                    ' replaced when the value is non-null.
                    If Not IsDBNull(DrVerCuerpoCompra.Item(2)) Then DfechaSol = Convert.ToDateTime(DrVerCuerpoCompra.Item(2)) Else DfechaSol = Nothing
                    If Not IsDBNull(DrVerCuerpoCompra.Item(3)) Then DESCRIPCION = DrVerCuerpoCompra.Item(3)

                    Dim cmd_BuscarA As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion, prod_modelo from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                    cmd_BuscarA.Parameters.AddWithValue("@idProducto", Producto)
                    Dim Dr_BuscarA As SqlClient.SqlDataReader
                    Dr_BuscarA = cmd_BuscarA.ExecuteReader

                    If Dr_BuscarA.Read Then
                        nombreProducto = Dr_BuscarA.Item(0)
                        tipoUnidad = Dr_BuscarA.Item(1)
                        ' A missing description prints NA and a missing model prints nothing. So
                        ' the CARACTERISTICAS cell reads ' / NA' when both are missing.
                        If IsDBNull(Dr_BuscarA.Item(2)) = True Then
                            Scampo_SIN = "NA"
                        Else
                            Scampo_SIN = Dr_BuscarA.Item(2)
                        End If
                        If IsDBNull(Dr_BuscarA.Item(3)) = True Then
                            SNumero_Serie = ""
                        Else
                            SNumero_Serie = Dr_BuscarA.Item(3)
                        End If
                        ' Agregar una nueva fila a la tabla con los datos
                        Mensaje4 += "<tr style='border: 1px solid #ccc;'>" &
                                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & Cantidad & "</td>" &
                                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & tipoUnidad & "</td>" &
                                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & nombreProducto & "</td>" &
                                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & SNumero_Serie & " / " & Scampo_SIN & "</td>"

                        If BfechaSol Then
                            Mensaje4 += " <td style='border: 1px solid #ccc; padding: 5px;'>" & If(DfechaSol Is Nothing, "", DfechaSol.Value.ToString("dd-MM-yyyy")) & "</td>"
                        End If

                        ' The Eco cell is added only for rows whose own Eco is not null.
                        If DrVerCuerpoCompra.IsDBNull(3) = False Then
                            Mensaje4 += "<td style='border: 1px solid #ccc; padding: 5px;'>" & DESCRIPCION & "</td>"
                        End If

                        Mensaje4 += "</tr>"
                    End If
                    Dr_BuscarA.Close()
                Loop
                DrVerCuerpoCompra.Close()

                Mensaje4 += "</table>"
                ' The default subject uses the business unit found above and the requisition
                ' folio: unit X and folio 120 give 'COTIZACIÓN X - FOLIO  120', with two spaces.
                ' With AGREGAR_UN it becomes the order's unit and folio joined by an underscore,
                ' and the folio in the body follows the same choice.
                Dim asuntoCotizacion As String = $"COTIZACIÓN {unidadNegocio} - FOLIO  {numero}"
                Dim A_numero1 As String = numero

                If AGREGAR_UN = True Then
                    asuntoCotizacion = $"COTIZACIÓN {unidadNegocioOC}_{A_numero}"
                    A_numero1 = A_numero
                End If

                With Mail
                    ' To is set to an empty string, so the user picks the supplier in the draft
                    ' before sending.
                    .To = Para
                    .Subject = asuntoCotizacion

                    .HTMLBody = "<h1>  <font color= " & Chr(34) & "#FDA856" & Chr(34) & ">Estimado proveedor,  </font> </h1><h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> </h3><h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> Se ha <font color= " & Chr(34) & "#357C3C" & Chr(34) & "> emitido </font> una requisición de materiales, con los siguientes datos: </h3>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b>  Folio: </b>" & A_numero1 & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b> Departamento: </b>" & Scampo_CON & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b> Unidad negocio: </b> <font color= " & Chr(34) & "#f00505" & Chr(34) & ">" & unidadNegocio & "</font></font><h3><b> Lista de productos que se solicita cotización </b></h3>" + Mensaje4
                    .Display()
                End With

                Mail = Nothing
                Email = Nothing

            End If


        ElseIf dgvListaCompra.CurrentCell.ColumnIndex = 8 Then

            If dgvListaCompra.RowCount < 1 Then
                MsgBox("NO HAY LISTAS PARA ASIGNARLES COTIZACION")
            Else

                Dim result As DialogResult
                ' frmLlenarListaCompra is the default form instance, and IId_ListaCompra already
                ' holds the clicked list.
                result = frmLlenarListaCompra.ShowDialog()
                frmLlenarListaCompra.Dispose() ' a fresh form next time (under Mono it must not dispose itself while shown)
                If result = vbOK Then
                    formato_DgvListaCompra()
                    formato_DgvDetalle()
                    cargar_ListaCompra()
                End If

            End If
        End If

    End Sub

    Private Sub dgvListaCompra_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick

    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens the pricing dialog for that row's list, like the column 8
    ''' button, and reloads on OK. CellClick also runs for the clicks of the double-click, so on a
    ''' button column that column's action runs as well.
    ''' </summary>
    Private Sub dgvListaCompra_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellDoubleClick

        If dgvListaCompra.CurrentRow Is Nothing Then Exit Sub
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value

        Dim result As DialogResult
        result = frmLlenarListaCompra.ShowDialog()
        frmLlenarListaCompra.Dispose() ' a fresh form next time (under Mono it must not dispose itself while shown)

        If result = vbOK Then
            formato_DgvListaCompra()
            formato_DgvDetalle()
            cargar_ListaCompra()
        End If

    End Sub

    Private Sub dgvListaCompra_DoubleClick(sender As Object, e As EventArgs) Handles dgvListaCompra.DoubleClick
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens frmListaProductos with IOpcListaCompras set to 1; LinkLabel2 uses 2 and LinkLabel3
    ''' uses 3. On OK, both grids are rebuilt and refilled and the free-item count is refreshed.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        IOpcListaCompras = 1

        Dim result As DialogResult
        result = frmListaProductos.ShowDialog()
        If result = vbOK Then
            formato_DgvDetalle()
            formato_DgvListaCompra()
            cargar_ListaCompra()
            RevisarDisponibles()
        End If

    End Sub

    ''' <summary>
    ''' Modifies the selected list. IId_ListaCompra is taken from the current row only after the
    ''' RowCount check. RevisarDisponibles runs on every path, including cancel and the no-lists
    ''' message.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        IId_ListaCompra = 0
        If dgvListaCompra.RowCount < 1 Then
            MsgBox("NO HAY LISTAS PARA MODIFICAR")
        Else

            IOpcListaCompras = 2
            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
            Dim SMensaje As Integer = MsgBox("¿Desea modificar lista seleccionada?", vbOKCancel, "Requisiciones")
            If SMensaje = vbOK Then
                Dim result As DialogResult
                result = frmListaProductos.ShowDialog()
                If result = vbOK Then
                    formato_DgvListaCompra()
                    formato_DgvDetalle()
                    cargar_ListaCompra()
                End If
            End If

        End If
        RevisarDisponibles()

    End Sub

    ''' <summary>
    ''' Deletes the selected list after confirmation. Eliminar_Lista reads the row id itself, and
    ''' the reload followed by RevisarDisponibles shows the released items as available again.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        IId_ListaCompra = 0
        If dgvListaCompra.RowCount < 1 Then
            MsgBox("NO HAY LISTAS PARA ELIMINAR")
        Else
            IOpcListaCompras = 3
            Dim SMensaje As Integer = MsgBox("¿Desea eliminar lista seleccionada?", vbOKCancel, "Requisiciones")
            If SMensaje = vbOK Then
                Eliminar_Lista()
                formato_DgvListaCompra()
                formato_DgvDetalle()
                cargar_ListaCompra()
                RevisarDisponibles()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Opens the same pricing dialog as column 8. IId_ListaCompra is not set here, so the dialog
    ''' sees whatever list id the last load or click left.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If dgvListaCompra.RowCount < 1 Then
            MsgBox("NO HAY LISTAS PARA ASIGNARLES COTIZACION")
        Else

            Dim result As DialogResult
            result = frmLlenarListaCompra.ShowDialog()
            frmLlenarListaCompra.Dispose() ' a fresh form next time (under Mono it must not dispose itself while shown)
            If result = vbOK Then
                formato_DgvListaCompra()
                formato_DgvDetalle()
                cargar_ListaCompra()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds a quote-request draft for the selected list without the date, Eco or business-unit
    ''' parts. The table has four columns: quantity, material, description and unit. Folio,
    ''' requester and department come from idRequi, SSolicita and Sdepartamento.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        If dgvListaCompra.RowCount < 1 Then
            MsgBox("NO HAY LISTAS POR ENVIAR")

        Else
            Dim Email As Object = CreateObject("Outlook.Application", "")
            Dim Mail As Object = Email.CreateItem(0)
            Dim Para As String = ""

            Dim Asunto As String = ""
            Dim Mensaje As String = ""
            Dim Mensaje4 As String
            Dim Paso As Integer = 0
            Dim Cantidad As Decimal = 0
            Dim Producto As Integer = 0
            Dim nombreProducto As String = ""
            Dim tipoUnidad As String = ""
            Dim Scampo_SIN As String = ""
            Mensaje4 = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                "<tr style='background-color: #eee;'>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL SOLICITADO</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>CARACTERISTICAS</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>UNIDAD DE MEDIDA</th>" &
                "</tr>"

            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
            Dim cmd_VerCuerpoCompra As New SqlClient.SqlCommand("select cantidad, producto from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
            cmd_VerCuerpoCompra.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            Dim DrVerCuerpoCompra As SqlClient.SqlDataReader
            DrVerCuerpoCompra = cmd_VerCuerpoCompra.ExecuteReader
            Do While DrVerCuerpoCompra.Read
                Cantidad = DrVerCuerpoCompra.Item(0)
                Producto = DrVerCuerpoCompra.Item(1)

                Dim cmd_BuscarA As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                cmd_BuscarA.Parameters.AddWithValue("@idProducto", Producto)
                Dim Dr_BuscarA As SqlClient.SqlDataReader
                Dr_BuscarA = cmd_BuscarA.ExecuteReader
                ' The result of Read is not checked, so an item whose product has no unit row
                ' makes Item throw.
                Dr_BuscarA.Read()
                nombreProducto = Dr_BuscarA.Item(0)
                tipoUnidad = Dr_BuscarA.Item(1)
                If IsDBNull(Dr_BuscarA.Item(2)) = True Then
                    Scampo_SIN = "NA"
                Else
                    Scampo_SIN = Dr_BuscarA.Item(2)
                End If

                ' Agregar una nueva fila a la tabla con los datos
                Mensaje4 += "<tr style='border: 1px solid #ccc;'>" &
                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & Cantidad & "</td>" &
                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & nombreProducto & "</td>" &
                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & Scampo_SIN & "</td>" &
                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & tipoUnidad & "</td>" &
                            "</tr>"
                Dr_BuscarA.Close()
            Loop

            DrVerCuerpoCompra.Close()
            ' Concluye la tabla
            Mensaje4 += "</table>"

            With Mail
                .To = Para
                ' The subject uses the requisition id as the folio.
                .Subject = "COTIZACION RENVEMEX - FOLIO " & idRequi
                .HTMLBody = "<h1>  <font color= " & Chr(34) & "#FDA856" & Chr(34) & ">Estimado proveedor,  </font> </h1><h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> </h3><h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> Se ha <font color= " & Chr(34) & "#357C3C" & Chr(34) & "> emitido </font> una requisición de materiales, con los siguientes datos: </h3>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b>  Folio: </b>" & idRequi & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b>  Solicita: </b>" & SSolicita & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b> Departamento: </b>" & Sdepartamento & "</font><h3><b> Lista de productos que se solicita cotización </b></h3>" + Mensaje4
                .Display()
            End With

            Mail = Nothing
            Email = Nothing
        End If
    End Sub

    Private Sub lblTotal_Click(sender As Object, e As EventArgs) Handles lblTotal.Click

    End Sub

    ''' <summary>
    ''' Every close ends with DialogResult OK, even after Button1 set Cancel, so the caller of
    ''' ShowDialog always sees OK.
    ''' </summary>
    Private Sub frmCrearListasCompra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DialogResult = DialogResult.OK
    End Sub
End Class
