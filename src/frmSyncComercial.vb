' Builds one purchase document in the commercial accounting SDK from the pending requisition lines
' tied to the XML id in _XmlId. On load, SeedData fills the combos and grid and prefills supplier,
' currency, series, date and exchange rate from the database. On the sync click, ConexionComercial
' opens the SDK session and sets Succes, ValdiateForm checks the inputs, and AddMaterialEmpaque
' posts the document and one movement per grid row. Only when that returns no error are the lines
' flagged as synced, and the whole purchase list is closed once every line is flagged. The SDK
' session is ended after each click.
Imports System.Data.SqlClient
Public Class frmSyncComercial
    Public _ConceptoDefault As Int32
    Public _AlmacenDefault As Int32
    Public _IdProveedor As Int32
    Public _Folio As String
    Public _XmlId As Int32
    Public _IdListaCompra As Int32
    Public _FechaComercial As String
    Public Succes As Boolean = False
    Private Sub frmSyncComercial_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only unit 1 gets concept and warehouse defaults; unit 3 closes the form before loading,
        ' and any other unit keeps both defaults at zero and still loads data.
        If unidadNegocioUsuario = 1 Then
            _ConceptoDefault = 102
            _AlmacenDefault = 2
        ElseIf unidadNegocioUsuario = 3 Then
            MessageBox.Show("Esta opcion esta en etapa de pruebas. Proximamente estará habilitada en esta unidad de negocio....")
            Me.Close()
            Return
            _ConceptoDefault = 1102
            _AlmacenDefault = 102
        End If
        Call SeedData()
    End Sub

    Private Sub SeedData()
        Dim contpaqManager As New ContpaqiManager
        ' Combos are bound only while empty, so a second SeedData call does not rebind them.
        If cboMoneda.Items.Count = 0 Then
            Call contpaqManager.GetMonedas(unidadNegocioUsuario)
            cboMoneda.DataSource = contpaqManager._dataTable
            cboMoneda.DisplayMember = "CNOMBREMONEDA"
            cboMoneda.ValueMember = "CIDMONEDA"
        End If
        If cboAlmacenes.Items.Count = 0 Then
            Call contpaqManager.GetAlmacenes(unidadNegocioUsuario)
            cboAlmacenes.DataSource = contpaqManager._dataTable
            cboAlmacenes.DisplayMember = "CNOMBREALMACEN"
            cboAlmacenes.ValueMember = "CCODIGOALMACEN"
        End If
        Try
            Dim fManager As New FacturasManager
            Dim dateFacturaRequi As String = ""
            Dim mDate As String = Nothing
            Dim cmd As New SqlCommand("SELECT 
            RD.id_detalle,
            RD.cantidad,
            RD.id_proveedor,            
            P.CCODIGOPRODUCTO As Codigo,        
            P.prod_nombre,        
            RD.precio_unitario,
            RD.Xml_ID,
            X.DateFactura,
            X.Folio
            FROM requisicion_detalle  RD
            LEFT JOIN Productos P ON p.id_producto = RD.producto
            LEFT JOIN [BD_RenveMex].[dbo].[FIN_XML] X ON X.Xml_Id = RD.Xml_Id
            WHERE RD.IsCompraSyncContpaq = 0
            AND RD.Xml_Id = @Xml_Id", conexion)

            ' Only lines still marked unsynced for this XML id are loaded, so lines already posted
            ' never reappear in the grid.
            cmd.Parameters.AddWithValue("@Xml_Id", _XmlId)
            Dim adapter As New SqlDataAdapter(cmd)
            Dim dataTable As New DataTable
            adapter.Fill(dataTable)
            If dataTable.Rows.Count > 0 Then
                ' Supplier, date and folio come from the first row only, on the basis that every
                ' line of one XML shares them.
                _IdProveedor = dataTable.Rows(0).Item("id_proveedor").ToString
                ' If the join finds no XML row, DateFactura is DBNull and this cast throws into
                ' the Catch. One date yields three strings: for an invoice on the 5th, the field
                ' shows it day-first, the SDK gets it month-first, and the rate is looked up for
                ' the 4th.
                dateFacturaRequi = CType(dataTable.Rows(0)("DateFactura"), Date).ToString("dd/MM/yyyy")
                _FechaComercial = CType(dataTable.Rows(0)("DateFactura"), Date).ToString("MM/dd/yyyy")
                mDate = CType(dataTable.Rows(0)("DateFactura"), Date).AddDays(-1).ToString("dd/MM/yyyy")
                _Folio = dataTable.Rows(0).Item("Folio").ToString
            End If
            If String.IsNullOrEmpty(dateFacturaRequi) Then
                txtFecha.ReadOnly = False
            Else
                txtFecha.Text = dateFacturaRequi
                cmd = New SqlCommand("SELECT TOP 1 
                 [Id_Tipo]
                ,[Fecha]
                ,[TipoCambio]
                ,[Moneda]
                FROM [BD_RenveMex].[dbo].[TCambio]
                WHERE Fecha  = @fecha", conexion)
                cmd.Parameters.AddWithValue("@fecha", mDate)
                Dim tc As String = ""
                ' Unlike adapter.Fill, ExecuteReader does not open the connection, so conexion
                ' must already be open here.
                Using readerTc As SqlDataReader = cmd.ExecuteReader()
                    ' Only the first matching rate is used; with no row or a null rate the box
                    ' stays empty and ValdiateForm then blocks the sync.
                    If readerTc.Read() Then
                        If Not readerTc.IsDBNull(readerTc.GetOrdinal("TipoCambio")) Then
                            tc = readerTc("TipoCambio").ToString
                        End If
                    End If
                End Using
                txtTipoCambio.Text = tc
            End If
            dgv_PartidasMov.DataSource = dataTable
            ' Both columns stay in the grid while hidden, because FlagMovimientos reads id_detalle
            ' by name.
            dgv_PartidasMov.Columns("id_detalle").Visible = False
            dgv_PartidasMov.Columns("Xml_Id").Visible = False
            Dim data As (CCODIGOCLIENTE As String, CRAZONSOCIAL As String, CIDMONEDA As Integer) = contpaqManager.GetCodigoProveedor(unidadNegocioUsuario, _IdProveedor)
            txtProveedor.Text = data.CRAZONSOCIAL
            ' An unknown supplier code unlocks the box for manual entry instead of failing.
            If String.IsNullOrEmpty(data.CCODIGOCLIENTE) Then
                txtCodigo.ReadOnly = False
            Else
                txtCodigo.Text = data.CCODIGOCLIENTE
            End If
            If data.CIDMONEDA = 0 Then
                cboMoneda.Enabled = True
                ' Without a supplier currency the combo is enabled with no selection, so
                ' ValdiateForm fails until the user picks one.
                cboMoneda.SelectedValue = -1
            Else
                cboMoneda.SelectedValue = data.CIDMONEDA
            End If
            ' The series defaults to the last one used for this supplier; when none is returned
            ' the user must type it.
            Dim dataSerie = contpaqManager.GetLastSerieOfProvider(unidadNegocioUsuario, _IdProveedor)
            If String.IsNullOrEmpty(dataSerie) Then
                txtSerie.Enabled = True
            Else
                txtSerie.Text = dataSerie
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSyncSingle_Click(sender As Object, e As EventArgs) Handles btnSyncSingle.Click
        ' The call sets Succes as a side effect, and its return value is the message shown when
        ' the connection fails.
        Dim d = ConexionComercial("C:\Program Files (x86)\Compac\COMERCIAL", "C:\Compac\Empresas\adRENVEMEX_2024")
        Dim messageError As String = ""
        If Not Succes Then
            messageError += CStr(d)
        ElseIf ValdiateForm() Then
            Dim errorAlta = AddMaterialEmpaque()
            If String.IsNullOrEmpty(errorAlta) Then
                ' Lines are flagged only after the document and all movements posted, so a failed
                ' post leaves them pending for a retry.
                FlagMovimientos()
                ' _IdListaCompra, like _XmlId, is a public field this form reads but never fills.
                If IsListaCompleted(_IdListaCompra) Then
                    Using cmdFinishBackOffice As New SqlCommand(String.Format("UPDATE ListaCompra SET IsCompraSyncContpaq = 1 WHERE id_ListaCompra = {0};", _IdListaCompra), conexion)
                        cmdFinishBackOffice.ExecuteNonQuery()
                    End Using
                    MessageBox.Show("Compra capturada correctamente.")
                End If
            Else
                messageError += errorAlta
            End If
        Else
            messageError += "Hay datos incompletos."
        End If
        ' The collected message is shown after each attempt, and the SDK session is then ended
        ' whatever the outcome.
        MessageBox.Show(messageError)
        cerrarSesion("CONTPAQ I COMERCIAL")
    End Sub
    Private Function IsProductionConnection(connectionString As String) As Boolean
        ' ToLower makes both checks case-insensitive; Or evaluates both sides even when the first
        ' matches.
        Return connectionString.ToLower().Contains("jaldevio") Or connectionString.ToLower().Contains("192.168.2.100")
    End Function

    Private Function IsListaCompleted(idListaCompra As Integer)
        Dim totalPartidas As Integer = 0
        Dim processedPartidas As Integer = 0
        Dim allPartidasProcessed As Boolean = False
        Using cmdTotalPartidas As New SqlCommand("SELECT COUNT(*) FROM requisicion_detalle WHERE id_ListaCompra = @id", conexion)
            cmdTotalPartidas.Parameters.AddWithValue("@id", idListaCompra)
            totalPartidas = Convert.ToInt32(cmdTotalPartidas.ExecuteScalar())
        End Using
        Using cmdProcessedPartidas As New SqlCommand("SELECT COUNT(*) FROM requisicion_detalle WHERE id_ListaCompra = @id AND IsCompraSyncContpaq = 1", conexion)
            cmdProcessedPartidas.Parameters.AddWithValue("@id", idListaCompra)
            processedPartidas = Convert.ToInt32(cmdProcessedPartidas.ExecuteScalar())
        End Using
        ' A list with no lines counts as not completed; with 5 lines, 5 flagged gives True and 4
        ' flagged gives False.
        allPartidasProcessed = totalPartidas > 0 AndAlso totalPartidas = processedPartidas
        Return allPartidasProcessed
    End Function

    ''' <summary>
    ''' Each visible grid row is updated by its own id_detalle, so only the lines shown, and so
    ''' posted, are marked synced.
    ''' </summary>
    Private Sub FlagMovimientos()
        For Each row As DataGridViewRow In dgv_PartidasMov.Rows
            If Not row.IsNewRow Then
                Dim idDetalle As Integer = Convert.ToInt32(row.Cells("id_detalle").Value)
                Dim xmlId As Boolean = Convert.ToBoolean(row.Cells("Xml_Id").Value)
                Using cmdUpdate As New SqlCommand("UPDATE requisicion_detalle
                    SET [IsCompraSyncContpaq] = 1
                    WHERE id_detalle = @IdPartida", conexion)
                    cmdUpdate.Parameters.AddWithValue("@IdPartida", idDetalle)
                    cmdUpdate.ExecuteNonQuery()
                End Using
            End If
        Next
    End Sub

    Public Function AddMaterialEmpaque()
        Try
            Dim mError As String = ""
            Dim folioFact As String = _Folio
            Dim folio As String
            ' The folio keeps at most its first 8 characters, so a 10-character folio is cut to 8;
            ' CDbl below must then parse them as a number, or the Catch returns the conversion
            ' message.
            If folioFact.Length > 8 Then
                folio = folioFact.Substring(0, 8)
            Else
                folio = folioFact
            End If
            Dim fechaManual As String = txtFecha.Text
            Dim AltasDoc As tDocumento
            Dim aDocumento As Integer
            Dim rc As Integer

            AltasDoc.aSerie = txtSerie.Text
            AltasDoc.aCodConcepto = _ConceptoDefault.ToString()
            ' The SDK date is the month-first invoice date captured in SeedData, not the text in
            ' txtFecha.
            AltasDoc.aFecha = _FechaComercial
            AltasDoc.aCodigoCteProv = txtCodigo.Text
            AltasDoc.aNumMoneda = cboMoneda.SelectedValue
            ' An empty or non-numeric exchange rate throws here and is returned as the error text.
            AltasDoc.aTipoCambio = CDbl(txtTipoCambio.Text)

            AltasDoc.aFolio = CDbl(folio)
            ' Alta del documento
            rc = fAltaDocumento(aDocumento, AltasDoc)

            ' A refused document stops the whole sync before any movement is attempted.
            If rc <> 0 Then
                mError += rError(rc)
                Return mError
            End If

            ' Loop through DataGridView rows to retrieve values
            Dim aMovimiento As Integer
            ' Movement errors accumulate rather than stop the loop, so one message can list
            ' several rejected lines.
            For Each row As DataGridViewRow In dgv_PartidasMov.Rows
                If Not row.IsNewRow Then ' Avoid adding an empty row at the end
                    Dim AltasMov As tMovimiento = Nothing
                    Dim codigo As String = row.Cells("Codigo").Value.ToString()
                    ' The quantity is sent with its decimals, so 2.5 is sent as 2.5.
                    Dim cantidad As Double = Convert.ToDouble(row.Cells("cantidad").Value)
                    Dim precioUnitario As Decimal = Convert.ToDecimal(row.Cells("precio_unitario").Value)
                    AltasMov.aCodProdSer = codigo
                    AltasMov.aUnidades = cantidad
                    ' Every movement takes the warehouse selected in the combo, not one per line.
                    AltasMov.aCodAlmacen = cboAlmacenes.SelectedValue
                    AltasMov.aPrecio = precioUnitario 'el  precio no debe  ser cero por que da error
                    rc = fAltaMovimiento(aDocumento, aMovimiento, AltasMov)
                    If rc <> 0 Then
                        mError += rError(rc)
                    End If
                End If
            Next

            ' A refused movement leaves no partial document: the posted document is deleted with the
            ' movements it got, so its lines stay pending and a retry posts each of them once.
            If mError <> "" Then
                ' The document is located by the id from the posting, and the delete runs only
                ' when that lookup returned zero.
                rc = fBuscarIdDocumento(aDocumento)
                If rc = 0 Then rc = fBorraDocumento()
                mError += rError(rc)
            End If

            Return mError
        Catch ex As Exception
            ' Any exception, such as a failed number conversion, comes back as the error string,
            ' so the caller treats it like an SDK refusal.
            Return ex.Message
        End Try
    End Function

    'Conexión a Compac
    Function ConexionComercial(ruta As String, empresa As String) As Object
        Dim MensajeError As String = ""
        Try
            ' The process working directory is set to the given folder before any SDK call is
            ' made.
            Call SetCurrentDirectory(ruta)
            Dim Result As Integer
            '-- Inicio de sesión de forma implícita
            fInicioSesionSDK("SUPERVISOR", "<PASSWORD>")
            Result = fSetNombrePAQ("CONTPAQ I COMERCIAL")
            ' A nonzero code from the system selection skips the company open and is turned into
            ' text by rError.
            If (Result <> 0) Then
                Succes = False
                MensajeError = rError(Result)
            Else
                fInicioSesionSDKCONTPAQi("SUPERVISOR", "")
                Result = fAbreEmpresa(empresa)
                If (Result <> 0) Then
                    Succes = False
                    MensajeError = rError(Result)
                Else
                    Succes = True
                    MensajeError = "CONEXION ESTABLECIDA"

                End If
            End If

        Catch ex As Exception
            Succes = False
            MensajeError = ex.Message
        End Try
        Return MensajeError
    End Function


    ''' <summary>
    ''' Both branches end the SDK session the same way, so the system name passed in does not change
    ''' the result.
    ''' </summary>
    Function cerrarSesion(ByVal sistemas As String) As Object
        Dim MensajeError As String = ""
        If sistemas <> "CONTPAQ I COMERCIAL" Then
            '-- Cierre de sesión
            fTerminaSDK()
            MensajeError = "CONEXION CERRADA"
        Else
            fTerminaSDK()
            MensajeError = "CONEXION CERRADA"
        End If
        Return MensajeError
    End Function

    ''' <summary>
    ''' Counts empty fields and unselected combos, and returns True only when none are missing.
    ''' </summary>
    Private Function ValdiateForm()
        Dim errorCount As Integer = 0
        If String.IsNullOrEmpty(txtCodigo.Text) Then
            errorCount += 1
        End If
        If String.IsNullOrEmpty(txtSerie.Text) Then
            errorCount += 1
        End If
        If String.IsNullOrEmpty(txtFecha.Text) Then
            errorCount += 1
        End If
        If String.IsNullOrEmpty(txtTipoCambio.Text) Then
            errorCount += 1
        End If
        If cboMoneda.SelectedIndex < 0 Then
            errorCount += 1
        End If
        If cboAlmacenes.SelectedIndex < 0 Then
            errorCount += 1
        End If
        Return errorCount = 0
    End Function

End Class
