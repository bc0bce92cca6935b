' Lets a user finish a material requisition whose row already exists under the folio shown in
' lblFolio, add its detail lines, and notify whoever must approve it. On load the form opens the
' requisition first, then fills its grids and combos. The business-unit combo must be filled
' before the segment combo, because the segment query reads the selected unit. Saving marks the
' header and every detail row of that folio as finished, writes date rows for the header and each
' grid line, then picks a notification path based on whether the user has a coordinator. Closing
' the form calls Eliminar_folioRequi and clears the packaging-material flags.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button2 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label16 As Label

    ''' <summary>
    ''' Department id that llenar_segmentoNegocioAgro assigns to cbSegmentoNegocio.SelectedValue
    ''' after refilling it.
    ''' </summary>
    Dim IDDEPARTAMENTOSELECION As Integer
    ''' <summary>
    ''' Completes the requisition in lblFolio by updating its header and detail rows, adding date
    ''' records, and then sending the notification that matches the user's coordinator setup.
    ''' </summary>
    Private Sub guardar_requisicion()
        ' Day-first text with a 24-hour clock, such as "05/03/2024 14:07:09". It is computed once,
        ' so the header and every detail date row share the same timestamp.
        Dim fecha_registro As String = System.DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        Dim Id_autorizante As Integer = idAutorizante1(usuarioID)

        ' An empty observation is stored as "NA". A packaging requisition with no observation is
        ' therefore saved as "MATERIAL EMPAQUE:NA".
        If txtObservaciones.Text = "" Then
            txtObservaciones.Text = "NA"
        End If


        Dim IdCoordinador As Integer

        ' Reads the user's coordinator. The code assumes the user row exists, because it calls
        ' Read without checking the result.
        Dim cmd As New System.Data.SqlClient.SqlCommand("SELECT CoordinadorAutorizante FROM Usuarios WHERE id_usuario = @id_usuario", conexion)
        cmd.Parameters.AddWithValue("@id_usuario", usuarioID)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        rs.Read()

        ' A NULL coordinator leaves IdCoordinador at 0. That 0 is then saved as UserCordinador and
        ' decides both the authorized flag and the mail path.
        If Not rs("CoordinadorAutorizante") Is DBNull.Value Then
            IdCoordinador = rs("CoordinadorAutorizante")
        End If
        rs.Close()

        Dim isAutorized As Boolean

        ' With no coordinator the requisition starts out authorized. Otherwise isAutorized keeps
        ' its default of False, and CStr sends the text "True" or "False" for the flag.
        If IdCoordinador = 0 Then
            isAutorized = 1
        End If

        'Actualizamos la Requi con los datos capturados entre Observaciones
        Dim cmdRequi As New System.Data.SqlClient.SqlCommand("UPDATE REQUISICION SET UserCordinador = @UserCordinador, flag_autorizado= @flag_autorizado,IdUserCreated= @IdUserCreated, observacion_solicita= @Observacion, terminado ='1', monto_aprobado='0', requi_leida='0' , id_autorizante = @id_autorizante, id_proveedor= @id_proveedor, llena_full=0, calificada_solicita='0', calificada_valida='0', id_origen= @id_origen, consecutivo='0', check_autoriza='0', check_valida='0', id_almacen='4', id_unidadNegocio= @id_unidadNegocio, " & "id_prioridad = @id_prioridad  WHERE id_requi = @id_requi ", conexion)
        ' Both @id_origen and @id_requi take the folio text, so the requisition is recorded as its
        ' own origin. The literals in the statement reset amounts, counters and check flags and
        ' fix the warehouse at 4.
        cmdRequi.Parameters.AddWithValue("@UserCordinador", CStr(IdCoordinador))
        cmdRequi.Parameters.AddWithValue("@flag_autorizado", CStr(isAutorized))
        cmdRequi.Parameters.AddWithValue("@IdUserCreated", CStr(usuarioID))
        cmdRequi.Parameters.AddWithValue("@id_autorizante", CStr(Id_autorizante))
        cmdRequi.Parameters.AddWithValue("@id_proveedor", CStr(idProveedor))
        cmdRequi.Parameters.AddWithValue("@id_origen", lblFolio.Text)
        cmdRequi.Parameters.AddWithValue("@id_unidadNegocio", CStr(cbUnidadNegocio.SelectedValue))
        cmdRequi.Parameters.AddWithValue("@id_prioridad", cbPrioridad.SelectedValue)
        cmdRequi.Parameters.AddWithValue("@id_requi", lblFolio.Text)

        ' When the packaging flag is 1, a prefix is added to the observation. For example,
        ' "urgente" becomes "MATERIAL EMPAQUE:urgente".
        If isMaterialEmpaque = 1 Then
            cmdRequi.Parameters.AddWithValue("@Observacion", "MATERIAL EMPAQUE:" & txtObservaciones.Text)
        Else
            cmdRequi.Parameters.AddWithValue("@Observacion", txtObservaciones.Text)
        End If
        cmdRequi.ExecuteNonQuery()

        ' Every detail row of the folio gets the header's priority and is marked as finished and
        ' not received.
        Dim cmdRequi_detalle As New System.Data.SqlClient.SqlCommand("UPDATE requisicion_detalle SET status_partida=1, terminado_detalle = '1', recibido='0',  id_prioridad = @id_prioridad WHERE id_requi = @id_requi ", conexion)
        cmdRequi_detalle.Parameters.AddWithValue("@id_prioridad", cbPrioridad.SelectedValue)
        cmdRequi_detalle.Parameters.AddWithValue("@id_requi", " " & lblFolio.Text)
        cmdRequi_detalle.ExecuteNonQuery()

        ' One date row for the header, keyed by id_requi, where emission and revision dates start
        ' out equal.
        Dim cmdFechaRequi As New System.Data.SqlClient.SqlCommand("INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_revision ) VALUES (@id_requi, @fecha_emision, @fecha_revision)", conexion)
        cmdFechaRequi.Parameters.AddWithValue("@id_requi", " " & lblFolio.Text)
        cmdFechaRequi.Parameters.AddWithValue("@fecha_emision", fecha_registro)
        cmdFechaRequi.Parameters.AddWithValue("@fecha_revision", fecha_registro)

        cmdFechaRequi.ExecuteNonQuery()


        ' One more date row for each grid line, keyed by the line's ID cell instead of the folio.
        For Each dr As DataGridViewRow In dgv_Detalle.Rows
            Dim iddetalle As Integer = Convert.ToInt32(dr.Cells("ID").Value)
            cmdFechaRequi = New System.Data.SqlClient.SqlCommand("INSERT INTO fechas_requisicion (id_requiDetalle, fecha_emision, fecha_revision ) VALUES (@id_requiDetalle, @fecha_emision, @fecha_revision)", conexion)
            cmdFechaRequi.Parameters.AddWithValue("@id_requiDetalle", " " & iddetalle)
            cmdFechaRequi.Parameters.AddWithValue("@fecha_emision", fecha_registro)
            cmdFechaRequi.Parameters.AddWithValue("@fecha_revision", fecha_registro)

            cmdFechaRequi.ExecuteNonQuery()

        Next

        ' A coordinator id of 0 sends the regular notice; any other value goes to the coordinator
        ' notice.
        If IdCoordinador = 0 Then
            enviarCorreo()
        Else
            enviarCorreoCordinador()

        End If


        rs.Close()

    End Sub


    ''' <summary>
    ''' Runs on every close of the form, so the folio cleanup also happens when the user leaves
    ''' without saving. Both packaging flags go back to 0, and guardar_requisicion reads one of them
    ''' to build the observation.
    ''' </summary>
    Private Sub frmRequisicion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Eliminar_folioRequi()

        isMaterialEmpaque = 0
        isNotMaterialEmpaque = 0
    End Sub

    ''' <summary>
    ''' Emails the user's authorizer a summary of the requisition through SMTP. If sending fails, it
    ''' offers to build the same message in Outlook so the user can send it by hand. On success it
    ''' sets enviado=1 on the requisition.
    ''' </summary>
    Private Sub enviar_correo()
        Dim autorizante_solicita As String
        Dim correo_autorizante As String
        Dim Folio_Requi As Integer
        Dim idValidador As Integer = idValida(usuarioID)
        Dim Id_autorizante_use As Integer = idAutorizante1(usuarioID)

        'encontrar usuario que VALIDA POR EL USUARIO QUE SOLICITA
        Dim cmd As New System.Data.SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@id_usuario ", conexion)
        cmd.Parameters.AddWithValue("@id_usuario", CStr(Id_autorizante_use))
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader

        rs.Read()

        ' Columns are read by position (0 is the email, 1 is the name), and the code assumes the
        ' authorizer row exists.
        correo_autorizante = rs.Item(0)
        autorizante_solicita = rs.Item(1)
        ' The label text is converted implicitly to Integer, so the folio must be numeric or this
        ' line throws.
        Folio_Requi = lblFolio.Text
        rs.Close()


        'encontrar correo usuario en sesion
        Dim cmd1 As New System.Data.SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@id_usuario ", conexion)
        ' The inner join returns nothing when the requester's department is missing from
        ' departamento, and the reads below assume a row.
        cmd1.Parameters.AddWithValue("@id_usuario", CStr(usuarioID))
        Dim rs1 As SqlClient.SqlDataReader = cmd1.ExecuteReader
        Dim correoUsuario As String
        Dim NOMBRE_USUARIO As String
        Dim DEPARTAMENTO As String

        rs1.Read()

        correoUsuario = rs1.Item(0)
        NOMBRE_USUARIO = rs1.Item(1)
        DEPARTAMENTO = rs1.Item(2)


        rs1.Close()


        ' Configuracion de servidor
        Dim SmtpServer As New SmtpClient()
        Dim Message As New MailMessage()

        ' Port 25 with SSL (STARTTLS); the account used is fixed here, not taken from the signed-in user.
        With SmtpServer
            .Port = 25
            .Host = "mail.empresa.example"
            ' The password is read from the application settings, using the account name as the
            ' key.
            .Credentials = New System.Net.NetworkCredential("requisiciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("requisiciones@empresa.example"))
            .EnableSsl = True
        End With

        Dim xMaterial_solicitado As String = ""

        ' Builds one HTML line per detail row of the folio, in the order the reader returns them.
        Dim objCmd_Correo As New System.Data.SqlClient.SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @id_requi", conexion)
        objCmd_Correo.Parameters.AddWithValue("@id_requi", CStr(Folio_Requi))
        Dim objDr_Correo = objCmd_Correo.ExecuteReader()
        Dim objCmdProducto
        Dim objrProducto


        While objDr_Correo.Read()
            ' This product reader is opened while objDr_Correo is still open on the same
            ' connection, which only works if that connection allows multiple active result sets.
            objCmdProducto = New SqlClient.SqlCommand("Select prod_nombre from productos where id_producto=@id_producto", conexion)
            objCmdProducto.Parameters.AddWithValue("@id_producto", CStr(objDr_Correo(1)))
            objrProducto = objCmdProducto.ExecuteReader()
            objrProducto.Read()

            ' A detail with quantity 3, a product named "Guantes" and motivo "reposición" renders
            ' as an orange bullet, then "3 Guantes", then the grey text ", para / motivo:
            ' reposición". If the product id has no match, the name is left blank.
            xMaterial_solicitado = xMaterial_solicitado & "<b>" & " <font color= " & Chr(34) & "#FDA856" & Chr(34) & "> ●  " & objDr_Correo(0) & " " & If(objrProducto.HasRows, objrProducto(0), "") & " <font color= " & Chr(34) & "#666666" & Chr(34) & ">" & ", para / motivo: " & "</b>" & objDr_Correo(2) & "</font>" & "<br>"

            objrProducto.Close()

        End While

        objDr_Correo.Close()


        With Message
            ' The sender shown is the requester's own address, while login uses the fixed account
            ' configured above.
            .From = New MailAddress(correoUsuario)

            .To.Add(correo_autorizante)

            .Subject = "Se ha emitido una requisición con Folio: #" & Folio_Requi

            .Body = "<h1>  <font color= " & Chr(34) & "#FDA856" & Chr(34) & ">" & "HOLA, " & autorizante_solicita & "</font> </h1>" & "<h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> " & "Se ha <font color= " & Chr(34) & "#357C3C" & Chr(34) & "> emitido </font> una nueva requisición de materiales, con los siguientes datos: </h3>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> " & "<b> " & " Folio: " & "</b>" & Folio_Requi & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> " & "<b> " & " Solicita: " & "</b>" & NOMBRE_USUARIO & "</font><br>" & "<font color= " & Chr(34) & "#666666" & Chr(34) & "> " & "<b> " & "Departamento: " & "</b>" & DEPARTAMENTO & "</font> <br>" & " <br>" & "<h3>" & "<b>" & " Lista de productos que han sido solicitados" & "</b>" & "</h3>" & xMaterial_solicitado & "<br>" & " " & "<font color= " & Chr(34) & "#1C658C" & Chr(34) & "> " & "Es necesario completar la requisición, favor de revisar en el software de " & "<b>" & " REQUISICIONES " & "</b>"


            .IsBodyHtml = True
            .Priority = MailPriority.Normal
        End With

        ' Any exception in this block sends the user to the manual-send prompt. That includes a
        ' failure of the enviado update after the mail has already gone out.
        Try
            SmtpServer.Send(Message)
            System.Windows.MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", System.Windows.MessageBoxButton.OK)
            Dim cmdRequi As New System.Data.SqlClient.SqlCommand("UPDATE REQUISICION SET enviado=1  WHERE id_requi = @id_requi ", conexion)
            cmdRequi.Parameters.AddWithValue("@id_requi", lblFolio.Text)
            cmdRequi.ExecuteNonQuery()
        Catch ex As Exception
            ' Answering No ends the method without retrying, and enviado stays unset.
            Dim respuesta As Integer = MsgBox("¿Requisicion creada con exito, sin ambargo no fue posible enviar a correo, Deseas Enviarlo manual", vbYesNo)
            If respuesta = vbYes Then
                Dim var_material_solicitado As String
                Dim var_cantidad As Decimal
                Dim var_idproducto As Integer = 0
                Dim var_nombreProducto As String = ""
                Dim var_unidadTipo As String = ""
                Dim var_prod_desc As String = ""
                Dim var_mot_observa As String = ""


                Dim miOutLook, MiMail
                ' Late-bound Outlook automation. Item type 0 is a mail item, and nothing is sent
                ' until the user acts on the displayed window.
                miOutLook = CreateObject("Outlook.Application")
                MiMail = miOutLook.CreateItem(0)

                ' The table starts with a grey header row. Each detail row appends a bordered row,
                ' and the closing tag is added after the loop.
                var_material_solicitado = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                          "<tr style='background-color: #eee;'>" &
                            "<th style='border: 1px solid #ccc; padding: 5px;'>" & "CANTIDAD" & "</th>" &
                            "<th style='border: 1px solid #ccc; padding: 5px;'>" & "MATERIAL SOLICITADO" & "</th>" &
                            "<th style='border: 1px solid #ccc; padding: 5px;'>" & "MOTIVO" & "</th>" &
                          "</tr>"
                Dim objCmd_Correo_outlook As New System.Data.SqlClient.SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @id_requi ", conexion)
                objCmd_Correo_outlook.Parameters.AddWithValue("@id_requi", CStr(Folio_Requi))
                Dim objDr_Correo_outlook = objCmd_Correo_outlook.ExecuteReader()
                Dim objcmd2
                Dim objDr2

                ' This uses the same nested-reader pattern as the SMTP path, but each product
                ' query also joins unidades. A product without a matching unit row yields no row,
                ' and the reads below assume one.
                While objDr_Correo_outlook.Read
                    var_cantidad = objDr_Correo_outlook.Item(0)
                    var_idproducto = objDr_Correo_outlook.Item(1)
                    var_mot_observa = objDr_Correo_outlook.Item(2)

                    objcmd2 = New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion from productos INNER JOIN unidades " & " ON " & " productos.id_unidad=unidades.id_unidad where id_producto=@id_producto", conexion)
                    objcmd2.Parameters.AddWithValue("@id_producto", CStr(var_idproducto))
                    objDr2 = objcmd2.ExecuteReader()

                    objDr2.Read()

                    var_nombreProducto = objDr2.Item(0)
                    var_unidadTipo = objDr2.Item(1)
                    ' A NULL product description becomes "NA".
                    If IsDBNull(objDr2.Item(2)) Then
                        var_prod_desc = "NA"
                    Else
                        var_prod_desc = objDr2.Item(2)
                    End If

                    var_material_solicitado = var_material_solicitado &
                                                        "<tr style='border: 1px solid #ccc;'>" &
                                                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & var_cantidad & "</td>" &
                                                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & var_nombreProducto & "</td>" &
                                                            "<td style='border: 1px solid #ccc; padding: 5px;'>" & var_mot_observa & "</td>" &
                                                        "</tr>"

                    objDr2.Close()
                End While
                objDr_Correo_outlook.Close()

                var_material_solicitado = var_material_solicitado & "</table>"

                With MiMail
                    .To = correo_autorizante
                    .Subject = "Se ha emitido una requisición con Folio: #" & Folio_Requi
                    .HTMLBody = "<h1>  <font color= " & Chr(34) & "#FDA856" & Chr(34) & "> " & "Saludos, " & autorizante_solicita & "</font> </h1>" & "<h3> " &
                    "<font color= " & Chr(34) & "#1C658C" & Chr(34) & "> " & "</h3>" & "<h3> " &
                    "<font color= " & Chr(34) & "#1C658C" & Chr(34) & "> " & "Se ha <font color= " & Chr(34) & "#357C3C" & Chr(34) & "> emitido </font> una requisición de materiales, con los siguientes datos: </h3>" &
                    "<font color= " & Chr(34) & "#666666" & Chr(34) & "> " & "<b> " & " Folio: " & "</b>" & Folio_Requi & "</font>" & "<br>" &
                    "<font color= " & Chr(34) & "#666666" & Chr(34) & "> " & "<b> " & " Solicita: " & "</b>" & NOMBRE_USUARIO & "</font>" & "<br>" &
                    "<font color= " & Chr(34) & "#666666" & Chr(34) & "> " & "<b> " & "Departamento: " & "</b>" & DEPARTAMENTO & "</font>" & "<h3>" & "<b>" & " Lista de productos que se solicita cotización " & "</b>" & "</h3>" & var_material_solicitado
                    ' Opens the draft in Outlook with the recipient, subject and HTML body already
                    ' filled, leaving review and sending to the user.
                    .Display
                End With
                MiMail = Nothing
                miOutLook = Nothing


            End If
        End Try
    End Sub

    Sub llenar_UnidadNegocio()

        ' Business unit 1 sees every unit; any other unit sees only its own row.
        Dim strSQL = "SELECT * FROM unidadNegocio"

        If unidadNegocioUsuario <> 1 Then
            strSQL = "SELECT * FROM unidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio"
        End If

        Dim Datos As New SqlClient.SqlDataAdapter(strSQL, conexion)
        ' The parameter is added in both cases. The unfiltered query simply ignores it.
        Datos.SelectCommand.Parameters.AddWithValue("@id_unidadNegocio", unidadNegocioUsuario)
        Dim DT As New DataTable("UnidadNegocio")
        Datos.Fill(DT)

        With cbUnidadNegocio
            .DataSource = DT
            .ValueMember = "id_unidadNegocio"
            .DisplayMember = "nombre_unidadNegocio"
        End With

    End Sub

    Sub llenar_segmentoNegocioAgro()
        ' SelectedItem is a row of the unit table, so llenar_UnidadNegocio must have filled
        ' cbUnidadNegocio before this runs.
        Dim selectedUnidadNegocio = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim selectedDepartamento

        'Busca el departamento de usuario para filtrar departamentos por segmento
        Using cmd As New System.Data.SqlClient.SqlCommand("SELECT id_departamento FROM Usuarios WHERE id_usuario=@id_usuario", conexion)
            ' ExecuteScalar returns Nothing when the user row is missing and DBNull when the
            ' column is NULL. Both cases leave selectedDepartamento as Nothing, and the
            ' comparisons below then see it as 0.
            cmd.Parameters.AddWithValue("@id_usuario", usuarioID)
            Dim Obj_select = cmd.ExecuteScalar()
            If Not IsDBNull(Obj_select) Then selectedDepartamento = Obj_select
        End Using

        Dim strSQL = ""

        ' The branches are tested in order, so the first match decides the filter. A user of type
        ' 4 in department 17, 48 or 3 gets that department's rule, while any other type-4 user
        ' falls to the type-4 branch, which uses the same query as the listed-department branch.
        If (selectedDepartamento = 5 Or selectedDepartamento = 8 Or selectedDepartamento = 9 Or selectedDepartamento = 14 _
            Or selectedDepartamento = 10 Or selectedDepartamento = 35 Or selectedDepartamento = 12 Or selectedDepartamento = 79 _
            Or selectedDepartamento = 77 Or selectedDepartamento = 34 Or selectedDepartamento = 37 Or selectedDepartamento = 42 _
            Or selectedDepartamento = 24 Or selectedDepartamento = 58 Or selectedDepartamento = 52 Or selectedDepartamento = 51 _
            Or selectedDepartamento = 30 Or selectedDepartamento = 49) And Not tipoUsuario = 4 Then

            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"

        ElseIf selectedDepartamento = 17 Then

            ' A user in department 17 sees only departments 17, 23 and 42 of the selected unit.
            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"

        ElseIf selectedDepartamento = 48 Then

            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"

        ElseIf selectedDepartamento = 3 Then

            ' A user in department 3 sees their own department plus department 1.
            strSQL = "SELECT * FROM Departamento WHERE (id_departamento = @id_departamento OR id_departamento = 1) AND id_UnidadNegocio = @id_UnidadNegocio"

        ElseIf tipoUsuario = 4 Then

            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"

        ElseIf selectedDepartamento = 53 Or selectedDepartamento = 78 Or selectedDepartamento = 65 Then

            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio"

        ElseIf selectedDepartamento = 36 Then

            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio"

        ElseIf unidadNegocioUsuario = 5 Then

            strSQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @id_UnidadNegocio"

        Else

            ' Fallback: only the user's own department. A user whose own department is 14 or 39
            ' and who reaches this branch gets an empty list.
            strSQL = "SELECT * FROM Departamento WHERE id_departamento = @id_departamento AND id_UnidadNegocio = @id_UnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"

        End If

        'Llenar DataTable
        Dim Datos As New SqlClient.SqlDataAdapter(strSQL, conexion)
        Datos.SelectCommand.Parameters.AddWithValue("@id_UnidadNegocio", selectedUnidadNegocio)
        ' If(...) turns a missing department into DBNull, so queries using @id_departamento match
        ' no rows instead of failing.
        Datos.SelectCommand.Parameters.AddWithValue("@id_departamento", If(selectedDepartamento, DBNull.Value))
        Dim DT As New DataTable("Departmento")
        Datos.Fill(DT)

        'Crear columna display agregando el segmento y nombre de departamento
        DT.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        ' The display text is a computed DataColumn, for example segment "Agro" and department
        ' "Compras" show as "Agro - Compras", while the saved value stays id_departamento.
        With cbSegmentoNegocio
            .DataSource = DT
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With

        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION
    End Sub

    Sub llenar_tipoPrioridad()
        ' Its SelectedValue is saved as id_prioridad on both the requisition header and its detail
        ' rows.
        Dim strSQL = "SELECT * FROM prioridad"
        Dim Datos As New SqlClient.SqlDataAdapter(strSQL, conexion)
        Dim DT As New DataTable("Prioridad")
        Datos.Fill(DT)

        With cbPrioridad
            .DataSource = DT
            .ValueMember = "id_prioridad"
            .DisplayMember = "tipo_Prioridad"
        End With
    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The large layout is kept only when both dimensions exceed 1360x768. A 1366x768 screen
        ' fails the height test, so GroupBox1 is removed and Button2 takes its place.
        Dim size = Screen.PrimaryScreen.Bounds.Size

        If size.Width > 1360 AndAlso size.Height > 768 Then
        Else
            Button2.Location = GroupBox1.Location
            GroupBox1.Dispose()
        End If

        Try
            abrir_requisicion()
        Catch
            Close() ' without the new row, the folio below would be the user's previous requisition
            Return
        End Try
        ' The steps from here on assume the requisition was opened, and obtener_folioRequi depends
        ' on that.
        formato_DgvDetalle()
        formato_DgvArchivo()
        obtener_folioRequi()
        obtener_firmas()
        obtener_departamento()

        ' Must come before llenar_segmentoNegocioAgro, which reads the unit selected here.
        llenar_UnidadNegocio()

        llenar_tipoPrioridad()

        llenar_segmentoNegocioAgro()


        ' Only business unit 5 adds a filter, limiting products to giro type 4. Every other unit
        ' gets no extra condition.
        Dim condiciones As String = ""
        Select Case unidadNegocioUsuario
            Case = 5
                condiciones = "AND P.idTipoGiroNegocio = 4"

        End Select

        ' Packaging products (category 28) are always left out here and can only be added through
        ' combinarMaterialEmpaque. The display joins name, optional model and description, so
        ' "Tornillo", NULL and "acero" give "Tornillo / acero". Under SQL Server's default null
        ' handling, a NULL description makes the whole text NULL.
        Dim sql As String = "SELECT id_producto, 
        (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre 
        FROM productos P
        INNER JOIN [TipoGiroNegocio] TN ON TN.idTipoGiroNegocio = P.idTipoGiroNegocio 
        WHERE P.id_categoriaProducto <> 28 " & condiciones & "
        ORDER BY PROD_NOMBRE ASC"
        Dim Datos As New SqlClient.SqlDataAdapter(sql, conexion)
        Dim DT As New DataTable("productos")
        Datos.Fill(DT)

        With cmbDescripcionProducto


            ' Department 8 users, and type-4 users in unit 3, also get packaging products and the
            ' estimated-delivery picker. Everyone else gets the general list with the picker
            ' hidden.
            If departamentoUsuario = 8 Then

                'Combina los datos de dos DataTables
                .DataSource = combinarMaterialEmpaque(DT)
                Label16.Visible = True
                dtpEntregaEstimada.Visible = True

            ElseIf tipoUsuario = 4 And unidadNegocioUsuario = 3 Then

                .DataSource = combinarMaterialEmpaque(DT)
                Label16.Visible = True
                dtpEntregaEstimada.Visible = True

            Else
                Label16.Visible = False
                dtpEntregaEstimada.Visible = False
                .DataSource = DT
            End If

            .ValueMember = "id_producto"
            .DisplayMember = "prod_nombre"

            ' The user can type part of a name and pick from suggestions taken from the bound
            ' list.
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems

        End With

        Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' Returns the general product list followed by all category-28 products, which are shown with
    ''' their product code first. No business-unit filter is applied to the packaging query.
    ''' </summary>
    Public Function combinarMaterialEmpaque(dt As DataTable)
        Dim strSQL = "SELECT id_producto, 
        (CCODIGOPRODUCTO + ' / ' + prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre 
        FROM productos P
        INNER JOIN [TipoGiroNegocio] TN ON TN.idTipoGiroNegocio = P.idTipoGiroNegocio 
        WHERE id_CategoriaProducto = 28
        ORDER BY PROD_NOMBRE ASC"

        Dim Datos As New SqlClient.SqlDataAdapter(strSQL, conexion)
        Dim dtEmpaque As New DataTable("productos")
        Datos.Fill(dtEmpaque)

        ' Clone copies only the schema, and the two merges append the general rows first and the
        ' packaging rows after. Each part keeps its own alphabetical order, but the combined list
        ' is not re-sorted.
        Dim comboBoxDataSource As DataTable = dt.Clone()
        comboBoxDataSource.Merge(dt)
        comboBoxDataSource.Merge(dtEmpaque)

        Return comboBoxDataSource
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Rejects the line before any other check when checar_Productos reports packaging mixed
        ' with other products.
        If checar_Productos() = False Then
            MsgBox("No está permitido combinar material de empaque con otro tipo de productos.", vbOKOnly)
            Exit Sub
        End If

        ' After the row validates, a requisition that already has lines only accepts items from
        ' the segment stored in idSegmentoNegocioSelected, which keeps each requisition to a
        ' single segment.
        If ValidateRow() Then

            'Condicion para no permitir multiples segmentos de negocio en una misma requi.
            If dgv_Detalle.Rows.Count > 0 And idSegmentoNegocioSelected <> cbSegmentoNegocio.SelectedValue Then
                MsgBox("No está permitido crear un requisición que incluya multiples segmentos de negocio.", vbOKOnly)
                Exit Sub
            End If

            checar_Productos()
            ' The line is saved first, then the grid is reformatted and reloaded, so it shows what
            ' was saved.
            insertar_detalle()
            formato_DgvDetalle()
            cargar_dgvDetalle()
            Limpiar_Campos()
        End If
        ' Focus returns to the quantity box whether or not the line was added.
        txtCantidad.Focus()
    End Sub

End Class
