' Wraps calls to SQL Server stored procedures for requisitions: listing and counting detail lines,
' authorising, deleting, requoting, saving packaging-material requisitions, recalculating
' percentages and building a printable PDF. Every public method first resets the shared fields
' `_dataTable`, `_result`, `_message` and `_insertedId`, then runs one procedure and stores its
' outcome in those fields. Callers read the return value and then the public fields, so they must
' do so before calling another method on the same instance. Most methods open their own connection
' through `OpenSqlConnection`. `UpdateListaCompra` instead runs on a connection and transaction
' that the caller supplies.
Imports System.Data.SqlClient

Public Class RequisicionesManager

    ''' <summary>
    ''' The connection string is read when the instance is created. If the `REQUISDb` entry is
    ''' absent, the lookup yields Nothing and reading `.ConnectionString` throws before any method
    ''' can run.
    ''' </summary>
    Private _connectionString As String = System.Configuration.ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' Holds the rows from the last method that uses a `SqlDataAdapter`. The reader-based methods
    ''' replace it with an empty table.
    ''' </summary>
    Public _dataTable As New DataTable
    ''' <summary>
    ''' Untyped on purpose of use: it holds a Boolean from a procedure's `Result` column, True when
    ''' a listing returned data, a Spanish error string when no connection opened, or Nothing when
    ''' the procedure gave no usable row or an exception was caught.
    ''' </summary>
    Public _result = Nothing
    ''' <summary>
    ''' Holds the procedure's `SqlMessage` text or a caught exception's message prefixed with "SQL
    ''' Error: " or "Error: ". It is empty when nothing was reported.
    ''' </summary>
    Public _message As String = String.Empty
    ''' <summary>
    ''' Set from the `InsertedId` column of a procedure's first row. It stays -1 when that column is
    ''' DBNull, when no row came back, or when the call failed.
    ''' </summary>
    Private _insertedId As Integer = -1

    ''' <summary>
    ''' Returns the connection whether or not `Open` succeeded; failures are only written to the
    ''' console. Callers must check `State` before using it, and their `Using` block disposes it in
    ''' both cases.
    ''' </summary>
    Private Function OpenSqlConnection() As SqlConnection
        Dim connection As New SqlConnection(_connectionString)
        Try
            connection.Open()
        Catch ex As SqlException
            Console.WriteLine("SQL Error: " & ex.Message)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
        Return connection
    End Function

    ''' <summary>
    ''' Listing overload: it is chosen over the print overload because its first two arguments are
    ''' DataTables. Both tables are passed as table-valued parameters, so their columns must match
    ''' the table types the procedure declares.
    ''' </summary>
    Public Function GetRequisicionDetalle(dataTable As DataTable, dtUnidadNegocio As DataTable, Optional fechaInicio As Date? = Nothing, Optional fechaFin As Date? = Nothing, Optional typeDateSearch As Integer = 0, Optional showAll As Boolean = False, Optional search As String = "", Optional urgentes As Boolean = False)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            ' When the connection did not open, the command is never built and `_result` becomes
            ' the error string at the Else branch.
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_GetRequisDetalle", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    ' The status filter table travels as a structured (table-valued) parameter.
                    ' `dtUnidadNegocio` is sent the same way further down.
                    cmd.Parameters.AddWithValue("@StatusSelected", SqlDbType.Structured).Value = dataTable
                    cmd.Parameters.AddWithValue("@typeDateSearch", SqlDbType.Int).Value = typeDateSearch
                    cmd.Parameters.AddWithValue("@showAll", SqlDbType.Bit).Value = showAll
                    cmd.Parameters.AddWithValue("@search", SqlDbType.NVarChar).Value = search
                    cmd.Parameters.AddWithValue("@urgentes", SqlDbType.NVarChar).Value = urgentes
                    cmd.Parameters.AddWithValue("@unidadNegocioSelected", SqlDbType.Structured).Value = dtUnidadNegocio
                    ' Raises the command timeout to 300 seconds from the library default of 30,
                    ' because this listing procedure can run long.
                    cmd.CommandTimeout = 300


                    ' Either date bound may be omitted. The parameter is then simply not added,
                    ' and the procedure falls back to its own default for it.
                    If fechaInicio.HasValue Then
                        ' The date is formatted as a string in year, day, month order, using the
                        ' culture's date separator. SQL Server then converts that string to
                        ' DateTime under the session's date settings.
                        Dim date00 As String = fechaInicio.Value.ToString("yyyy/dd/MM")
                        cmd.Parameters.AddWithValue("@fechaInicio", SqlDbType.DateTime).Value = date00
                    End If

                    If fechaFin.HasValue Then
                        Dim date00 As String = fechaFin.Value.ToString("yyyy/dd/MM")
                        cmd.Parameters.AddWithValue("@fechaFin", SqlDbType.DateTime).Value = date00
                    End If

                    Try
                        Dim adapter As New SqlDataAdapter(cmd)
                        ' The adapter uses the already open connection and leaves it open. The
                        ' `Using` block closes it afterwards.
                        adapter.Fill(_dataTable)

                        ' A non-empty result without a `Result` column counts as data and sets
                        ' `_result` to True. Otherwise the first row is treated as a status row:
                        ' only its `SqlMessage` is copied and `_result` stays Nothing.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            ' When the procedure returns no rows at all, `Rows(0)` throws. The
                            ' general Catch below then stores "Error: " plus that message.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If

                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        ' Returns True, Nothing or the connection error string. The rows themselves are available
        ' only through `_dataTable`.
        Return _result

    End Function

    ''' <summary>
    ''' Runs the requote procedure for a single detail line and reports its status row through
    ''' `_result`, `_message` and `_insertedId`.
    ''' </summary>
    Public Function Requotation(idDetalle As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_Requotation", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("@id_detalle", SqlDbType.Int).Value = idDetalle

                    Try
                        ' Only the first row of the first result set is read. If the procedure
                        ' returns nothing, `_result` stays Nothing and `_message` stays empty.
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                ' `Convert.ToBoolean` accepts a bit, a number (non-zero means
                                ' True) or "True"/"False" text. A DBNull here throws, and the
                                ' general Catch records it.
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                ' A NULL `InsertedId` maps to -1, the same value that the reset at
                                ' the top of the method leaves in place.
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Deletes one detail line by id, using the same single status-row protocol as `Requotation`.
    ''' </summary>
    Public Function DeletePartida(idDetalle As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_DeletePartida", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("@id_detalle", SqlDbType.Int).Value = idDetalle

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Sets or clears authorisation of one detail line. `isChecked` is sent as a bit, together with
    ''' the acting user's id, and the status row is read as in `Requotation`.
    ''' </summary>
    Public Function AuthorizeRequi(idDetalle As Integer, isChecked As Boolean, usuarioId As Int32)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_AuthorizeRequi", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("@id_detalle", SqlDbType.Int).Value = idDetalle
                    cmd.Parameters.AddWithValue("@isChecked", SqlDbType.Bit).Value = isChecked
                    cmd.Parameters.AddWithValue("@usuarioId", SqlDbType.Int).Value = usuarioId

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Print overload: it is picked when the arguments are nullable integers or omitted. It reads
    ''' print data for a requisition or an XML record and writes a PDF. It never sets `_result` on
    ''' success, so it returns Nothing unless the connection failed.
    ''' </summary>
    Public Function GetRequisicionDetalle(Optional idRequi As Integer? = Nothing, Optional idXml As Integer? = Nothing)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1
        ' Gathers one dictionary per returned row, holding quantity, material, unit and motive.
        ' The whole list becomes the PDF's item lines.
        Dim counter As New List(Of Dictionary(Of String, String))

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_GetPrintInfo", conn)
                    cmd.CommandType = CommandType.StoredProcedure
                    ' A missing id is sent as DBNull rather than being left out, so the procedure
                    ' always receives both parameters.
                    cmd.Parameters.AddWithValue("@id_requi", If(idRequi.HasValue, CType(idRequi.Value, Object), DBNull.Value))
                    cmd.Parameters.AddWithValue("@xml_id", If(idXml.HasValue, CType(idXml.Value, Object), DBNull.Value))

                    Try
                        Dim id_requi As String
                        Dim statusReq As Integer
                        Dim segmento As String
                        Dim fechaAuth As String
                        Dim unidadNegocio As String
                        Dim observacion_solicita As String
                        Dim solicitante As String
                        Dim gerente As String
                        Dim compras As String
                        Dim creador As String
                        Dim firmaSolicitante As String
                        Dim firmaGerente As String
                        Dim firmaCompras As String
                        Dim firmaCreador As String

                        Using reader As SqlDataReader = cmd.ExecuteReader()

                            ' With no rows, the loop is skipped and every header variable below
                            ' stays Nothing when passed to the PDF helper.
                            If reader.HasRows Then
                                While reader.Read()
                                    ' Process each row
                                    statusReq = reader("Estatus").ToString()
                                    ' Header fields are overwritten on each row, so the values
                                    ' from the last row are the ones printed. They are expected to
                                    ' repeat across rows.
                                    id_requi = reader("id_requi").ToString()
                                    segmento = reader("Segmento").ToString()
                                    fechaAuth = reader("FechaAuth").ToString()
                                    unidadNegocio = reader("UnidadNegocio").ToString()
                                    observacion_solicita = reader("observacion_solicita").ToString()
                                    ' Store values in a dictionary or list as needed
                                    Dim rowContent As New Dictionary(Of String, String)
                                    ' Only these four fields vary per row. Each row adds one entry
                                    ' to `counter`, so N rows give N item lines.
                                    rowContent("Quantity") = reader("Cantidad").ToString()
                                    rowContent("ProductName") = reader("Material").ToString()
                                    rowContent("UnidadMedida") = reader("UnidadMedida").ToString()
                                    rowContent("Motive") = reader("Motivo").ToString()
                                    ' The signer names and signature fields are handled like the
                                    ' header: the last row's values win.
                                    solicitante = reader("Solicitante").ToString()
                                    gerente = reader("Gerente").ToString()
                                    compras = reader("Compras").ToString()
                                    creador = reader("Creador").ToString()
                                    firmaSolicitante = reader("FirmaSolicitante").ToString()
                                    firmaGerente = reader("FirmaGerente").ToString()
                                    firmaCompras = reader("FirmaCompras").ToString()
                                    firmaCreador = reader("FirmaCreador").ToString()

                                    ' Add to your collection
                                    counter.Add(rowContent)
                                End While


                            End If

                        End Using

                        'Crea el archivo PDF
                        Dim directorioDestino As String = "C:\\requisitions"
                        ' Each PDF file is named with the current local time down to the second.
                        ' Two prints in the same second produce the same path.
                        Dim rutaArchivo As String = System.IO.Path.Combine(directorioDestino, String.Format("requisicion_{0}.pdf", DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")))
                        ' `CreateDirectory` is called only when the folder is absent. It also
                        ' creates any missing parent folders.
                        If Not System.IO.Directory.Exists(directorioDestino) Then
                            System.IO.Directory.CreateDirectory(directorioDestino)
                        End If
                        ' The helper receives the header values, the item list and the signer data
                        ' in this positional order, so the order must match its constructor.
                        Dim pdf = New PDFRequi_Helper(id_requi, segmento, fechaAuth, unidadNegocio, observacion_solicita, firmaSolicitante, firmaGerente, firmaCompras, counter, solicitante, gerente, compras, statusReq, creador, firmaCreador)
                        ' This inner Try catches only SqlException. Any other failure from
                        ' `CreatePdf`, such as an I/O error, reaches the outer general Catch and
                        ' ends up in `_message`.
                        Try

                            pdf.CreatePdf(rutaArchivo)
                        Catch ex As SqlException
                            _message = "SQL Error: " & ex.Message
                        End Try
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Runs inside the caller's transaction. The method neither opens, closes nor disposes `conn`,
    ''' and it never commits or rolls back; the caller owns all of that.
    ''' </summary>
    Public Function UpdateListaCompra(idListaCompra As Integer, transaction As SqlTransaction, conn As SqlConnection)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        ' The transaction must be the one active on `conn`; SqlClient rejects a command on a
        ' connection with a pending transaction unless that transaction is attached.
        Using cmd As New SqlCommand("SHOP_UpdateListaCompra", conn, transaction)
            cmd.CommandType = CommandType.StoredProcedure

            cmd.Parameters.AddWithValue("@id_ListaCompra", SqlDbType.Int).Value = idListaCompra
            ' Allows up to 500 seconds. Errors are caught and stored in `_message`, so the caller
            ' must inspect `_result` and `_message` before deciding whether to commit.
            cmd.CommandTimeout = 500
            Try
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        _result = Convert.ToBoolean(reader("Result"))
                        _message = reader("SqlMessage").ToString()
                        _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                    End If
                End Using
            Catch ex As SqlException
                _message = "SQL Error: " & ex.Message
            Catch ex As Exception
                _message = "Error: " & ex.Message
            End Try
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Asks the percentage procedure to recompute values for a requisition and returns its Boolean
    ''' status, or Nothing when no row comes back.
    ''' </summary>
    Public Function RecalculatePercentage(idRequi As Integer, idListaCompra As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_FixPercentages", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("@idRequi", SqlDbType.Int).Value = idRequi
                    ' The second argument, `idListaCompra`, is sent under the parameter name
                    ' `@IdUsuario`.
                    cmd.Parameters.AddWithValue("@IdUsuario", SqlDbType.Int).Value = idListaCompra

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Saves a packaging-material requisition with its currency, exchange rate, supplier, priority
    ''' and warehouse code. The outcome comes back in the usual status row.
    ''' </summary>
    Public Function SaveRequiMaterialEmpaque(idRequi As Integer, idUsuario As Integer, idMoneda As Integer, codigoAlmacen As String, tipoCambio As Double, idProveedor As Integer, idPrioridad As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_RequiMaterialEmpaque", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("@idRequi", SqlDbType.Int).Value = idRequi
                    cmd.Parameters.AddWithValue("@IdUsuario", SqlDbType.Int).Value = idUsuario
                    cmd.Parameters.AddWithValue("@moneda", SqlDbType.Int).Value = idMoneda
                    ' The exchange rate is sent as a SQL float, so it keeps its Double precision.
                    cmd.Parameters.AddWithValue("@tipoCambio", SqlDbType.Float).Value = tipoCambio
                    cmd.Parameters.AddWithValue("@IdProveedor", SqlDbType.Int).Value = idProveedor
                    cmd.Parameters.AddWithValue("@IdPrioridad", SqlDbType.Int).Value = idPrioridad
                    cmd.Parameters.AddWithValue("@CodigoAlmacen", SqlDbType.NVarChar).Value = codigoAlmacen

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Takes the same arguments as `SaveRequiMaterialEmpaque` but sends them to the procedure that
    ''' saves the list's line items, which is used when editing.
    ''' </summary>
    Public Function SaveRequiMaterialEmpaqueEdit(idRequi As Integer, idUsuario As Integer, idMoneda As Integer, codigoAlmacen As String, tipoCambio As Double, idProveedor As Integer, idPrioridad As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                ' The parameter names must match the ones `SHOP_SavePartidasLista` declares.
                ' Adding or renaming a parameter means changing both sides together.
                Using cmd As New SqlCommand("SHOP_SavePartidasLista", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("@idRequi", SqlDbType.Int).Value = idRequi
                    cmd.Parameters.AddWithValue("@IdUsuario", SqlDbType.Int).Value = idUsuario
                    cmd.Parameters.AddWithValue("@moneda", SqlDbType.Int).Value = idMoneda
                    cmd.Parameters.AddWithValue("@tipoCambio", SqlDbType.Float).Value = tipoCambio
                    cmd.Parameters.AddWithValue("@IdProveedor", SqlDbType.Int).Value = idProveedor
                    cmd.Parameters.AddWithValue("@IdPrioridad", SqlDbType.Int).Value = idPrioridad
                    cmd.Parameters.AddWithValue("@CodigoAlmacen", SqlDbType.NVarChar).Value = codigoAlmacen

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Fills `_dataTable` with per-status requisition totals over an optional date range. It
    ''' follows the same success rule and date handling as the listing overload of
    ''' `GetRequisicionDetalle`.
    ''' </summary>
    Public Function GetTotalRequisInStatus(Optional fechaInicio As Date? = Nothing, Optional fechaFin As Date? = Nothing, Optional typeDateSearch As Integer = 0)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_GetTotalRequisInStatus", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    ' `typeDateSearch` is always sent, defaulting to 0. Its meaning is defined by
                    ' the procedure.
                    cmd.Parameters.AddWithValue("@typeDateSearch", SqlDbType.Int).Value = typeDateSearch

                    If fechaInicio.HasValue Then
                        Dim date00 As String = fechaInicio.Value.ToString("yyyy/dd/MM")
                        cmd.Parameters.AddWithValue("@fechaInicio", SqlDbType.DateTime).Value = date00
                    End If

                    If fechaFin.HasValue Then
                        Dim date00 As String = fechaFin.Value.ToString("yyyy/dd/MM")
                        cmd.Parameters.AddWithValue("@fechaFin", SqlDbType.DateTime).Value = date00
                    End If

                    Try
                        Dim adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(_dataTable)

                        ' As in the listing method, a `Result` column marks a status row rather
                        ' than data; with an empty result, `Rows(0)` throws and is caught.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If

                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Sends the selected detail lines as a table-valued parameter so the procedure can create an
    ''' order for material that is missing.
    ''' </summary>
    Public Function CreateOrderWithMissingMaterial(dataTable As DataTable)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using conn As SqlConnection = OpenSqlConnection()
            If conn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_OrderWithMissingMaterial", conn)
                    cmd.CommandType = CommandType.StoredProcedure
                    ' The DataTable's column layout must match the table type declared for
                    ' `@partidas`, or the call fails with a SqlException that is then stored in
                    ' `_message`.
                    cmd.Parameters.AddWithValue("@partidas", SqlDbType.Structured).Value = dataTable

                    Try
                        Dim adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(_dataTable)

                        ' True means the procedure returned rows without a `Result` column. Those
                        ' rows stay in `_dataTable` for the caller.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If

                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        ' Returns True, Nothing or the connection error string. On Nothing, the reason is in
        ' `_message`.
        Return _result
    End Function

End Class
