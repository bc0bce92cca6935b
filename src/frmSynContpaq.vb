' A Windows form that lists purchase lists whose invoice has been received and whose lines are not
' yet synced, and posts their lines as documents and movements through SDKCommer. On load it picks
' a concept and warehouse default by business unit, fills the currency and warehouse combos, and
' fills dgvOrdenMaterial with the pending lists. CargarFormulario loads one list's lines into
' dgv_PartidasMov and fills the header controls, and AddMaterialEmpaque reads those same controls,
' so CargarFormulario must run right before ValdiateForm and AddMaterialEmpaque. SyncAll and
' btnSyncSingle_Click open an SDK session with ConexionComercial, which reports success through
' the Succes field. They then post each list, flag its lines with FlagMovimientos and mark the
' list done once IsListaCompleted says every line is flagged. Every query shares the global
' conexion, and the direct ExecuteReader and ExecuteNonQuery calls need it already open.
Imports LiveCharts.Wpf.Charts.Base
Imports System.Data.SqlClient
Imports System.Text

Public Class frmSynContpaq
    'PROPIEDADES
    Public _IdProveedor As Integer
    ''' <summary>
    ''' Set on load per business unit: only units 1 and 3 get values, and any other unit leaves both
    ''' at 0. _ConceptoDefault becomes the document's aCodConcepto.
    ''' </summary>
    Public _ConceptoDefault As Integer
    Public _AlmacenDefault As Integer
    Public _IdListaCompra As Integer
    ''' <summary>
    ''' When True, CargarListasPendientes shows only the list whose id comes from IId_ListaCompra.
    ''' </summary>
    Public _isSingleLista As Boolean
    ''' <summary>
    ''' Written by ConexionComercial; callers read this flag after the call to decide whether to go
    ''' on, not the returned text.
    ''' </summary>
    Public Succes As Boolean = False


    'EVENTOS
    Private Sub frmSynContpaq_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' For example, unit 1 gives concept 102 and warehouse 2, and unit 3 gives 1102 and 102.
        If unidadNegocioUsuario = 1 Then
            _ConceptoDefault = 102
            _AlmacenDefault = 2

        ElseIf unidadNegocioUsuario = 3 Then

            _ConceptoDefault = 1102
            _AlmacenDefault = 102
        End If

        'Si solo se sincroniza una compra
        _isSingleLista = IISingleLista
        ' The global is read once and then reset, so a later opening of the form lists all pending
        ' lists unless the caller sets it again.
        IISingleLista = False

        ' The combos are bound before any row click, so the SelectedValue assignments in
        ' CargarFormulario have items to match.
        SeedData()
        CargarListasPendientes()
    End Sub


    ''' <summary>
    ''' One ContpaqiManager serves both combos. Each binding reads db._dataTable right after its own
    ''' Get call, so the order of call then bind matters. The item count checks keep a combo that is
    ''' already filled from being bound again.
    ''' </summary>
    Private Sub SeedData()
        Dim db As New ContpaqiManager

        'Llenamos el combo de monedas

        If cboMoneda.Items.Count = 0 Then
            db.GetMonedas(unidadNegocioUsuario)
            cboMoneda.DataSource = db._dataTable
            cboMoneda.DisplayMember = "CNOMBREMONEDA"
            ' CIDMONEDA as value makes SelectedValue the currency number that CargarFormulario
            ' sets and AddMaterialEmpaque sends as aNumMoneda.
            cboMoneda.ValueMember = "CIDMONEDA"
        End If

        'Llenamos el combo de almacenes

        If cboAlmacenes.Items.Count = 0 Then
            db.GetAlmacenes(unidadNegocioUsuario)
            cboAlmacenes.DataSource = db._dataTable
            cboAlmacenes.DisplayMember = "CNOMBREALMACEN"
            ' CCODIGOALMACEN as value makes SelectedValue the warehouse code sent as aCodAlmacen
            ' and saved by btnSaveAlmacenContpaq_Click.
            cboAlmacenes.ValueMember = "CCODIGOALMACEN"
        End If
    End Sub

    ''' <summary>
    ''' Builds one grid row per list, supplier, requisition and business unit, so a list tied to
    ''' several requisitions shows up once for each. orden_compra puts a prefix per unit before the
    ''' list id: unit 3 with list 57 gives AJ57. Only lists with category 28 products, a received
    ''' invoice, no sync flag and a principal file are shown.
    ''' </summary>
    Private Sub CargarListasPendientes()
        Try

            Dim sqlListas As SqlClient.SqlCommand

            If Not _isSingleLista Then
                sqlListas = New SqlCommand("SELECT  
                LC.id_ListaCompra,
                PR.ProviderName,
                RD.id_requi,
                orden_compra =	CASE
								    WHEN UN.id_unidadNegocio = 1 THEN CONCAT('AM', LC.id_ListaCompra)
								    WHEN UN.id_unidadNegocio = 3 THEN CONCAT('AJ', LC.id_ListaCompra)
								    WHEN UN.id_unidadNegocio = 2 THEN CONCAT('VF', LC.id_ListaCompra)
								    WHEN UN.id_unidadNegocio = 4 THEN CONCAT('TR', LC.id_ListaCompra)
							    END
                FROM ListaCompra LC
                LEFT JOIN requisicion_detalle RD ON RD.id_ListaCompra = LC.id_ListaCompra
	            INNER JOIN Requisicion R ON R.id_requi = RD.id_requi
                INNER JOIN UnidadNegocio UN ON UN.id_unidadNegocio = R.id_unidadNegocio
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                LEFT JOIN Archivos A ON A.id_ListaCompra = LC.id_ListaCompra
                LEFT JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON PR.Provider_ID = A.id_proveedor
                WHERE P.id_categoriaProducto = 28
                AND FacturaRecibida = 1
                AND LC.IsCompraSyncContpaq = 0
                AND A.opc_Principal = 1
                GROUP BY 
                LC.id_ListaCompra,
                PR.ProviderName,
                UN.id_unidadNegocio,
                RD.id_requi", conexion)
            Else
                ' Single mode filters by the global list id copied here.
                _IdListaCompra = IId_ListaCompra

                sqlListas = New SqlCommand("SELECT  
                LC.id_ListaCompra,
                PR.ProviderName,
                RD.id_requi,            
			    orden_compra =	CASE
								    WHEN UN.id_unidadNegocio = 1 THEN CONCAT('AM', LC.id_ListaCompra)
								    WHEN UN.id_unidadNegocio = 3 THEN CONCAT('AJ', LC.id_ListaCompra)
								    WHEN UN.id_unidadNegocio = 2 THEN CONCAT('VF', LC.id_ListaCompra)
								    WHEN UN.id_unidadNegocio = 4 THEN CONCAT('TR', LC.id_ListaCompra)
							    END
                FROM ListaCompra LC            
                LEFT JOIN requisicion_detalle RD ON RD.id_ListaCompra = LC.id_ListaCompra
	            INNER JOIN Requisicion R ON R.id_requi = RD.id_requi
                INNER JOIN UnidadNegocio UN ON UN.id_unidadNegocio = R.id_unidadNegocio
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                LEFT JOIN Archivos A ON A.id_ListaCompra = LC.id_ListaCompra
                LEFT JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON PR.Provider_ID = A.id_proveedor
                WHERE LC.id_ListaCompra = @IdListaCompra
                AND P.id_categoriaProducto = 28 
                AND FacturaRecibida = 1
                AND LC.IsCompraSyncContpaq = 0
                AND A.opc_Principal = 1
                GROUP BY 
                LC.id_ListaCompra,
                PR.ProviderName,
                RD.id_requi,
                UN.id_unidadNegocio", conexion)

                sqlListas.Parameters.AddWithValue("@IdListaCompra", _IdListaCompra)
            End If



            Dim da As New SqlDataAdapter(sqlListas)
            Dim dt As New DataTable

            da.Fill(dt)

            ' On an empty result the grid is cleared.
            If dt.Rows.Count = 0 Then
                dgvOrdenMaterial.DataSource = Nothing
                MessageBox.Show("No hay listas pendientes.")
                Exit Sub
            Else
                dgvOrdenMaterial.DataSource = dt
                ' The id columns are hidden but still read by name in SyncAll and in the click
                ' handlers.
                dgvOrdenMaterial.Columns("id_ListaCompra").Visible = False
                dgvOrdenMaterial.Columns("id_requi").Visible = False

            End If
        Catch ex As Exception
            ' On a failure the message is shown and the grid keeps whatever it showed before.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only lines that are not yet synced and have an Xml_ID are loaded. Header values then come
    ''' from three sources: the supplier data, the supplier's last serie, and the list's invoice
    ''' date and warehouse. Previous values are not cleared first, and the branches that unlock a
    ''' control never lock it again.
    ''' </summary>
    Private Sub CargarFormulario(ByVal idListaCompra As Integer)
        Try
            Dim db As New ContpaqiManager
            Dim dbF As New FacturasManager
            'Cargamos datos del proveedor

            'Facturas para cargar al movimiento del contpaq
            Dim comando As New SqlCommand("SELECT  
            RD.id_detalle,
            RD.cantidad,
            RD.id_proveedor,            
            P.CCODIGOPRODUCTO As Codigo,        
            P.prod_nombre,        
            RD.precio_unitario,
            RD.Xml_ID
            FROM requisicion_detalle  RD
            LEFT JOIN Productos P ON p.id_producto = RD.producto
            WHERE id_ListaCompra = @idListaCompra 
            AND RD.IsCompraSyncContpaq = 0
            AND RD.Xml_Id IS NOT NULL", conexion)

            comando.Parameters.AddWithValue("@idListaCompra", idListaCompra)


            Dim da1 As New SqlDataAdapter(comando)
            Dim dt1 As New DataTable

            da1.Fill(dt1)

            If dt1.Rows.Count > 0 Then
                ' Only the first line's supplier is used. If the query returns no rows,
                ' _IdProveedor keeps the previous list's value.
                _IdProveedor = dt1.Rows(0).Item("id_proveedor").ToString
            End If

            dgv_PartidasMov.DataSource = dt1
            dgv_PartidasMov.Columns("id_detalle").Visible = False
            dgv_PartidasMov.Columns("Xml_ID").Visible = False

            'Fin cargar movimientos.

            Dim proveedorData = db.GetCodigoProveedor(unidadNegocioUsuario, _IdProveedor)

            ' The tuple is used as Item1 for the supplier code, Item2 for the display name and
            ' Item3 for the currency number, where 0 means none.
            txtProveedor.Text = proveedorData.Item2

            If String.IsNullOrEmpty(proveedorData.Item1) Then
                txtCodigo.Text = ""
                txtCodigo.ReadOnly = False
            Else
                txtCodigo.Text = proveedorData.Item1
            End If

            ' With no stored currency, the combo is unlocked so the user can pick one.
            ' ValdiateForm rejects the form while nothing is selected.
            If proveedorData.Item3 = 0 Then
                cboMoneda.Enabled = True
                cboMoneda.SelectedValue = -1
            Else
                cboMoneda.SelectedValue = proveedorData.Item3
            End If

            'Consultamos el siguiente serial.
            Dim serie = db.GetLastSerieOfProvider(unidadNegocioUsuario, _IdProveedor)

            ' With no previous serie, the user must type one before validation can pass.
            If String.IsNullOrEmpty(serie) Then
                txtSerie.Enabled = True
            Else
                txtSerie.Text = serie
            End If

            'Consultamos la fecha de la xml.
            Dim FacturaLista = dbF.GetFacturaLista(idListaCompra)

            ' Item2 of the invoice data is the warehouse code and Item1 is its date text.
            If Not String.IsNullOrEmpty(FacturaLista.Item2) Then
                cboAlmacenes.SelectedValue = FacturaLista.Item2
            Else
                cboAlmacenes.SelectedValue = -1
            End If


            If String.IsNullOrEmpty(FacturaLista.Item1) Then
                txtFecha.ReadOnly = False
            Else
                ' Setting txtFecha.Text already fires txtFecha_TextChanged when the text changes.
                ' The explicit query below also fills the rate when the date text is the same as
                ' before.
                txtFecha.Text = FacturaLista.Item1.ToString

                comando = New SqlClient.SqlCommand("SELECT TOP 1 
                 [Id_Tipo]
                ,[Fecha]
                ,[TipoCambio]
                ,[Moneda]
                FROM [BD_RenveMex].[dbo].[TCambio]
                WHERE Fecha  = @fecha", conexion)

                comando.Parameters.AddWithValue("@fecha", FacturaLista.Item1)

                Dim Tipocambio = ""

                ' The reader is disposed before any later command runs on the shared connection,
                ' which can hold only one open reader at a time.
                Using reader As SqlDataReader = comando.ExecuteReader()
                    If reader.Read() Then
                        If Not reader.IsDBNull(reader.GetOrdinal("TipoCambio")) Then
                            Tipocambio = reader("TipoCambio").ToString()
                        End If
                    End If
                End Using

                ' Stays empty when TCambio has no row for that date, and ValdiateForm then rejects
                ' the list.
                txtTipoCambio.Text = Tipocambio

            End If

        Catch ex As Exception
            ' Clearing the header on any error makes ValdiateForm fail for this list, so a
            ' half-filled header is never posted.
            CleanForm()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'FUNCIONAMIENTO

    Public Function ConexionComercial(ByVal ruta As String, ByVal empresa As String)

        ' Runs the SDK start-up in a fixed order: set the working directory, log in, set the
        ' system name, log in again, then open the company. A nonzero code from fSetNombrePAQ or
        ' fAbreEmpresa stops the chain and returns the rError text for that code. The text is
        ' never empty, even on success, so the result is known only from Succes.
        Dim sError = ""
        Dim ret As Integer
        Dim sSistema As String

        Try

            SDKCommer.SetCurrentDirectory(ruta)

            Dim sSistemaUsuario As String = "SUPERVISOR"
            Dim sContraUsuario As String = "<CONTPAQ_PASSWORD>"

            ' The code of this first login is not checked. Only fSetNombrePAQ and fAbreEmpresa
            ' decide success.
            SDKCommer.fInicioSesionSDK(sSistemaUsuario, sContraUsuario)

            sSistema = "CONTPAQ I COMERCIAL"

            ret = SDKCommer.fSetNombrePAQ(sSistema)

            If ret <> 0 Then
                Succes = False
                sError = SDKCommer.rError(ret)

            Else

                sSistemaUsuario = "SUPERVISOR"
                sContraUsuario = ""

                SDKCommer.fInicioSesionSDKCONTPAQi(sSistemaUsuario, sContraUsuario)

                ret = SDKCommer.fAbreEmpresa(empresa)

                If ret <> 0 Then
                    Succes = False
                    sError = SDKCommer.rError(ret)

                Else
                    Succes = True
                    ' This text is returned on success, so a caller that tests the string for
                    ' emptiness cannot tell success from failure.
                    sError = "CONEXION ESTABLECIDA"

                End If

            End If


        Catch ex As Exception
            Succes = False
            sError = ex.Message

        End Try

        Return sError
    End Function


    Public Function cerrarSesion(ByVal sistemas As String)

        ' Ends the SDK session with fTerminaSDK. Callers here ignore the returned text.
        Dim Mensaje As String = ""

        If sistemas <> "CONTPAQ I COMERCIAL" Then
            SDKCommer.fTerminaSDK()
            Mensaje = "CONEXION CERRADA"
        Else
            SDKCommer.fTerminaSDK()
            Mensaje = "CONEXION CERRADA"
        End If

        Return Mensaje

    End Function

    Public Sub SyncAll()
        Try

            ' The Finally block closes the session on every path, including a failed connection or
            ' an early error.
            Dim ResultadoConexion = ConexionComercial("C:\Program Files (x86)\Compac\COMERCIAL", "C:\Compac\Empresas\adRENVEMEX_2023")

            'Validamos que la lista no tenga errores.
            Dim Errores = ""

            ' An unselected grid stops the run, but once a row is selected the loop goes through
            ' every row, not only the selected ones.
            If Not Succes Then
                MessageBox.Show(ResultadoConexion)
            ElseIf dgvOrdenMaterial.SelectedRows.Count > 0 Then
                Dim SqlListasSincronizadas = New StringBuilder()
                For Each row As DataGridViewRow In dgvOrdenMaterial.Rows
                    If Not row.IsNewRow Then
                        Dim Id_ListaCompra = row.Cells("id_ListaCompra").Value.ToString
                        Dim OrdenCompra = row.Cells("orden_compra").Value.ToString

                        'Cargamos el formulario
                        CargarFormulario(Id_ListaCompra)

                        'Validamos el formulario
                        If ValdiateForm() Then
                            'Capturamos la compra en contpaq
                            Dim ResultadoMovimiento = AddMaterialEmpaque()

                            If String.IsNullOrEmpty(ResultadoMovimiento) Then

                                FlagMovimientos()

                                If IsListaCompleted(Id_ListaCompra) Then
                                    ' CInt keeps the interpolated id numeric. The statements are
                                    ' collected and run together after the loop, so an exception
                                    ' inside the loop skips every list update of this run, even
                                    ' for lines already flagged.
                                    SqlListasSincronizadas.AppendLine($"UPDATE ListaCompra SET IsCompraSyncContpaq = 1 WHERE id_ListaCompra = {CInt(Id_ListaCompra)};")
                                End If
                            Else
                                ' Error texts are joined with no separator between them.
                                Errores += ResultadoMovimiento
                            End If
                        Else
                            Errores += $"La orden {OrdenCompra} tiene datos incompletos."
                        End If
                    End If
                Next

                Dim Query = SqlListasSincronizadas.ToString

                'Verificamos si se sincronizaron todos los movimientos
                If Not String.IsNullOrEmpty(Query) Then
                    Using sql As New SqlCommand(Query, conexion)
                        sql.ExecuteNonQuery()
                    End Using
                End If

                'Mensaje de que se capturaron correctamente.
                If Not String.IsNullOrEmpty(Errores) Then
                    MessageBox.Show(Errores)
                    ' On any error the form stays open and the list reloads, so lists that
                    ' finished drop out and only the pending ones remain.
                    CleanForm()
                    CargarListasPendientes()
                Else
                    MessageBox.Show("Todas las ordenes de compras fueron capturadas.")
                    ' The form closes with OK only when no list reported an error.
                    DialogResult = DialogResult.OK
                    Me.Close()
                End If

            Else
                MessageBox.Show("No hay filas para seleccionar.")
            End If


        Catch ex As Exception
            MessageBox.Show("Error inespperado: " + ex.Message)

        Finally
            'Cerramos la conexion
            cerrarSesion("CONTPAQ I COMERCIAL")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the document header from the form controls, then adds one movement for each line in
    ''' dgv_PartidasMov. It returns an empty string on success, or else the joined rError texts or
    ''' the exception message, and callers flag the lines only on an empty result. Movements are
    ''' still attempted when the header call fails.
    ''' </summary>
    Public Function AddMaterialEmpaque()
        Try
            Dim Resultado = ""
            Dim ret As Integer
            Dim Folio As Integer
            Dim Documento As SDKCommer.tDocumento

            Dim fecha = txtFecha.Text
            Documento.aSerie = txtSerie.Text
            Documento.aCodConcepto = _ConceptoDefault.ToString
            Documento.aFecha = fecha
            Documento.aCodigoCteProv = txtCodigo.Text
            ' Both values go through implicit late-bound conversion: the combo's SelectedValue and
            ' the rate text.
            Documento.aNumMoneda = cboMoneda.SelectedValue
            Documento.aTipoCambio = txtTipoCambio.Text
            ' Folio starts at 0. The code later treats a nonzero Folio as a created document.
            ret = SDKCommer.fAltaDocumento(Folio, Documento)

            If ret <> 0 Then
                Resultado += SDKCommer.rError(ret)

            End If

            Dim ind As Integer
            Dim Movimiento As SDKCommer.tMovimiento

            For Each row As DataGridViewRow In dgv_PartidasMov.Rows
                If Not row.IsNewRow Then



                    'Agregamos el movimiento.
                    Movimiento = New SDKCommer.tMovimiento()

                    ' Codigo comes from the product's CCODIGOPRODUCTO in CargarFormulario.
                    Dim key = row.Cells("Codigo").Value.ToString
                    ' The quantity is sent with its decimals, so 2.5 is sent as 2.5.
                    Dim cantidad = Convert.ToDouble(row.Cells("cantidad").Value)
                    ' The price is read as Decimal and sent as Double, so 12.35 goes out as the
                    ' Double nearest 12.35.
                    Dim precio = Convert.ToDecimal(row.Cells("precio_unitario").Value)

                    'Parametros de movimiento
                    Movimiento.aCodProdSer = key

                    Movimiento.aUnidades = cantidad

                    ' Every movement of the document uses the single warehouse selected in the
                    ' combo.
                    Movimiento.aCodAlmacen = cboAlmacenes.SelectedValue

                    Movimiento.aPrecio = Convert.ToDouble(precio)

                    ret = SDKCommer.fAltaMovimiento(Folio, ind, Movimiento)

                    If ret <> 0 Then
                        Resultado += SDKCommer.rError(ret)

                    End If

                End If
            Next

            ' A refused movement leaves no partial document: the posted document is deleted with the
            ' movements it got, so its lines stay pending and a retry posts each of them once.
            If Not String.IsNullOrEmpty(Resultado) AndAlso Folio <> 0 Then
                ' Deletion needs the document to be found first. If the lookup fails, the delete
                ' is skipped and the lookup's code is the one reported.
                ret = SDKCommer.fBuscarIdDocumento(Folio)
                If ret = 0 Then ret = SDKCommer.fBorraDocumento()
                Resultado += SDKCommer.rError(ret)
            End If

            Return Resultado

        Catch ex As Exception
            ' Returning the message as error text means the caller treats the list as failed and
            ' flags none of its lines.
            Return ex.Message
        End Try


    End Function


    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged
        Try
            ' Runs on every text change: typing, CargarFormulario's assignment, and CleanForm
            ' setting it to empty. Text that matches no TCambio Fecha, such as a half-typed date,
            ' leaves the rate empty.
            comando = New SqlClient.SqlCommand("SELECT TOP 1 
                 [Id_Tipo]
                ,[Fecha]
                ,[TipoCambio]
                ,[Moneda]
                FROM [BD_RenveMex].[dbo].[TCambio]
                WHERE Fecha  = @fecha", conexion)

            comando.Parameters.AddWithValue("@fecha", txtFecha.Text)

            Dim Tipocambio = ""

            Using reader As SqlDataReader = comando.ExecuteReader()
                If reader.Read() Then
                    If Not reader.IsDBNull(reader.GetOrdinal("TipoCambio")) Then

                        Tipocambio = reader("TipoCambio").ToString()
                    End If
                End If
            End Using

            ' An empty rate makes ValdiateForm reject the form until a date with a rate is
            ' entered.
            txtTipoCambio.Text = Tipocambio

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SelectedRows lists only fully selected rows, so a click that selects a single cell shows the
    ''' message instead of loading the list.
    ''' </summary>
    Private Sub dgvOrdenMaterial_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvOrdenMaterial.CellClick
        If dgvOrdenMaterial.CurrentCell Is Nothing Then
            Exit Sub
        End If

        If dgvOrdenMaterial.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = dgvOrdenMaterial.SelectedRows(0)

            If Not row.IsNewRow Then
                If Not row.IsNewRow Then
                    Dim Id_ListaCompra As Integer = Convert.ToInt32(row.Cells("id_ListaCompra").Value)
                    CargarFormulario(Id_ListaCompra)

                End If
            End If
        Else
            MessageBox.Show("No hay filas para seleccionar.")
        End If


    End Sub

    ''' <summary>
    ''' Clears only the header fields. dgv_PartidasMov, txtProveedor and any unlocked ReadOnly or
    ''' Enabled states stay as they were, and clearing txtFecha also fires its rate query.
    ''' </summary>
    Private Sub CleanForm()
        txtCodigo.Text = ""
        txtSerie.Text = ""
        txtFecha.Text = ""
        txtTipoCambio.Text = ""
        cboMoneda.SelectedIndex = -1
        cboAlmacenes.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Checks only that each field is present, not its format. For example, a missing serie plus no
    ''' currency gives Errores = 2, so the result is False.
    ''' </summary>
    Private Function ValdiateForm()
        Dim Errores As Integer = 0

        If String.IsNullOrEmpty(txtCodigo.Text) Then
            Errores += 1
        End If

        If String.IsNullOrEmpty(txtSerie.Text) Then
            Errores += 1
        End If

        If String.IsNullOrEmpty(txtFecha.Text) Then
            Errores += 1
        End If

        If String.IsNullOrEmpty(txtTipoCambio.Text) Then
            Errores += 1
        End If

        If cboMoneda.SelectedIndex < 0 Then
            Errores += 1
        End If

        If cboAlmacenes.SelectedIndex < 0 Then
            Errores += 1
        End If

        Return Errores = 0
    End Function

    Private Sub btnSincronizarPaq_Click_1(sender As Object, e As EventArgs) Handles btnSincronizarPaq.Click
        SyncAll()
    End Sub

    ''' <summary>
    ''' Connects before loading the form, and checks Succes only after CargarFormulario has run. The
    ''' session is closed at the end of the non-new-row path, and also in the no-selection branch.
    ''' </summary>
    Private Sub btnSyncSingle_Click(sender As Object, e As EventArgs) Handles btnSyncSingle.Click
        If dgvOrdenMaterial.SelectedRows.Count > 0 Then
            Dim data As DataGridViewRow = dgvOrdenMaterial.SelectedRows(0)

            If Not data.IsNewRow Then
                Dim ResultadoConexion = ConexionComercial("C:\Program Files (x86)\Compac\COMERCIAL", "C:\Compac\Empresas\adRENVEMEX_2023")
                Dim Id_ListaCompra As Integer = Convert.ToInt32(data.Cells("id_ListaCompra").Value)
                Dim OrdenCompra As String = data.Cells("orden_compra").Value

                'Cargamos el formulario
                CargarFormulario(Id_ListaCompra)

                'Validamos el formulario
                If Not Succes Then
                    MessageBox.Show(ResultadoConexion)
                ElseIf ValdiateForm() Then
                    'Capturamos la compra en contpaq
                    Dim ResultadoMovimiento = AddMaterialEmpaque()

                    If String.IsNullOrEmpty(ResultadoMovimiento) Then
                        'Marcamos los movimientos como capturados
                        FlagMovimientos()

                        'Verificamos si se terminaron de sincronizar
                        If IsListaCompleted(Id_ListaCompra) Then
                            ' Id_ListaCompra is an Integer, so the interpolated SQL holds only
                            ' digits.
                            Using sql As New SqlCommand($"UPDATE ListaCompra SET IsCompraSyncContpaq = 1 WHERE id_ListaCompra = {Id_ListaCompra};", conexion)
                                sql.ExecuteNonQuery()
                            End Using

                            ' This message appears only when the whole list is done. A partly
                            ' synced list reloads without any message.
                            MessageBox.Show("Compra capturada correctamente.")

                        End If

                        CleanForm()
                        CargarListasPendientes()
                    Else
                        MessageBox.Show(ResultadoMovimiento)
                    End If
                Else
                    MessageBox.Show($"La orden {OrdenCompra} tiene datos incompletos.")
                End If

                cerrarSesion("CONTPAQ I COMERCIAL")

            End If
        Else
            cerrarSesion("CONTPAQ I COMERCIAL")
            MessageBox.Show("No hay filas para seleccionar.")
        End If
    End Sub


    ''' <summary>
    ''' Compares every line of the list with the flagged ones. For example, 5 lines with 3 flagged
    ''' gives False, and 0 lines gives False. Lines without an Xml_ID count here but are never
    ''' loaded by CargarFormulario, so such a list cannot complete through syncing.
    ''' </summary>
    Private Function IsListaCompleted(idListaCompra As Integer)
        Dim TotalMovimientos As Integer = 0
        Dim MovimientosCapturados As Integer = 0

        Using sql As New SqlClient.SqlCommand("SELECT COUNT(*) FROM requisicion_detalle WHERE id_ListaCompra = @id", conexion)
            sql.Parameters.AddWithValue("@id", idListaCompra)
            TotalMovimientos = Convert.ToInt32(sql.ExecuteScalar())
        End Using

        Using sql As New SqlCommand("SELECT COUNT(*) FROM requisicion_detalle WHERE id_ListaCompra = @id AND IsCompraSyncContpaq = 1", conexion)
            sql.Parameters.AddWithValue("@id", idListaCompra)
            MovimientosCapturados = Convert.ToInt32(sql.ExecuteScalar())
        End Using

        Return TotalMovimientos > 0 AndAlso TotalMovimientos = MovimientosCapturados

    End Function

    ''' <summary>
    ''' Marks each loaded line as synced with its own UPDATE and no transaction. It must run only
    ''' after AddMaterialEmpaque returned empty, and before IsListaCompleted reads the counts.
    ''' </summary>
    Private Sub FlagMovimientos()
        For Each row As DataGridViewRow In dgv_PartidasMov.Rows
            If Not row.IsNewRow Then

                Dim IdPartida = Convert.ToInt32(row.Cells("id_detalle").Value)
                Dim IdXml = Convert.ToBoolean(row.Cells("Xml_ID").Value)

                Using sql As New SqlCommand("UPDATE requisicion_detalle
                    SET [IsCompraSyncContpaq] = 1
                    WHERE id_detalle = @IdPartida", conexion)

                    sql.Parameters.AddWithValue("@IdPartida", IdPartida)
                    sql.ExecuteNonQuery()
                End Using

            End If

        Next
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If dgvOrdenMaterial.SelectedRows.Count > 0 Then
            Dim data As DataGridViewRow = dgvOrdenMaterial.SelectedRows(0)

            If Not data.IsNewRow Then
                Dim Id_ListaCompra As Integer = Convert.ToInt32(data.Cells("id_ListaCompra").Value)
                Dim OrdenCompra As String = data.Cells("orden_compra").Value

                ' Marks the list done without posting anything or flagging its lines, which
                ' removes it from the pending grid.
                Using sql As New SqlCommand($"UPDATE ListaCompra SET IsCompraSyncContpaq = 1 WHERE id_ListaCompra = {Id_ListaCompra};", conexion)
                    sql.ExecuteNonQuery()
                End Using

                MessageBox.Show("Orden de compra actualizada.")

                CleanForm()
                CargarListasPendientes()
            End If
        Else
            MessageBox.Show("No hay filas para seleccionar.")
        End If
    End Sub

    Private Sub btnSaveAlmacenContpaq_Click(sender As Object, e As EventArgs) Handles btnSaveAlmacenContpaq.Click
        If dgvOrdenMaterial.SelectedRows.Count > 0 Then
            Dim data As DataGridViewRow = dgvOrdenMaterial.SelectedRows(0)

            If Not data.IsNewRow Then
                Dim Id_ListaCompra As Integer = Convert.ToInt32(data.Cells("id_ListaCompra").Value)
                Dim OrdenCompra As String = data.Cells("orden_compra").Value

                ' Convert.ToString turns a missing selection into an empty string, and that empty
                ' value is what gets saved as the warehouse code.
                Using sql As New SqlCommand($"UPDATE ListaCompra SET CCODIGOALMACEN = @almacen WHERE id_ListaCompra = {Id_ListaCompra};", conexion)
                    sql.Parameters.AddWithValue("@almacen", Convert.ToString(cboAlmacenes.SelectedValue))
                    sql.ExecuteNonQuery()
                End Using
                CleanForm()
                CargarListasPendientes()
                MessageBox.Show("Almacen guardado.")
            End If
        Else
            MessageBox.Show("No hay filas para seleccionar.")
        End If
    End Sub
End Class
