' Code-behind for the new-requisition form, covering how a requisition is finished and saved, how
' its notification email is sent, and how the business-unit, department, priority and product
' combo boxes are loaded. The load handler first opens a requisition and gets its folio, then
' fills the combos in a fixed order. The add-item button validates and appends detail lines to the
' grid. The save routine writes the header, the details and the date rows under the folio shown in
' lblFolio, then sends a notification. All queries share the form's open connection `conexion` and
' read session values such as `usuarioID`, `tipoUsuario` and `unidadNegocioUsuario`.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Net.Mail
Imports System.Net

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

#Region "Variables Globales "
#End Region


#Region "Metodos de insert"

    ''' <summary>
    ''' Finishes the requisition whose folio is in lblFolio. It updates the header and every detail
    ''' row, adds one date row for the header and one for each grid line, then notifies the
    ''' coordinator or the authorizer. It assumes `conexion` is open and that the rows for this
    ''' folio already exist, since it only updates them.
    ''' </summary>
    Private Sub guardar_requisicion()
        ' The date is stored as day-first text, not as a DateTime, so the emission and revision
        ' dates have the same textual form on every insert made by this call.
        Dim fechaHoy As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        Dim id_autorizante = Modulo.idAutorizante1(usuarioID)

        ' An empty observation is saved as "NA" and also written back into the textbox.
        If txtObservaciones.Text = "" Then
            txtObservaciones.Text = "NA"
        End If

        Dim coordinadorID_UserLogued As Integer
        Dim cmdItemConsult As SqlCommand = New SqlCommand("SELECT CoordinadorAutorizante FROM Usuarios WHERE id_usuario = @idUsuario", conexion)
        cmdItemConsult.Parameters.AddWithValue("@idUsuario", usuarioID)
        Dim readerItemConsult As SqlDataReader = cmdItemConsult.ExecuteReader

        ' The result of Read is not checked, so the reader must find a row for the logged-in user.
        ' A DBNull coordinator leaves the Integer at its default of 0.
        readerItemConsult.Read()

        If Not readerItemConsult.Item("CoordinadorAutorizante") Is DBNull.Value Then
            coordinadorID_UserLogued = readerItemConsult.Item("CoordinadorAutorizante")
        End If
        readerItemConsult.Close()

        Dim isCoordinadorAutorizante As Boolean
        ' For an Integer, comparing with Nothing is the same as comparing with 0. For example, a
        ' user with no coordinator gets 0 here and isCoordinadorAutorizante becomes True.
        If coordinadorID_UserLogued = Nothing Then
            isCoordinadorAutorizante = True
        End If
        ' Besides the user-entered fields, the update resets the status, check and rating columns
        ' to fixed starting values, points id_origen at the requisition's own folio and sets
        ' id_almacen to 4.
        Dim cmd As SqlCommand = New SqlCommand("UPDATE REQUISICION SET UserCordinador = @UserCordinador, flag_autorizado= @flagAutorizado, IdUserCreated= @IdUserCreated," _
                                               & " observacion_solicita= @Observacion, terminado ='1', monto_aprobado='0', requi_leida='0' ," _
                                               & " id_autorizante = @idAutorizante, id_proveedor= @idProveedor, llena_full=0, calificada_solicita='0', calificada_valida='0', id_origen= @Folio, " _
                                               & "consecutivo='0', check_autoriza='0', check_valida='0', id_almacen='4', id_unidadNegocio= @idUnidadNegocio, id_prioridad = @idPrioridad  WHERE id_requi = @Folio ", conexion)
        cmd.Parameters.AddWithValue("@UserCordinador", coordinadorID_UserLogued)
        ' CStr turns the Boolean into the text "True" or "False" before it is sent to
        ' flag_autorizado.
        cmd.Parameters.AddWithValue("@flagAutorizado", CStr(isCoordinadorAutorizante))
        cmd.Parameters.AddWithValue("@IdUserCreated", usuarioID)
        cmd.Parameters.AddWithValue("@idAutorizante", id_autorizante)
        cmd.Parameters.AddWithValue("@idProveedor", idProveedor)
        cmd.Parameters.AddWithValue("@Folio", lblFolio.Text)
        ' When no business unit is selected, an empty string is sent instead of Nothing, so the
        ' parameter always carries a value.
        cmd.Parameters.AddWithValue("@idUnidadNegocio", If(cbUnidadNegocio.SelectedValue, ""))
        cmd.Parameters.AddWithValue("@idPrioridad", cbPrioridad.SelectedValue)

        ' Packaging-material requisitions get the "MATERIAL EMPAQUE:" prefix on the observation,
        ' for example "MATERIAL EMPAQUE:NA" when the box was left empty.
        If isMaterialEmpaque = 1 Then
            cmd.Parameters.AddWithValue("@Observacion", "MATERIAL EMPAQUE:" + txtObservaciones.Text)
        Else
            cmd.Parameters.AddWithValue("@Observacion", txtObservaciones.Text)
        End If
        cmd.ExecuteNonQuery()

        ' Every detail line of the folio is marked as finished and takes the header's priority, so
        ' the header and its lines share one priority.
        Dim cmdd As SqlCommand = New SqlCommand("UPDATE requisicion_detalle SET status_partida=1, terminado_detalle = '1', recibido='0',  id_prioridad = @idPrioridad WHERE id_requi = @Folio ", conexion)
        cmdd.Parameters.AddWithValue("@idPrioridad", cbPrioridad.SelectedValue)
        cmdd.Parameters.AddWithValue("@Folio", lblFolio.Text)
        cmdd.ExecuteNonQuery()


        Dim cmdFechas As SqlCommand
        cmdFechas = New SqlCommand("INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_revision ) VALUES (@Folio, @fechaEmision, @fechaRevision)", conexion)
        cmdFechas.Parameters.AddWithValue("@Folio", lblFolio.Text)
        cmdFechas.Parameters.AddWithValue("@fechaEmision", fechaHoy)
        cmdFechas.Parameters.AddWithValue("@fechaRevision", fechaHoy)
        cmdFechas.ExecuteNonQuery()


        Dim id_partida As Integer
        ' Each grid row must hold a numeric "ID" cell. Each row gets its own date row keyed by
        ' id_requiDetalle, separate from the header's row keyed by id_requi.
        For Each dr As DataGridViewRow In dgv_Detalle.Rows
            id_partida = Convert.ToInt32(dr.Cells("ID").Value)
            cmdFechas = New SqlCommand("INSERT INTO fechas_requisicion (id_requiDetalle, fecha_emision, fecha_revision ) VALUES (@idPartida, @fechaEmision, @fechaRevision)", conexion)
            cmdFechas.Parameters.AddWithValue("@idPartida", id_partida)
            cmdFechas.Parameters.AddWithValue("@fechaEmision", fechaHoy)
            cmdFechas.Parameters.AddWithValue("@fechaRevision", fechaHoy)
            cmdFechas.ExecuteNonQuery()
        Next

        ' The same zero test chooses the notification: users without a coordinator go to
        ' enviarCorreo, and the rest go to enviarCorreoCordinador.
        If coordinadorID_UserLogued = Nothing Then
            enviarCorreo()
        Else
            enviarCorreoCordinador()
        End If

        readerItemConsult.Close()
    End Sub

