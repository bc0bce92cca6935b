Imports System.Configuration
Imports System.Data.SqlClient

Public Class frmRequiAutorizada

    ''' <summary>
    ''' Rebuilds the grid columns on each call, so rows added later must follow this order: hidden
    ''' ID, quantity, product name, reason. Column 0 stays in the grid so each row keeps its detail
    ''' id.
    ''' </summary>
    Private Sub formato_DgvDetalle()

        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("0", "ID")
        dgv_Detalle.Columns.Add("1", "CANTIDAD")
        dgv_Detalle.Columns.Add("2", "PRODUCTO")
        dgv_Detalle.Columns.Add("3", "PARA/MOTIVO")
        dgv_Detalle.Columns(0).Visible = False

    End Sub

    Private Sub cargar_dgvDetalle()

        ' Runs on the shared connection conexion, which must already be open, and returns one row
        ' per detail line of the requisition idRequi.
        Dim comand As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @id_requi", conexion)
        comand.Parameters.AddWithValue("@id_requi", idRequi)
        Dim lectura As SqlDataReader

        lectura = comand.ExecuteReader()
        Using lectura

        While lectura.Read
            ' A second reader is opened on conexion while lectura is still open, so the connection
            ' must allow multiple active result sets.
            Dim comand2 As New SqlCommand("Select prod_nombre from productos where id_producto=@id_producto")
            ' The producto column holds a product id, which this query turns into the displayed
            ' name.
            comand2.Parameters.AddWithValue("@id_producto", lectura.Item(2))
            comand2.Connection = conexion
            Using reader As SqlDataReader = comand2.ExecuteReader
            reader.Read()

            ' Each row takes its id, quantity and reason from lectura and its name from the first
            ' matching product row, left blank when no product matches.
            dgv_Detalle.Rows.Add(New Object() {lectura.Item(0), lectura.Item(1), If(reader.HasRows, reader.Item(0), DBNull.Value), lectura.Item(3)})
            ' Closing the inner reader on each pass lets the next lookup run on the same
            ' connection.
            reader.Close()
            End Using
        End While
        lectura.Close()
        End Using

    End Sub

    Private Sub CARGAR_REQUISICION()

        ' The left join still returns the requisition row when it lacks a fechas_requisicion record.
        Dim command As New SqlCommand("select fecha_emision, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, fecha_autorizacion FROM REQUISICION LEFT JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi  WHERE requisicion.id_requi=@id_requi ", conexion)
        command.Parameters.AddWithValue("@id_requi", idRequi)
        Dim reader As SqlDataReader

        reader = command.ExecuteReader()
        reader.Read()

        ' Columns 0, 4 and 6 are the emission, revision and authorisation dates. A null date
        ' leaves the label at the "-" set on load. Dates show as day/month/year with 24-hour time.
        If (reader.Item(0) IsNot DBNull.Value) Then
            lblFechaSolic.Text = Format(reader.Item(0), "dd/MM/yyyy HH:mm:ss")
        End If

        If (reader.Item(4) IsNot DBNull.Value) Then
            lblFechaRevi.Text = Format(reader.Item(4), "dd/MM/yyyy HH:mm:ss")
        End If

        If (reader.Item(6) IsNot DBNull.Value) Then
            lblFechaAutoriza.Text = Format(reader.Item(6), "dd/MM/yyyy HH:mm:ss")
        End If

        txtObservacionesS.Text = reader.Item(1).ToString()
        ' usuarioRequi is set here because the requester query below reads it. The reader is
        ' closed first so that query can use the same connection.
        usuarioRequi = reader.Item(2)

        reader.Close()

        Dim command2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@id_usuario ",
                                       conexion)
        command2.Parameters.AddWithValue("@id_usuario", usuarioRequi)
        Dim reader2 As SqlDataReader

        reader2 = command2.ExecuteReader()
        If reader2.Read() Then

        lblDepartamento.Text = reader2.Item(0)
        ' The signature image is set only when the stored file name is not blank. The name is
        ' appended to the FilePath setting with no separator added.
        If Not reader2.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(reader2(1)) Then
            pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & reader2.Item(1)
        End If

        txtSolicitante.Text = reader2.Item(2)
        lblSolicita.Text = reader2.Item(2)
        End If

        reader2.Close()

    End Sub

    Private Sub obtener_FirmaAutorizante()

        Try
            ' The autorizante is matched by inner join. The purchasing validator is matched by
            ' left join, so its two columns come back null when none is recorded.
            Dim commandFI As New SqlCommand("SELECT  U.FIRMA_USUARIO, U.nombre_completo, UC.firma_usuario, UC.nombre_completo FROM requisicion R
                                            INNER JOIN Usuarios U ON U.id_usuario = R.id_autorizante 
                                            LEFT JOIN Usuarios UC ON UC.id_usuario = R.IdUserAuthCompras  WHERE id_requi=@id_requi", conexion)
            commandFI.Parameters.AddWithValue("@id_requi", idRequi)
            Dim readerFI As SqlDataReader

            readerFI = commandFI.ExecuteReader()
            Using readerFI
            readerFI.Read()

            If Not readerFI.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(readerFI(0)) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & readerFI(0)
            End If

            If Not readerFI.IsDBNull(2) AndAlso Not String.IsNullOrWhiteSpace(readerFI(2)) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & readerFI(2)
            End If
            lblAutoriza.Text = readerFI(1)
            txtAutorizante.Text = readerFI(1)
            ' The purchasing validator's name is shown only when that user's signature file name
            ' is present. Otherwise lblCompras keeps "-".
            If Not readerFI.IsDBNull(2) AndAlso Not String.IsNullOrWhiteSpace(readerFI(2)) Then

                lblCompras.Text = readerFI(3)
            End If

            readerFI.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmRequiAutorizada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' Escape yields Abort, which differs from the Cancel result that Button1 returns.
            Me.DialogResult = DialogResult.Abort
        End If
    End Sub

    ''' <summary>
    ''' The label resets must come before the loads, which overwrite only the values they find.
    ''' formato_DgvDetalle must run before cargar_dgvDetalle, whose rows rely on the columns it
    ''' creates.
    ''' </summary>
    Private Sub frmRequiAutorizada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblFechaRevi.Text = "-"

        idProveedor = 0

        lblFolio.Text = idRequi
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then

        End If

    End Sub
End Class
