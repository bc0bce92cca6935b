' Displays one requisition, picked by idRequi, as a read-only form: the requesting user's
' department, name and signature; the detail lines with product names; and the names and
' signatures of the authorizing and validating users. The load handler first resets the labels to
' "-", then builds the grid columns, then runs the three loaders in order, each querying over the
' shared conexion, which must already be open for ExecuteReader to succeed. Signature images are
' shown by joining the FilePath app setting with the stored file name and giving that to a
' PictureBox ImageLocation.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class frmRequiAlmacenS
    ''' <summary>
    ''' Columns must exist before cargar_dgvDetalle adds rows, because Rows.Add places values by
    ''' column position; the ID column holds id_detalle but stays hidden.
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
        ' The producto column is read as a product id and used as the key for the lookup against
        ' productos below.
        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dr As SqlDataReader
        Dim dr2 As SqlDataReader

        Dim indice As Integer = 0
        Dim key As Double = 0

        Dim nombre As String = ""
        dr = comando.ExecuteReader
        While dr.Read
            Dim comando2 As New SqlCommand("Select prod_nombre, prod_foto from productos where id_producto=@idProducto", conexion)
            comando2.Parameters.AddWithValue("@idProducto", dr(2).ToString())
            dr2 = comando2.ExecuteReader
            ' When no product matches, the row still appears, with a blank product name.
            If dr2.Read() Then
                'Agregar estos valores al grid
                dgv_Detalle.Rows.Add(dr(0), dr(1), dr2(0), dr(3), ConfigurationManager.AppSettings("FilePath") & dr2(1))
            Else
                ' This row has only the four values the grid's columns expect.
                dgv_Detalle.Rows.Add(dr(0), dr(1), "", dr(3))
            End If
            ' Each inner reader is closed before the next outer row is read, so a fresh command
            ' can run on the next pass.
            dr2.Close()

        End While
        dr.Close()
    End Sub

    Private Sub CARGAR_REQUISICION()
        Dim departamento As String = ""
        Dim firma As String = ""
        Dim nombreCompleto As String = ""
        Try
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            ''OBTENER NOMBRE DEPARTAEMENTO Y FIRMA USUARIO SOLCITANTE

            Dim comando3 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            comando3.Parameters.AddWithValue("@idUsuario", CStr(usuarioID))
            Dim dr3 As SqlDataReader = comando3.ExecuteReader
            ' If several rows came back, the values from the last row would win; with no row, all
            ' three stay empty.
            While dr3.Read()
                departamento = dr3(0)
                ' A null or blank signature leaves firma empty, so no image path is built from
                ' FilePath alone.
                If Not dr3.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(dr3(1)) Then
                    firma = ConfigurationManager.AppSettings("FilePath") & dr3(1)
                End If

                nombreCompleto = dr3(2)
            End While
            dr3.Close()
            lblDepartamento.Text = departamento
            pctFirmaSolic.ImageLocation = firma
            txtSolicitante.Text = nombreCompleto
            lblSolicita.Text = nombreCompleto
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The authorizer comes from id_autorizante and the validator from id_validacion on the same
    ''' requisition. If either lookup finds no row, its text box is left unchanged and its label
    ''' keeps the "-" set on load.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            Dim comando3 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando3.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Using dr3 As SqlDataReader = comando3.ExecuteReader
            If dr3.Read() Then
            If Not dr3.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dr3(0)) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dr3(0)
            End If

            txtAutorizante.Text = dr3(1)
            lblAutoriza.Text = dr3(1)
            End If
            dr3.Close()
            End Using

            Dim comando4 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando4.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Using dr4 As SqlDataReader = comando4.ExecuteReader

            If dr4.Read() Then
            If Not dr4.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dr4(0)) Then
                pctFirmaCompra.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{dr4(0).ToString()}"
            End If
            txtValida.Text = dr4(1)
            lblCompras.Text = dr4(1)
            End If
            dr4.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The date labels are set to "-" here and again in CARGAR_REQUISICION, and nothing shown here
    ''' changes them afterwards.
    ''' </summary>
    Private Sub frmPedidosS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblFechaRevi.Text = "-"
        ' Setting the labels before any query means a failed or empty lookup still leaves a
        ' placeholder on screen.
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns Abort to the
        ' caller.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub
End Class
