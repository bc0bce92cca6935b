' Wraps SQL Server stored procedures for requisitions, purchase lists and line items behind one
' stateful class. Every public method first clears the shared fields `_dataTable`, `_result`,
' `_message` and `_insertedId`, then runs one procedure, then leaves its outcome in those fields.
' Read the fields after the call returns and before the next call on the same instance. Query
' methods fill `_dataTable` through a data adapter. Action methods read a single status row with
' Result, SqlMessage and InsertedId columns. Two print methods gather rows into header values and
' product dictionaries, then hand them to `PDFRequi_Helper`, which writes a timestamped PDF.
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO

''' <summary>
''' Every method except `UpdateListaCompra` opens its own connection and disposes it before
''' returning. The returned Object is not always a Boolean: it can be True or False from a status
''' row, Nothing when no row or an exception occurred, or an error string when the connection did
''' not open.
''' </summary>
Public Class RequisicionesManager
    ''' <summary>
    ''' Read once per instance from the REQUISDb entry in the application configuration. A missing
    ''' entry throws when the class is constructed, not when a method is called.
    ''' </summary>
    Dim _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' Public so callers can read the rows loaded by `GetRequisicionDetalle` (filter overload),
    ''' `GetTotalRequisInStatus` and `CreateOrderWithMissingMaterial`. It is replaced with a new,
    ''' empty table at the start of every call.
    ''' </summary>
    Public _dataTable As New DataTable
    ''' <summary>
    ''' Holds the last method's return value. It is Nothing until a status row or a successful fill
    ''' sets it, and it holds a string only when the connection failed.
    ''' </summary>
    Public _result As Object = Nothing
    ''' <summary>
    ''' Holds either the procedure's SqlMessage text or an exception message prefixed with "SQL
    ''' Error: " or "Error: ". It is empty after a call that set neither.
    ''' </summary>
    Public _message As String = String.Empty
    ''' <summary>
    ''' Holds the InsertedId from the last status row. A NULL database value maps to -1, the same
    ''' value written when each call resets it.
    ''' </summary>
    Private _insertedId As Integer = -1

    ''' <summary>
    ''' Returns the connection whether or not Open succeeded; failures are only written to the
    ''' console. Each caller must therefore test State for Open before issuing a command.
    ''' </summary>
    Private Function OpenSqlConnection() As SqlConnection
        Dim _sqlConnection As New SqlConnection(_connectionString)
        Try
            _sqlConnection.Open()
        Catch ex As SqlException
            ' Manejar excepciones específicas de SQL Server
            Console.WriteLine("SQL Error: " & ex.Message)
        Catch ex As Exception
            ' Manejar otras excepciones
            Console.WriteLine("Error: " & ex.Message)
        End Try
        ' The caller owns this connection and disposes it through its Using block.
        Return _sqlConnection
    End Function

    ''' <summary>
    ''' Loads requisition detail rows that match status and business-unit tables and optional
    ''' filters. On success `_dataTable` holds the rows and True is returned.
    ''' </summary>
    Public Function GetRequisicionDetalle(dataTable As DataTable, dtUnidadNegocio As DataTable, Optional ByVal fechaInicio As Date? = Nothing, Optional ByVal fechaFin As Date? = Nothing, Optional ByVal typeDateSearch As Integer = 0, Optional showAll As Boolean = False, Optional search As String = "", Optional urgentes As Boolean = False, Optional isrevision As Boolean = False) As Object
        ' Resetting all four fields keeps a previous call's message, data or id from being read as
        ' this call's outcome.
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            ' Falls through to the Else branch when `OpenSqlConnection` swallowed an open failure.
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_GetRequisDetalle", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure
                    ' AddWithValue returns the new parameter, so the Value assigned on this line
                    ' is what gets sent. `dataTable` goes to the table-valued parameter
                    ' @StatusSelected.
                    _sqlCommand.Parameters.AddWithValue("@StatusSelected", SqlDbType.Structured).Value = dataTable
                    _sqlCommand.Parameters.AddWithValue("@typeDateSearch", SqlDbType.Int).Value = typeDateSearch
                    _sqlCommand.Parameters.AddWithValue("@showAll", SqlDbType.Bit).Value = showAll
                    _sqlCommand.Parameters.AddWithValue("@search", SqlDbType.NVarChar).Value = search
                    _sqlCommand.Parameters.AddWithValue("@urgentes", SqlDbType.NVarChar).Value = urgentes
                    _sqlCommand.Parameters.AddWithValue("@unidadNegocioSelected", SqlDbType.Structured).Value = dtUnidadNegocio
                    _sqlCommand.Parameters.AddWithValue("@revision", SqlDbType.NVarChar).Value = isrevision
                    ' Allows up to 300 seconds for this query instead of the default command
                    ' timeout.
                    _sqlCommand.CommandTimeout = 300
                    ' Each date parameter is added only when a value is supplied; otherwise it is
                    ' left out of the command entirely rather than sent as NULL.
                    If fechaInicio.HasValue Then
                        ' The format puts the year, then the day, then the month. Day 5 of month 3
                        ' becomes "yyyy/05/03", and that text is what is sent for @fechaInicio.
                        Dim inicio As String = fechaInicio.Value.ToString("yyyy/dd/MM")
                        _sqlCommand.Parameters.AddWithValue("@fechaInicio", SqlDbType.DateTime).Value = inicio
                    End If
                    If fechaFin.HasValue Then
                        Dim fin As String = fechaFin.Value.ToString("yyyy/dd/MM")
                        _sqlCommand.Parameters.AddWithValue("@fechaFin", SqlDbType.DateTime).Value = fin
                    End If

                    Try
                        Dim adapter As New SqlDataAdapter(_sqlCommand)
                        adapter.Fill(_dataTable)
                        ' A "Result" column marks a status row from the procedure rather than
                        ' data. True is set only when rows came back and that column is absent.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            ' Reached either when the Result column is present or when no rows
                            ' came back. With zero rows, Rows(0) throws, and the generic Catch
                            ' below records "Error: " with `_result` left at Nothing.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                ' The connection failure is reported through the return value itself, not through
                ' `_message`.
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using
        Return _result
    End Function
    ''' <summary>
    ''' Runs SHOP_Requotation for one detail line and returns that procedure's Result flag.
    ''' </summary>
    Public Function Requotation(idDetalle As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_Requotation", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@id_detalle", SqlDbType.Int).Value = idDetalle

                    Try
                        ' Ejecutar el comando utilizando ExecuteReader
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            ' Only the first row is read. If the procedure returns no row,
                            ' `_result` stays Nothing and `_message` stays empty.
                            If reader.Read() Then
                                ' Procesar el resultado del reader
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                ' IsDBNull guards the conversion, so a NULL InsertedId becomes -1
                                ' instead of throwing.
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Deletes one detail line through SHOP_DeletePartida and follows the same status-row protocol
    ''' as `Requotation`.
    ''' </summary>
    Public Function DeletePartida(idDetalle As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_DeletePartida", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@id_detalle", SqlDbType.Int).Value = idDetalle

                    Try
                        ' Ejecutar el comando utilizando ExecuteReader
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            ' An exception from Convert.ToBoolean, for example when Result is
                            ' NULL, is caught below and leaves `_result` at Nothing.
                            If reader.Read() Then
                                ' Procesar el resultado del reader
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Sends the authorization checkbox state and the acting user for one detail line. The returned
    ''' flag and message come from the procedure's first row.
    ''' </summary>
    Public Function AuthorizeRequi(idDetalle As Integer, isChecked As Boolean, usuarioId As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_AuthorizeRequi", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@id_detalle", SqlDbType.Int).Value = idDetalle
                    _sqlCommand.Parameters.AddWithValue("@isChecked", SqlDbType.Bit).Value = isChecked
                    _sqlCommand.Parameters.AddWithValue("@usuarioId", SqlDbType.Int).Value = usuarioId

                    Try
                        ' Ejecutar el comando utilizando ExecuteReader
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            ' Any exception inside the Using block is caught by the Catch clauses
                            ' below, so this method does not throw for command errors.
                            If reader.Read() Then
                                ' Procesar el resultado del reader
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' This overload takes no filter tables and generates a printable requisition PDF rather than
    ''' returning rows. Either id may be omitted, in which case it is sent as DBNull.
    ''' </summary>
    Public Function GetRequisicionDetalle(Optional idRequi As Integer? = Nothing, Optional idXml As Integer? = Nothing) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        ' These locals collect header values. Each row overwrites them, so the PDF header reflects
        ' the last row read.
        Dim _idRequi As String = Nothing
        Dim _estatus As Integer
        Dim _segmento As String = Nothing, _fechaAuth As String = Nothing, _unidadNegocio As String = Nothing, _observation As String = Nothing
        Dim productsList As New List(Of Dictionary(Of String, String))()

        Dim _fullname As String = Nothing, _fullnameGerente As String = Nothing, _fullnameCompras As String = Nothing, _fullnameCreador As String = Nothing
        Dim _firmaSolicitante As String = Nothing, _firmaGerente As String = Nothing, _firmaCompras As String = Nothing, _firmaCreador As String = Nothing

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_GetPrintInfo", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    ' The `If` keeps both branches typed as Object, so a missing id is sent as
                    ' DBNull.Value and not as 0.
                    _sqlCommand.Parameters.AddWithValue("@id_requi", If(idRequi.HasValue, CType(idRequi.Value, Object), DBNull.Value))
                    _sqlCommand.Parameters.AddWithValue("@xml_id", If(idXml.HasValue, CType(idXml.Value, Object), DBNull.Value))

                    Try
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            ' With no rows the loop is skipped. The PDF is then still created with
                            ' `_estatus` at 0, Nothing for every header string and an empty
                            ' product list.
                            If reader.HasRows Then
                                While reader.Read()
                                    ' A NULL Estatus turns into an empty string that CInt cannot
                                    ' convert. The generic Catch then records "Error: " and no PDF
                                    ' is created.
                                    _estatus = CInt(reader("Estatus").ToString())
                                    _idRequi = reader("id_requi").ToString()
                                    _segmento = reader("Segmento").ToString()
                                    _fechaAuth = reader("FechaAuth").ToString()
                                    _unidadNegocio = reader("UnidadNegocio").ToString()
                                    _observation = reader("observacion_solicita").ToString()

                                    ' One dictionary per row, keyed by English labels, is what
                                    ' `PDFRequi_Helper` receives as the product lines.
                                    Dim productInfo As New Dictionary(Of String, String)()
                                    productInfo("Quantity") = reader("Cantidad").ToString()
                                    productInfo("ProductName") = reader("Material").ToString()
                                    productInfo("UnidadMedida") = reader("UnidadMedida").ToString()
                                    productInfo("Motive") = reader("Motivo").ToString()

                                    _fullname = reader("Solicitante").ToString()
                                    _fullnameGerente = reader("Gerente").ToString()
                                    _fullnameCompras = reader("Compras").ToString()
                                    _fullnameCreador = reader("Creador").ToString()

                                    _firmaSolicitante = reader("FirmaSolicitante").ToString()
                                    _firmaGerente = reader("FirmaGerente").ToString()
                                    _firmaCompras = reader("FirmaCompras").ToString()
                                    _firmaCreador = reader("FirmaCreador").ToString()

                                    ' Products accumulate across rows, while the name and
                                    ' signature fields above are overwritten each time.
                                    productsList.Add(productInfo)
                                End While
                            End If
                        End Using


                        ' This folder is created on demand by the check below before the PDF path
                        ' is used.
                        Dim folderPath As String = "C:\\requisitions"
                        ' The file name carries a timestamp down to the second. For example, a run
                        ' at 14:07:09 ends in `_14-07-09.pdf`, so two calls within the same second
                        ' produce the same path.
                        Dim pdfPath As String = Path.Combine(folderPath, $"requisicion_{DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")}.pdf")


                        If Not Directory.Exists(folderPath) Then
                            Directory.CreateDirectory(folderPath)
                        End If

                        ' The last three constructor arguments are Nothing here. Only
                        ' `GetListaCompra` fills them with grouping maps.
                        Dim pdfHelper As New PDFRequi_Helper(_idRequi, _segmento, _fechaAuth, _unidadNegocio, _observation, _firmaSolicitante, _firmaGerente, _firmaCompras, productsList, _fullname, _fullnameGerente, _fullnameCompras, _estatus, _fullnameCreador, _firmaCreador, Nothing, Nothing, Nothing)

                        ' The inner Catch handles only SqlException. Any other exception from
                        ' CreatePdf reaches the outer generic Catch and sets an "Error: " message.
                        Try
                            pdfHelper.CreatePdf(pdfPath)
                        Catch ex As SqlException
                            _message = "SQL Error: " & ex.Message
                        End Try
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using
        ' On success nothing assigns `_result`, so this returns Nothing. Only the connection
        ' failure returns a value, which leaves `_message` as the only error signal.
        Return _result
    End Function
    ''' <summary>
    ''' Builds a purchase-list PDF for one xml id. It differs from the print overload by tagging
    ''' each product with its requisition and by building grouping collections that are passed to
    ''' `CreateListaCompraPdf`.
    ''' </summary>
    Public Function GetListaCompra(Optional idXml As Integer? = Nothing) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Dim _idRequi As String = Nothing
        Dim _estatus As Integer
        Dim _segmento As String = Nothing, _fechaAuth As String = Nothing, _unidadNegocio As String = Nothing, _observation As String = Nothing
        Dim productsList As New List(Of Dictionary(Of String, String))()

        Dim _fullname As String = Nothing, _fullnameGerente As String = Nothing, _fullnameCompras As String = Nothing, _fullnameCreador As String = Nothing
        Dim _firmaSolicitante As String = Nothing, _firmaGerente As String = Nothing, _firmaCompras As String = Nothing, _firmaCreador As String = Nothing
        ' These three collections are created only once the connection is open, right before the
        ' reader runs.
        Dim uniqueIdRequis As HashSet(Of String)
        Dim observationToIdRequiMap As Dictionary(Of String, String)
        Dim idRequiToSegmentoMap As Dictionary(Of String, String)

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_GetListaCompra", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@xml_id", If(idXml.HasValue, CType(idXml.Value, Object), DBNull.Value))
                    uniqueIdRequis = New HashSet(Of String)()
                    observationToIdRequiMap = New Dictionary(Of String, String)()
                    idRequiToSegmentoMap = New Dictionary(Of String, String)()

                    Try
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            If reader.HasRows Then
                                While reader.Read()
                                    _estatus = CInt(reader("Estatus").ToString())
                                    _idRequi = reader("id_requi").ToString()
                                    _segmento = reader("Segmento").ToString()
                                    _fechaAuth = reader("FechaAuth").ToString()
                                    _unidadNegocio = reader("UnidadNegocio").ToString()
                                    _observation = reader("observacion_solicita").ToString()

                                    Dim productInfo As New Dictionary(Of String, String)()
                                    productInfo("Quantity") = reader("Cantidad").ToString()
                                    productInfo("ProductName") = reader("Material").ToString()
                                    productInfo("UnidadMedida") = reader("UnidadMedida").ToString()
                                    productInfo("Motive") = reader("Motivo").ToString()
                                    ' Unlike the print overload, each product records its own
                                    ' requisition, segment and business unit, because a purchase
                                    ' list mixes lines from several requisitions.
                                    productInfo("Id_Requi") = reader("id_requi").ToString()
                                    productInfo("Segmento") = reader("Segmento").ToString()
                                    productInfo("UnidadNegocio") = reader("UnidadNegocio").ToString()

                                    ' Agregar el valor único al conjunto
                                    uniqueIdRequis.Add(reader("id_requi").ToString())

                                    ' These three values are reread from the row to key the two
                                    ' maps below.
                                    Dim observation As String = reader("observacion_solicita").ToString()
                                    Dim idRequi As String = reader("id_requi").ToString()
                                    Dim segmento As String = reader("Segmento").ToString()



                                    ' ContainsValue scans the whole map, so only the first
                                    ' observation seen for each requisition is stored. If a
                                    ' different requisition brings observation text already used
                                    ' as a key, Add throws and the outer Catch ends the method
                                    ' without a PDF.
                                    If Not observationToIdRequiMap.ContainsValue(idRequi) Then
                                        observationToIdRequiMap.Add(observation, idRequi)
                                    End If


                                    ' Keeps the first segment seen per requisition; later rows for
                                    ' the same id do not replace it.
                                    If Not idRequiToSegmentoMap.ContainsKey(idRequi) Then
                                        idRequiToSegmentoMap.Add(idRequi, segmento)
                                    End If
                                    _fullname = reader("Solicitante").ToString()
                                    _fullnameGerente = reader("Gerente").ToString()
                                    _fullnameCompras = reader("Compras").ToString()
                                    _fullnameCreador = reader("Creador").ToString()

                                    _firmaSolicitante = reader("FirmaSolicitante").ToString()
                                    _firmaGerente = reader("FirmaGerente").ToString()
                                    _firmaCompras = reader("FirmaCompras").ToString()
                                    _firmaCreador = reader("FirmaCreador").ToString()

                                    ' Products are kept in the order the procedure returned them.
                                    productsList.Add(productInfo)
                                End While
                            End If
                        End Using


                        Dim folderPath As String = "C:\\requisitions"
                        Dim pdfPath As String = Path.Combine(folderPath, $"requisicion_{DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")}.pdf")


                        If Not Directory.Exists(folderPath) Then
                            Directory.CreateDirectory(folderPath)
                        End If

                        ' Header fields still come from the last row. Per-requisition grouping
                        ' data reaches the helper only through the three collections.
                        Dim pdfHelper As New PDFRequi_Helper(_idRequi, _segmento, _fechaAuth, _unidadNegocio, _observation, _firmaSolicitante, _firmaGerente, _firmaCompras, productsList, _fullname, _fullnameGerente, _fullnameCompras, _estatus, _fullnameCreador, _firmaCreador,
                                                             uniqueIdRequis, observationToIdRequiMap, idRequiToSegmentoMap)

                        Try
                            pdfHelper.CreateListaCompraPdf(pdfPath)
                        Catch ex As SqlException
                            _message = "SQL Error: " & ex.Message
                        End Try
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Runs inside a transaction the caller supplies. This method neither opens, closes, commits
    ''' nor rolls back `conn` and `transaction`, so those stay the caller's job.
    ''' </summary>
    Public Function UpdateListaCompra(idListaCompra As Integer, transaction As SqlTransaction, conn As SqlConnection) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        ' Passing the transaction is required: a command on a connection with a pending
        ' transaction fails if its Transaction is not set.
        Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_UpdateListaCompra", conn, transaction)
            _sqlCommand.CommandType = CommandType.StoredProcedure

            _sqlCommand.Parameters.AddWithValue("@id_ListaCompra", SqlDbType.Int).Value = idListaCompra
            ' Allows 500 seconds, the longest timeout set anywhere in this class.
            _sqlCommand.CommandTimeout = 500

            Try
                ' Ejecutar el comando utilizando ExecuteReader
                Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                    ' Exceptions are caught here rather than rethrown. A caller deciding whether
                    ' to roll back must check for `_result` being Nothing or `_message` carrying
                    ' an error prefix.
                    If reader.Read() Then
                        ' Procesar el resultado del reader
                        _result = Convert.ToBoolean(reader("Result"))
                        _message = reader("SqlMessage").ToString()
                        _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                    End If
                End Using
            Catch ex As SqlException
                ' Manejar excepciones específicas de SQL Server
                _message = "SQL Error: " & ex.Message
            Catch ex As Exception
                ' Manejar otras excepciones
                _message = "Error: " & ex.Message
            End Try
        End Using
        ' No connection-state check exists here, because the caller provides an already open
        ' connection.
        Return _result
    End Function
    ''' <summary>
    ''' Calls SHOP_FixPercentages for a requisition and the purchase list it came from, and returns
    ''' the procedure's Result flag.
    ''' </summary>
    Public Function RecalculatePercentage(idRequi As Integer, idListaCompra As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_FixPercentages", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@idRequi", SqlDbType.Int).Value = idRequi
                    ' `idListaCompra` is sent under the parameter name @idListaCompraOriginal.
                    _sqlCommand.Parameters.AddWithValue("@idListaCompraOriginal", SqlDbType.Int).Value = idListaCompra

                    Try
                        ' Ejecutar el comando utilizando ExecuteReader
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            If reader.Read() Then
                                ' Procesar el resultado del reader
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Saves packaging-material data for a requisition through SHOP_RequiMaterialEmpaque. It
    ''' returns Result and leaves the procedure's InsertedId in `_insertedId`.
    ''' </summary>
    Public Function SaveRequiMaterialEmpaque(idRequi As Integer, idUsuario As Integer, idMoneda As Integer, codigoAlmacen As String, tipoCambio As Double, idProveedor As Integer, idPrioridad As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_RequiMaterialEmpaque", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@idRequi", SqlDbType.Int).Value = idRequi
                    _sqlCommand.Parameters.AddWithValue("@IdUsuario", SqlDbType.Int).Value = idUsuario
                    _sqlCommand.Parameters.AddWithValue("@moneda", SqlDbType.Int).Value = idMoneda
                    _sqlCommand.Parameters.AddWithValue("@tipoCambio", SqlDbType.Float).Value = tipoCambio
                    _sqlCommand.Parameters.AddWithValue("@IdProveedor", SqlDbType.Int).Value = idProveedor
                    _sqlCommand.Parameters.AddWithValue("@IdPrioridad", SqlDbType.Int).Value = idPrioridad
                    ' `codigoAlmacen` is the only string input; a Nothing value here is passed to
                    ' AddWithValue as is.
                    _sqlCommand.Parameters.AddWithValue("@CodigoAlmacen", SqlDbType.NVarChar).Value = codigoAlmacen

                    Try
                        ' Ejecutar el comando utilizando ExecuteReader
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            If reader.Read() Then
                                ' Procesar el resultado del reader
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Takes the same seven inputs as `SaveRequiMaterialEmpaque` and binds them the same way, but
    ''' runs a different procedure.
    ''' </summary>
    Public Function SaveRequiMaterialEmpaqueEdit(idRequi As Integer, idUsuario As Integer, idMoneda As Integer, codigoAlmacen As String, tipoCambio As Double, idProveedor As Integer, idPrioridad As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                ' Only the procedure name differs from the method above; the parameter list and
                ' result handling are identical.
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_SavePartidasLista", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@idRequi", SqlDbType.Int).Value = idRequi
                    _sqlCommand.Parameters.AddWithValue("@IdUsuario", SqlDbType.Int).Value = idUsuario
                    _sqlCommand.Parameters.AddWithValue("@moneda", SqlDbType.Int).Value = idMoneda
                    _sqlCommand.Parameters.AddWithValue("@tipoCambio", SqlDbType.Float).Value = tipoCambio
                    _sqlCommand.Parameters.AddWithValue("@IdProveedor", SqlDbType.Int).Value = idProveedor
                    _sqlCommand.Parameters.AddWithValue("@IdPrioridad", SqlDbType.Int).Value = idPrioridad
                    _sqlCommand.Parameters.AddWithValue("@CodigoAlmacen", SqlDbType.NVarChar).Value = codigoAlmacen

                    Try
                        ' Ejecutar el comando utilizando ExecuteReader
                        Using reader As SqlDataReader = _sqlCommand.ExecuteReader()
                            If reader.Read() Then
                                ' Procesar el resultado del reader
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Loads status totals for an optional date range. It uses the same fill, Result-column check
    ''' and date formatting as the filter overload of `GetRequisicionDetalle`.
    ''' </summary>
    Public Function GetTotalRequisInStatus(Optional ByVal fechaInicio As Date? = Nothing, Optional ByVal fechaFin As Date? = Nothing, Optional ByVal typeDateSearch As Integer = 0) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_GetTotalRequisInStatus", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure

                    _sqlCommand.Parameters.AddWithValue("@typeDateSearch", SqlDbType.Int).Value = typeDateSearch

                    ' Dates are again sent as year/day/month strings, and a missing date leaves
                    ' its parameter out of the command.
                    If fechaInicio.HasValue Then
                        Dim inicio As String = fechaInicio.Value.ToString("yyyy/dd/MM")
                        _sqlCommand.Parameters.AddWithValue("@fechaInicio", SqlDbType.DateTime).Value = inicio
                    End If
                    If fechaFin.HasValue Then
                        Dim fin As String = fechaFin.Value.ToString("yyyy/dd/MM")
                        _sqlCommand.Parameters.AddWithValue("@fechaFin", SqlDbType.DateTime).Value = fin
                    End If


                    Try
                        Dim adapter As New SqlDataAdapter(_sqlCommand)
                        adapter.Fill(_dataTable)
                        ' True means `_dataTable` holds totals; a Result column instead signals a
                        ' status row whose SqlMessage is copied to `_message`.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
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
    ''' Sends a caller-built table of line items to SHOP_OrderWithMissingMaterial as one
    ''' table-valued parameter and loads whatever rows come back.
    ''' </summary>
    Public Function CreateOrderWithMissingMaterial(dataTable As DataTable) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using _sqlConnection As SqlConnection = OpenSqlConnection()
            If _sqlConnection.State = ConnectionState.Open Then
                Using _sqlCommand As SqlCommand = New SqlCommand("SHOP_OrderWithMissingMaterial", _sqlConnection)
                    _sqlCommand.CommandType = CommandType.StoredProcedure
                    ' The table's columns must match the procedure's table type, or the
                    ' SqlException Catch below records the mismatch.
                    _sqlCommand.Parameters.AddWithValue("@partidas", SqlDbType.Structured).Value = dataTable
                    Try
                        Dim adapter As New SqlDataAdapter(_sqlCommand)
                        adapter.Fill(_dataTable)
                        ' Same rule as the other fills: rows without a Result column mean success.
                        ' Zero rows makes Rows(0) throw, which is caught as "Error: ".
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If
                    Catch ex As SqlException
                        ' Manejar excepciones específicas de SQL Server
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        ' Manejar otras excepciones
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _result = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using
        ' Returns True, an error string, or Nothing. On Nothing, `_message` says why.
        Return _result
    End Function
End Class