#End Region

#Region "Envio de Correo "
    ''' <summary>
    ''' Emails the authorizer of the current user a summary of the folio and its product lines. If
    ''' SMTP sending fails, it offers to open a prefilled Outlook draft instead. Only a successful
    ''' SMTP send marks the requisition as sent.
    ''' </summary>
    Private Sub enviar_correo()
        Dim solicita As String


        Dim id_valida As Integer = idValida(usuarioID)
        Dim id_autorizante As Integer = idAutorizante1(usuarioID)
        Dim departamento As String

        Dim Correo_autorizante As String
        Dim nombre_autorizante As String
        Dim obtener_correo As SqlCommand = New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idUsuario ", conexion)
        obtener_correo.Parameters.AddWithValue("@idUsuario", id_autorizante)
        Dim leer_correo As SqlDataReader = obtener_correo.ExecuteReader

        ' Both lookups read the first row without checking Read. A missing user, or a NULL email
        ' or name, raises an error before any mail is built.
        leer_correo.Read()
        Correo_autorizante = (leer_correo(0))
        nombre_autorizante = (leer_correo(1))
        ' The folio label text is converted implicitly to Integer, so a non-numeric label throws
        ' here.
        Dim Folio As Integer = lblFolio.Text
        leer_correo.Close()
        Dim obtener_correoAlmacen As SqlCommand = New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        obtener_correoAlmacen.Parameters.AddWithValue("@idUsuario", usuarioID)

        Dim leer_correoAlmacen As SqlDataReader = obtener_correoAlmacen.ExecuteReader

        leer_correoAlmacen.Read()
        Dim Correo_almacen As String = (leer_correoAlmacen(0))
        solicita = (leer_correoAlmacen(1))
        departamento = (leer_correoAlmacen(2))


        leer_correoAlmacen.Close()

        'variables para enviar correo 
        Dim smt As New SmtpClient()
        Dim mail As New MailMessage()
        'direccion servidor de correo
        With smt
            .Port = 25
            .Host = "mail.empresa.example"

            ' The password is read from application settings under a key equal to the account
            ' name. A missing key leaves the credential without a password.
            .Credentials = New NetworkCredential("requisiciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("requisiciones@empresa.example")) 'inicio sesion de correo
            .EnableSsl = True
        End With

        Dim lista As String
        Dim puesto As String = ""
        lista = ""

        Dim cmd3 As SqlCommand = New SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @Folio", conexion)
        cmd3.Parameters.AddWithValue("@Folio", Folio)
        Dim reader3 As SqlDataReader = cmd3.ExecuteReader
        ' A second reader is opened for each detail line while reader3 is still open on the same
        ' connection. This requires the connection to allow multiple active result sets.
        While (reader3.Read)
            Dim cmd4 As SqlCommand = New SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
            ' The producto column of requisicion_detalle holds a product id, which is resolved to
            ' its display name through the productos table.
            cmd4.Parameters.AddWithValue("@idProducto", reader3(1))
            Dim reader4 As SqlDataReader = cmd4.ExecuteReader

            reader4.Read()
            ' Each line is rendered as "● quantity name, para / motivo: reason" followed by a line
            ' break. For example, a line with quantity 3 is shown as "● 3 <name>, para / motivo:
            ' <reason>".
            lista = lista & "<b> <font color= ""#FDA856""> ●  " & reader3(0) & " " & reader4(0) & " <font color= ""#666666"">" & ", para / motivo: " & "</b>" & reader3(2) & "</font>" & "<br>"
            reader4.Close()
        End While
        reader3.Close()

        With mail
            .From = New MailAddress(Correo_almacen)
            .To.Add(Correo_autorizante) 'a quien le va a llegar

            .Subject = "Se ha emitido una requisición con Folio: #" & Folio



            .Body = "<h1>  <font color= ""#FDA856"">HOLA, " & nombre_autorizante & "</font> </h1>" & "<h3> <font color= ""#1C658C""> Se ha <font color= ""#357C3C""> emitido </font> una nueva requisición de materiales, con los siguientes datos: </h3>" _
                & "<font color= ""#666666""> <b>  Folio: </b>" & Folio & "</font>" & "<br>" _
                & "<font color= ""#666666""> <b>  Solicita: </b>" & solicita & "</font>" & "<br>" _
                & "<font color= ""#666666""> <b> Departamento: </b>" & departamento & "</font>" & " <br>" _
                & " <br>" & "<h3><b> Lista de productos que han sido solicitados</b></h3>" & lista _
                & "<br> <font color= ""#1C658C""> Es necesario completar la requisición, favor de revisar en el software de <b> REQUISICIONES </b>"

            .IsBodyHtml = True 'importante para establecer que el cuerpo contiene codigo HTML
            .Priority = MailPriority.Normal
        End With


        Try
            smt.Send(mail)
            System.Windows.MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", System.Windows.MessageBoxButton.OK)
            ' The enviado flag is set only after Send returns without an exception.
            Dim insertCorreoEnviado As SqlCommand = New SqlCommand("UPDATE REQUISICION SET enviado=1  WHERE id_requi = @Folio ", conexion)
            insertCorreoEnviado.Parameters.AddWithValue("@Folio", lblFolio.Text)
            insertCorreoEnviado.ExecuteNonQuery()

        Catch ex As Exception
            Dim resp As Integer
            resp = (MsgBox("¿Requisicion creada con exito, sin ambargo no fue posible enviar a correo, Deseas Enviarlo manual", MsgBoxStyle.YesNo))
            ' 6 is the value MsgBox returns for Yes. Any other answer ends the routine with
            ' nothing sent and enviado left unchanged.
            If resp = 6 Then   'si
                Dim ctotal As Decimal = 0
                Dim id_producto As Integer = 0
                Dim productoNombre As String = ""
                Dim productoDescripcion As String = ""
                Dim cantidadSolicitada As String = ""
                Dim objApp As Object
                Dim objMail As Object


                ' Late-bound COM automation of Outlook. Item type 0 creates a mail item, and this
                ' requires Outlook to be installed on the client machine.
                objApp = CreateObject("Outlook.Application")
                objMail = objApp.CreateItem(0)

                Dim Tbl As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                "<tr style='background-color: #eee;'>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL SOLICITADO</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                "</tr>"

                Dim cmd2 As SqlCommand = New SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @Folio ", conexion)
                cmd2.Parameters.AddWithValue("@Folio", Folio)
                Dim reader2 As SqlDataReader = cmd2.ExecuteReader
                ' The same detail query as the SMTP path, but rendered as an HTML table with one
                ' row per line. The third column, stored in cantidadSolicitada, fills the MOTIVO
                ' cell.
                While reader2.Read
                    ctotal = reader2(0)
                    id_producto = reader2(1)
                    cantidadSolicitada = reader2(2)
                    Dim cmdProducto As SqlCommand = New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                    cmdProducto.Parameters.AddWithValue("@idProducto", id_producto)
                    Dim readerProducto As SqlDataReader = cmdProducto.ExecuteReader

                    readerProducto.Read()


                    productoNombre = readerProducto(0)
                    puesto = readerProducto(1)

                    ' A NULL description is replaced with "NA".
                    If IsDBNull(readerProducto(2)) Then

                        productoDescripcion = "NA"
                    Else

                        productoDescripcion = readerProducto(2)
                    End If

                    Tbl = Tbl & "<tr style='border: 1px solid #ccc;'>" &
                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & ctotal & "</td>" &
                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & productoNombre & "</td>" &
                    "<td style='border: 1px solid #ccc; padding: 5px;'>" & cantidadSolicitada & "</td>" &
                    "</tr>"

                    readerProducto.Close()
                End While
                reader2.Close()

                Tbl = Tbl & "</table>"

                With objMail
                    .To = Correo_autorizante
                    .Subject = "Se ha emitido una requisición con Folio: #" & Folio
                    .HTMLBody = "<h1>  <font color= ""#FDA856""> Saludos, " & nombre_autorizante & "</font> </h1>" & "<h3> <font color= ""#1C658C""> </h3>" & "<h3> <font color= ""#1C658C""> Se ha <font color= ""#357C3C""> emitido </font> una requisición de materiales, con los siguientes datos: </h3>" _
                        & "<font color= ""#666666""> <b>  Folio: </b>" & Folio & "</font>" & "<br>" _
                        & "<font color= ""#666666""> <b>  Solicita: </b>" & solicita & "</font>" & "<br>" _
                        & "<font color= ""#666666""> <b> Departamento: </b>" & departamento & "</font>" & "<h3><b> Lista de productos que se solicita cotización </b></h3>" & Tbl

                End With

                ' Display only opens the draft for the user to send by hand. The requisition is
                ' not marked as sent on this path.
                objMail.Display

                objMail = Nothing
                objApp = Nothing

            End If
        End Try
    End Sub
#End Region

#Region "Llenar Combos"
    ''' <summary>
    ''' Users whose business unit is 1 see every business unit. All other users see only their own,
    ''' so the combo has a single entry.
    ''' </summary>
    Private Sub llenar_UnidadNegocio()

        Dim cmd As String = "SELECT * FROM unidadNegocio"
        If unidadNegocioUsuario <> 1 Then
            cmd = "SELECT * FROM unidadNegocio WHERE id_unidadNegocio = @idUnidadNegocio"
        End If

        Dim unbuDA As New SqlDataAdapter(cmd, conexion)
        unbuDA.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", unidadNegocioUsuario)
        Dim unbuDT As New DataTable("UnidadNegocio")
        unbuDA.Fill(unbuDT)

        With cbUnidadNegocio
            .DataSource = unbuDT
            .ValueMember = "id_unidadNegocio"
            .DisplayMember = "nombre_unidadNegocio"
        End With

    End Sub

    'Llenado del combo, Dptos que pueden requisar


    Private Sub llenar_segmentoNegocioAgro()
        ' This reads the unit currently selected in cbUnidadNegocio, so llenar_UnidadNegocio must
        ' have filled that combo first.
        Dim unidadNegocioID = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim IDDEPARTAMENTOUSER As Object
        Dim consultaDepartamento As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@idUsuario"
        Using cmd As New SqlCommand(consultaDepartamento, conexion)
            cmd.Parameters.AddWithValue("@idUsuario", usuarioID)
            Dim resultado As Object = cmd.ExecuteScalar()
            ' A DBNull department leaves IDDEPARTAMENTOUSER as Nothing, which matches none of the
            ' department numbers below. Such users then fall to the type-4 check or the later
            ' branches.
            If Not IsDBNull(resultado) Then
                IDDEPARTAMENTOUSER = resultado
            End If
        End Using

        Dim strSQLDepartamento As String = ""

        ' The branches are tested in order, so the first match wins. For example, a user in
        ' department 17 with tipoUsuario 4 gets the Tesoreria list, not the Direcciones list. A
        ' user in one of the listed departments with tipoUsuario 4 skips this branch and reaches
        ' the Direcciones branch, which runs the same query.
        If (IDDEPARTAMENTOUSER = 5 Or
            IDDEPARTAMENTOUSER = 8 Or IDDEPARTAMENTOUSER = 9 Or IDDEPARTAMENTOUSER = 14 Or IDDEPARTAMENTOUSER = 10 Or IDDEPARTAMENTOUSER = 35 Or IDDEPARTAMENTOUSER = 12 Or IDDEPARTAMENTOUSER = 79 Or
            IDDEPARTAMENTOUSER = 77 Or IDDEPARTAMENTOUSER = 34 Or IDDEPARTAMENTOUSER = 37 Or IDDEPARTAMENTOUSER = 42 Or IDDEPARTAMENTOUSER = 24 Or IDDEPARTAMENTOUSER = 58 Or IDDEPARTAMENTOUSER = 52 Or IDDEPARTAMENTOUSER = 51 Or IDDEPARTAMENTOUSER = 30 Or
            IDDEPARTAMENTOUSER = 49) And tipoUsuario <> 4 Then 'direccion y gerencia de operaciones
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf IDDEPARTAMENTOUSER = 17 Then 'Tesoreria
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
        ElseIf IDDEPARTAMENTOUSER = 48 Then 'Nomina
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
        ElseIf IDDEPARTAMENTOUSER = 3 Then 'Compras
            strSQLDepartamento = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"
        ElseIf tipoUsuario = 4 Then 'Direcciones
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf IDDEPARTAMENTOUSER = 53 Or IDDEPARTAMENTOUSER = 78 Then 'Gerencia OPeraciones.
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
        ElseIf IDDEPARTAMENTOUSER = 36 Then 'Gerencia TI
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
        ElseIf unidadNegocioUsuario = 5 Then ' Se habilita todos los departamentos por unidad de negocio
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
        Else
            ' By default, users may requisition only for their own department inside the selected
            ' unit.
            strSQLDepartamento = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If


        Dim unbuDA As New SqlDataAdapter(strSQLDepartamento, conexion)
        ' Both parameters are always added, even when the chosen query does not use one of them.
        ' With no unit selected, DBNull is sent, and `= NULL` matches no rows, so the combo stays
        ' empty.
        unbuDA.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", If(unidadNegocioID, DBNull.Value))
        unbuDA.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(IDDEPARTAMENTOUSER, DBNull.Value))
        Dim unbuDT As New DataTable("Departmento")
        unbuDA.Fill(unbuDT)

        ' This is a computed expression column, so the display text is "segmento_Negocio -
        ' nombre_departamento" for every row, with no loop needed.
        unbuDT.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        With cbSegmentoNegocio
            .DataSource = unbuDT
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With

        ' Preselects the department held in IDDEPARTAMENTOSELECION. If that value is not in the
        ' filtered list, the selection does not match any item.
        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION

    End Sub

    ''' <summary>
    ''' Loads every priority. guardar_requisicion reads the selected value of this combo for both
    ''' the header and the detail lines.
    ''' </summary>
    Private Sub llenar_tipoPrioridad()
        Dim cmd As String = "SELECT * FROM prioridad"

        Dim unbuDA As New SqlDataAdapter(cmd, conexion)
        Dim unbuDT As New DataTable("Prioridad")
        unbuDA.Fill(unbuDT)

        With cbPrioridad
            .DataSource = unbuDT
            .ValueMember = "id_prioridad"
            .DisplayMember = "tipo_Prioridad"
        End With

    End Sub

#End Region

#Region "Out of the box"

    ''' <summary>
    ''' On small screens, Button2 takes GroupBox1's place and the group box is disposed. The order
    ''' of the calls below matters: the requisition is opened before its folio is read, and the
    ''' business-unit combo is filled before the department combo that depends on it.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim pantalla As Size = Screen.PrimaryScreen.Bounds.Size
        If pantalla.Width <= 1360 OrElse pantalla.Height <= 768 Then
            Button2.Location = GroupBox1.Location
            GroupBox1.Dispose()
        End If

        Try
            abrir_requisicion()
        Catch
            Close() ' without the new row, the folio below would be the user's previous requisition
            Return
        End Try
        formato_DgvDetalle()
        formato_DgvArchivo()

        obtener_folioRequi()
        obtener_firmas()

        obtener_departamento()
        llenar_UnidadNegocio()
        llenar_tipoPrioridad()
        llenar_segmentoNegocioAgro()

        Dim whereCondition As String = ""

        ' Users of business unit 5 see only products of business type 4. All other users see every
        ' type, with packaging-category products always excluded here.
        Select Case unidadNegocioUsuario
            Case 5
                whereCondition = "AND P.idTipoGiroNegocio = 4"
        End Select

        ' In SQL Server, concatenating with NULL gives NULL, so ISNULL removes the model segment
        ' when there is no model. For example, name "A", no model and description "B" give "A /
        ' B". A NULL description makes the whole display name NULL.
        Dim strSQLProductos As String = "SELECT id_producto, 
        (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre 
        FROM productos P
        INNER JOIN [TipoGiroNegocio] TN ON TN.idTipoGiroNegocio = P.idTipoGiroNegocio 
        WHERE P.id_categoriaProducto <> 28 " & whereCondition & "
        ORDER BY PROD_NOMBRE ASC"

        Dim unbuDA As New SqlDataAdapter(strSQLProductos, conexion)
        Dim unbuDT As New DataTable("productos")
        unbuDA.Fill(unbuDT)

        With cmbDescripcionProducto
            ' Department 8 users, and type-4 users of business unit 3, also get the packaging
            ' products and the estimated-delivery date picker. Everyone else gets the regular list
            ' without the picker.
            If departamentoUsuario = 8 Then
                .DataSource = combinarMaterialEmpaque(unbuDT)
                Label16.Visible = True
                dtpEntregaEstimada.Visible = True
            ElseIf tipoUsuario = 4 And unidadNegocioUsuario = 3 Then
                .DataSource = combinarMaterialEmpaque(unbuDT)
                Label16.Visible = True
                dtpEntregaEstimada.Visible = True
            Else
                Label16.Visible = False
                dtpEntregaEstimada.Visible = False
                .DataSource = unbuDT
            End If
            .ValueMember = "id_producto"
            .DisplayMember = "prod_nombre"
            ' An editable drop-down with suggest-append lets the user type to filter across the
            ' product names in the list.
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With

        Limpiar_Campos()

    End Sub

    ''' <summary>
    ''' Returns a new table holding the given product rows followed by every packaging product.
    ''' Packaging names are prefixed with their CCODIGOPRODUCTO code. The two sources split on
    ''' category 28, so each set is sorted by name on its own, with packaging placed after the rest.
    ''' </summary>
    Public Function combinarMaterialEmpaque(dt As DataTable)
        Dim strSQLProductos As String = "SELECT id_producto, 
        (CCODIGOPRODUCTO + ' / ' + prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre 
        FROM productos P
        INNER JOIN [TipoGiroNegocio] TN ON TN.idTipoGiroNegocio = P.idTipoGiroNegocio 
        WHERE id_CategoriaProducto = 28
        ORDER BY PROD_NOMBRE ASC"

        Dim unbuDA As New SqlDataAdapter(strSQLProductos, conexion)
        Dim unbuDT As New DataTable("productos")
        unbuDA.Fill(unbuDT)

        ' Clone copies only the schema, so the caller's table is left unchanged. The merges then
        ' append the rows of both sources.
        Dim materialEmpaque As DataTable = dt.Clone()
        materialEmpaque.Merge(dt)
        materialEmpaque.Merge(unbuDT)

        Return materialEmpaque
    End Function

    ''' <summary>
    ''' Adds the entered product as a detail line, then reloads the grid and clears the inputs. It
    ''' rejects mixing packaging with other products, and mixing business segments in one
    ''' requisition.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        If checar_Productos() = False Then
            MsgBox("No está permitido combinar material de empaque con otro tipo de productos.")
            Return
        End If

        If ValidateRow() Then

            ' Once the grid has a line, the selected department must stay equal to
            ' idSegmentoNegocioSelected. For example, after adding a line for segment 12, choosing
            ' segment 15 is refused.
            If dgv_Detalle.Rows.Count > 0 And idSegmentoNegocioSelected <> cbSegmentoNegocio.SelectedValue Then
                MsgBox("No está permitido crear un requisición que incluya multiples segmentos de negocio.")
                Return
            End If

            checar_Productos()
            insertar_detalle()
            formato_DgvDetalle()
            cargar_dgvDetalle()
            Limpiar_Campos()

        End If

        txtCantidad.Focus()

    End Sub

#End Region

#Region "Otros"

    ''' <summary>
    ''' On every close, including the early close when opening fails at load, the folio is passed to
    ''' Eliminar_folioRequi and the packaging flags are reset so the next form starts clean.
    ''' </summary>
    Private Sub frmRequisicion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Eliminar_folioRequi()
        isMaterialEmpaque = 0
        isNotMaterialEmpaque = 0
    End Sub

#End Region


End Class
