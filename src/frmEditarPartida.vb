' Windows Forms dialog that edits one requisition line. On load it fills the product and unit
' combo boxes from the database, then reads the line identified by _IdPartida and shows its
' product, quantity, unit, unit price and delivery date. Saving first re-reads the line's status,
' refusing status 7 and asking for confirmation on status 6. It then updates quantity, price and
' date and runs SHOP_FixPercentages for the purchase list and requisition. _IdPartida and _IdRequi
' must be set by the caller before the form loads, while _IdListCompra is filled during loading
' and reused when saving.
Imports System.Data.SqlClient

Public Class frmEditarPartida
    ''' <summary>
    ''' Key of the requisicion_detalle row being edited, used in the WHERE clause of every query on
    ''' that table here.
    ''' </summary>
    Public _IdPartida As Integer
    Public _IdRequi As Integer
    ''' <summary>
    ''' Filled from the row's id_ListaCompra in GetPartidaData and passed to SHOP_FixPercentages, so
    ''' it keeps whatever value it had if no row is found.
    ''' </summary>
    Public _IdListCompra As Integer

    'Eventhandlers
    Private Sub frmEditarPartida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SeedData()
    End Sub

    'Methods
    Private Sub SeedData()
        Try

        Catch ex As Exception

        End Try

        ' The product is shown but not editable, and the UPDATE in btnSave_Click writes only
        ' quantity, unit price and delivery date.
        cmbDescripcionProducto.Enabled = False
        ' Both combo boxes are bound before GetPartidaData runs, because setting SelectedValue
        ' only selects an item once the DataSource contains that value.
        cargar_producto()
        cargar_cbUnidades()
        GetPartidaData()

    End Sub

    Private Sub cargar_producto()


        Try
            ' Lists enabled products of category 28 whose business type belongs to the user's
            ' business unit. The display text joins code, name and model, so code A1, name
            ' Tornillo and model M2 give "A1 / Tornillo / M2 / ", and a NULL model drops its part,
            ' giving "A1 / Tornillo / ".
            Dim buscado_producto As String = "SELECT id_producto, 
            (CCODIGOPRODUCTO + ' / ' + prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '')) As prod_nombre 
            FROM productos P
            LEFT JOIN [TipoGiroNegocio] TN ON TN.idTipoGiroNegocio = P.idTipoGiroNegocio
            LEFT JOIN [UnidadNegocio] UN ON UN.idTipoGiroNegocio = TN.idTipoGiroNegocio
            WHERE P.IsDisabled = 0 AND UN.id_unidadNegocio = @idUnidadNegocio AND P.id_categoriaProducto = 28 ORDER BY PROD_NOMBRE ASC"
            Dim Adaptador7 As New SqlDataAdapter(buscado_producto, conexion)
            Adaptador7.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", unidadNegocioUsuario)
            Dim tabla As New DataTable("productos")
            Adaptador7.Fill(tabla)

            With cmbDescripcionProducto
                .DataSource = tabla
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
                ' With the DropDown style and SuggestAppend over list items, the user can type and
                ' get completions from the loaded names.
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub cargar_cbUnidades()
        Try

            ' Loads every unit, and its id_unidad is what GetPartidaData matches against the
            ' product's id_unidad.
            Dim buscado As String = "SELECT * FROM [Unidades]"
            Dim Adaptador As New SqlDataAdapter(buscado, conexion)
            Dim tabla10 As New DataTable("unidades")
            Adaptador.Fill(tabla10)

            With cboUnidadMedida
                .DataSource = tabla10
                .ValueMember = "id_unidad"
                .DisplayMember = "unidad_tipo"
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GetPartidaData()
        Try
            Using cmd1 As New SqlCommand("
            SELECT RD.producto, RD.cantidad, P.id_unidad, RD.precio_unitario, RD.FechaEntrega, RD.id_ListaCompra
            FROM requisicion_detalle RD
            LEFT JOIN Productos P ON P.id_producto = RD.producto
            WHERE RD.id_detalle =  @idPartida", conexion)

                cmd1.Parameters.AddWithValue("@idPartida", _IdPartida)

                Dim id_producto As Integer
                Dim cantidad As Double
                Dim unidadMedidaID As Integer
                Dim preciUnitario As Double
                Dim entregaEstimada As String

                Using dr As SqlDataReader = cmd1.ExecuteReader()
                    ' Only the first matching row is read, and with no row the numeric locals stay
                    ' at zero.
                    If dr.Read() Then
                        id_producto = Convert.ToInt32(dr("producto"))
                        cantidad = Convert.ToDouble(dr("cantidad"))
                        unidadMedidaID = Convert.ToInt32(dr("id_unidad"))
                        preciUnitario = Convert.ToDouble(dr("precio_unitario"))
                        entregaEstimada = dr("FechaEntrega")
                        _IdListCompra = dr("id_ListaCompra")
                    End If
                End Using

                cmbDescripcionProducto.SelectedValue = id_producto
                txtCantidad.Text = cantidad
                ' The unit shown comes from the product in Productos, not from a column of the
                ' requisition line.
                cboUnidadMedida.SelectedValue = unidadMedidaID
                txtPrecioUnitario.Text = preciUnitario
                dtpEntregaEstimada.Value = entregaEstimada

            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Stays 0 when no row matches, so neither status check below stops the update.
            Dim _status As Integer

            'verificamos el status
            Using cmd2 As New SqlCommand("
            SELECT RD.status_partida
            FROM requisicion_detalle RD      
            WHERE RD.id_detalle =  @idPartida", conexion)

                cmd2.Parameters.AddWithValue("@idPartida", _IdPartida)

                Using dr3 As SqlDataReader = cmd2.ExecuteReader()
                    If dr3.Read() Then

                        _status = Convert.ToInt32(dr3("status_partida"))

                    End If
                End Using

            End Using

            ' Status 7 means delivered, according to the message, and blocks any change.
            If _status = 7 Then
                MessageBox.Show("Esta partida ya fue entregada no puede ser modificada.")
                Return
            End If

            ' Status 6 (material received, per the message) needs an explicit Yes before saving,
            ' while any other status saves without asking.
            If _status = 6 Then
                Dim result As DialogResult = MessageBox.Show("Vas a modificar una partida con material recibido ¿Estás segur@?",
                                                         "Confirmation",
                                                         MessageBoxButtons.YesNo,
                                                         MessageBoxIcon.Question)

                If result = DialogResult.No Then

                    Return

                End If

            End If


            'luego hacemos el update

            Using cmd4 As New SqlCommand("
            UPDATE requisicion_detalle
            SET cantidad = @cantidad,
            precio_unitario = @precioUnitario,
            FechaEntrega = @fechaEntrega
            WHERE id_detalle = @idPartida
            ", conexion)


                ' Quantity and price are sent as the raw text box strings, not as parsed numbers.
                cmd4.Parameters.AddWithValue("@cantidad", txtCantidad.Text)
                cmd4.Parameters.AddWithValue("@idPartida", _IdPartida)
                cmd4.Parameters.AddWithValue("@precioUnitario", txtPrecioUnitario.Text)
                cmd4.Parameters.AddWithValue("FechaEntrega", dtpEntregaEstimada.Value)

                cmd4.ExecuteNonQuery()

            End Using

            'EJECUTAMOS EL SP PARA CORREGIR ERRORES
            Using cmd5 As New SqlCommand("EXEC SHOP_FixPercentages @idListaCompraOriginal = @idListaCompra, @idRequi = @idRequi ", conexion)
                ' This runs only after the UPDATE has executed, using the list id read at load and
                ' the requisition id set by the caller.
                cmd5.Parameters.AddWithValue("@idListaCompra", _IdListCompra)
                cmd5.Parameters.AddWithValue("@idRequi", _IdRequi)
                cmd5.ExecuteNonQuery()
            End Using


            ' Setting DialogResult to OK tells a caller that used ShowDialog that the line was
            ' saved, while an exception before this point leaves the form open with the error
            ' shown.
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes without saving, so a modal form closed this way reports DialogResult.Cancel.
        Close()
    End Sub
End Class
