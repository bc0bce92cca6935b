Imports System.Data.SqlClient
Imports System.Configuration

''' <summary>
''' Shows one requisition, identified by idRequi, as a read-only screen. The Load handler resets the
''' header labels, builds the product grid's columns, then runs three lookups over the shared
''' conexion connection. One reads the department, name and signature for usuarioID. One fills the
''' grid from requisicion_detalle, taking product names from productos. One reads the authorizer and
''' the purchasing validator from requisicion. Signature images are stored as file names, joined to
''' the FilePath application setting and loaded through each picture box's ImageLocation.
''' </summary>
Public Class frmRequiAlmacenS
    ''' <summary>
    ''' Clearing first keeps columns from piling up if this runs again; the hidden ID column carries
    ''' id_detalle with each row without displaying it.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()


        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")

        dgv_Detalle.Columns(0).Visible = False

    End Sub

    Private Sub cargar_dgvDetalle()
        Dim contador = 0
        Dim monto_partida As Double = 0.0
        Dim ruta As String = ""

        ' The producto column holds a product id, used below to look up the name that is actually
        ' displayed.
        Dim cmd As SqlCommand = New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)

        Dim cmdPro As SqlCommand
        Using dr As SqlDataReader = cmd.ExecuteReader()
        Dim drPro As SqlDataReader


        While dr.Read()


            ' This reader opens while dr is still open on the same connection, so that connection
            ' must allow more than one active reader at a time.
            cmdPro = New SqlCommand("Select prod_nombre, prod_foto from productos where id_producto=@idProducto", conexion)
            cmdPro.Parameters.AddWithValue("@idProducto", dr(2))
            drPro = cmdPro.ExecuteReader()
            Using drPro
            If drPro.Read() Then

            ' The PRODUCTO cell gets prod_nombre from productos, not the raw producto value from
            ' requisicion_detalle.
            dgv_Detalle.Rows.Add(dr(0), dr(1), drPro(0), dr(3), ConfigurationManager.AppSettings("FilePath") & drPro(1))
            Else
                dgv_Detalle.Rows.Add(dr(0), dr(1), "", dr(3))
            End If
            End Using
        End While

        End Using

    End Sub

    Private Sub CARGAR_REQUISICION()

        Dim departamento As String = ""
        Dim firma As String = ""
        Dim nombre_Completo As String = ""

        Try
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            'OBTENER FIRMA SOLICITANTE
            Dim cmdFirma As SqlCommand = New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            cmdFirma.Parameters.AddWithValue("@idUsuario", usuarioID)
            Dim drFirma As SqlDataReader = cmdFirma.ExecuteReader
            ' If the query returns several rows, the last row's values win; with no rows, the
            ' labels receive empty strings and firma stays empty.
            Do While (drFirma.Read())
                departamento = drFirma(0)

                ' A null or blank file name leaves firma empty rather than producing a path made
                ' of the FilePath prefix alone.
                If Not drFirma.IsDBNull(1) = True Then
                    If Not String.IsNullOrWhiteSpace(drFirma(1)) Then
                        firma = ConfigurationManager.AppSettings("FilePath") & drFirma(1)
                    End If
                End If

                nombre_Completo = drFirma(2)
            Loop
            drFirma.Close()
            lblDepartamento.Text = departamento
            pctFirmaSolic.ImageLocation = firma
            txtSolicitante.Text = nombre_Completo
            lblSolicita.Text = nombre_Completo

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub obtener_FirmaAutorizante()
        Try
            Dim cmdAutoriza As SqlCommand = New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdAutoriza.Parameters.AddWithValue("@idRequi", idRequi)
            Using drAutoriza As SqlDataReader = cmdAutoriza.ExecuteReader
            If drAutoriza.Read() Then

            ' Same null and blank check as the requester's signature; when it fails,
            ' pctFirmaAutori is left untouched.
            If Not drAutoriza.IsDBNull(0) = True Then
                If Not String.IsNullOrWhiteSpace(drAutoriza(0)) Then
                    pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & drAutoriza(0)
                End If
            End If

            txtAutorizante.Text = drAutoriza(1)
            lblAutoriza.Text = drAutoriza(1)
            End If

            End Using

            'VALIDACION COMPRAS
            Dim cmdCompra As SqlCommand = New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdCompra.Parameters.AddWithValue("@idRequi", idRequi)
            Using dr As SqlDataReader = cmdCompra.ExecuteReader
            If dr.Read() Then
            If Not dr.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dr(0)) Then
                pctFirmaCompra.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{dr(0).ToString}"
            End If
            txtValida.Text = dr(1)
            lblCompras.Text = dr(1)
            End If

            End Using


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmPedidosS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblFechaRevi.Text = "-"

        ' The folio shown is idRequi itself, the same key every query filters on.
        lblFolio.Text = idRequi

        ' Columns must exist before cargar_dgvDetalle adds rows; cargar_dgvDetalle has no Try
        ' block, so its database errors leave Load, unlike the two lookups around it, which show a
        ' message box instead.
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If (frmConsultaProveedor.ShowDialog() = DialogResult.OK) Then
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns Abort to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)


    End Sub



End Class
