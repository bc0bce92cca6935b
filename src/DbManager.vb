' Wraps the SQL Server data access for suppliers, products, invoices, requisitions and dashboard
' figures in one class whose public fields report the outcome of the last call. Most methods
' follow the same path. They clear _dataTable, _result, _message and _insertedId, get a connection
' from OpenSqlConnection and check that it is Open. They then run a stored procedure or a
' parameterised query and report through those fields instead of throwing. Query methods fill
' _dataTable and judge success by whether the result set has a Result column, while write methods
' read Result, SqlMessage and InsertedId from one row. Because this state lives in shared instance
' fields, a caller has to read _dataTable and _message before making the next call, which
' overwrites them, and one instance should not serve two callers at the same time.
Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' Holds no connection between calls. Each method opens its own connection and disposes it through
''' Using, so an instance can live a long time while its result fields change with every call.
''' </summary>
Public Class DbManager

    ''' <summary>
    ''' Read once, when the instance is constructed. If the configuration has no entry named
    ''' REQUISDb, the indexer returns Nothing and reading ConnectionString throws, so construction
    ''' fails before any method can run.
    ''' </summary>
    Private _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' Query methods assign a new DataTable here instead of clearing the old one. A table a caller
    ''' took from an earlier call therefore keeps its rows after later calls, and every query starts
    ''' from an empty schema.
    ''' </summary>
    Public _dataTable As New DataTable
    ''' <summary>
    ''' This is the status of the last call. Query methods set it to True on success, and leave it
    ''' Nothing when the procedure answered with an error row, an exception was caught or the
    ''' connection would not open. Write methods set it from the procedure's Result column instead.
    ''' Connection failures are reported in _message.
    ''' </summary>
    Public _result As Object = Nothing
    ''' <summary>
    ''' Cleared to an empty string at the start of each call. Afterwards it holds the procedure's
    ''' SqlMessage, the fixed Spanish text for an empty result, or an exception message prefixed
    ''' with "SQL Error: " or "Error: ".
    ''' </summary>
    Public _message As String = String.Empty
    ''' <summary>
    ''' Set only by the write methods, from the InsertedId column of the row they read. It stays -1
    ''' when that value is DBNull, when no row came back or when the call failed, and the query
    ''' methods reset it to -1 as well.
    ''' </summary>
    Private _insertedId As Integer = -1

    ''' <summary>
    ''' Returns the connection whether or not Open succeeded, so callers must test State before they
    ''' use it. The caller owns the returned object and disposes it with Using.
    ''' </summary>
    Public Function OpenSqlConnection() As SqlConnection
        Dim sqlConnection = New SqlConnection(_connectionString)
        Try
            sqlConnection.Open()
        Catch sqlError As SqlException
            ' Failures are only written to the console, so the caller never sees this text.
            ' Callers that find the connection closed store their own generic message in _message
            ' instead.
            Console.WriteLine("SQL Error: " & sqlError.Message)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
        ' After a failed Open the connection is still in the Closed state. That state is what the
        ' callers' State checks detect.
        Return sqlConnection
    End Function

    ''' <summary>
    ''' This loads suppliers into _dataTable, optionally narrowed to one id and a search text. It
    ''' returns True when the query succeeded, even with no rows, Nothing when the procedure reported an error, the call
    ''' failed or the connection could not be opened.
    ''' </summary>
    Public Function GetProviders(Optional ByVal providerID As Integer? = Nothing, Optional search As String = "") As Object

        ' Every field is reset before any work, so a failure part-way through can never leave a
        ' status from the previous call. For example, a stale True stays cleared when the
        ' connection fails.
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        ' The Using block disposes the connection, and so returns it to the pool, on every path
        ' through the method, including after an exception has been caught.
        Using sqlConnection = OpenSqlConnection()

            ' When the connection is not open the command is never built. _result stays Nothing
            ' and only _message explains the failure.
            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("FIN_GetProviders_Requi", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    ' @idUnidadNegocio is sent only when unidadNegocioUsuario equals 4. For any
                    ' other value the parameter is left out and the procedure falls back to its
                    ' own default for it.
                    If unidadNegocioUsuario = 4 Then sqlCommand.Parameters.AddWithValue("@idUnidadNegocio", unidadNegocioUsuario)
                    ' An empty providerID boxes to Nothing. A parameter whose Value is Nothing is
                    ' not sent to a stored procedure, so the procedure must supply a default for
                    ' @Provider_ID when no id is given.
                    sqlCommand.Parameters.AddWithValue("@Provider_ID", providerID)
                    sqlCommand.Parameters.AddWithValue("@Search", search)

                    Try

                        ' The connection is already open, so Fill uses it and leaves it open. The
                        ' Using block around it closes it afterwards.
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        ' The procedures signal an error by returning a row with Result and
                        ' SqlMessage columns in place of data. The mere presence of a Result
                        ' column is therefore the failure test, whatever its value is.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            ' An empty result is still a success. _result becomes True and the
                            ' Spanish no-records text goes to _message, so callers can tell an
                            ' empty result apart from a failure by checking _result.
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            ' Only the first error row is read. If the procedure returned a Result
                            ' column but no rows, Rows(0) throws, and the general catch below
                            ' reports that exception in place of a SqlMessage.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        ' Exceptions are caught here and not rethrown, so _result stays Nothing
                        ' and the caller learns of the failure only through _message.
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        ' The method returns the shared field itself. The value is True or Nothing, and the rows
        ' are read from _dataTable.
        Return _result

    End Function

    ''' <summary>
    ''' Works like GetProviders, but the supplier id is required and no business-unit parameter is
    ''' sent. The rows end up in _dataTable, and the same Result-column rule decides between True
    ''' and Nothing.
    ''' </summary>
    Public Function GetHistoryProviders(providerID As Integer, Optional search As String = "") As Object

        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_ProvidersHistory", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@Provider_ID", providerID)
                    sqlCommand.Parameters.AddWithValue("@Search", search)

                    Try

                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function


    ''' <summary>
    ''' Each Boolean goes to the procedure as a bit flag that selects a product group, alongside two
    ''' free-text filters: one for the name and one for the code.
    ''' </summary>
    Public Function GerProductos(ByVal vertodos As Boolean, ByVal materialEmpaqueAgro As Boolean, ByVal articulosEmpaque As Boolean, ByVal articulosAlimentos As Boolean, ByVal articulosEmpacadora As Boolean, Optional search As String = "", Optional searchCodigo As String = "") As Object

        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetProductos", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@vertodos", vertodos)
                    sqlCommand.Parameters.AddWithValue("@search", search)
                    sqlCommand.Parameters.AddWithValue("@searchCode", searchCodigo)
                    sqlCommand.Parameters.AddWithValue("@materialEmpaqueAgro", materialEmpaqueAgro)
                    sqlCommand.Parameters.AddWithValue("@articulosEmpaque", articulosEmpaque)
                    sqlCommand.Parameters.AddWithValue("@articulosAlimentos", articulosAlimentos)
                    sqlCommand.Parameters.AddWithValue("@articulosEmpacadora", articulosEmpacadora)
                    Try

                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        ' This method does not tell an empty result from a non-empty one. Zero
                        ' rows without a Result column still give True and leave _message empty,
                        ' where the other query methods would write the no-records text.
                        If Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Returns the table directly instead of a status. Neither _result nor _insertedId is reset, so
    ''' both keep whatever the previous call left in them, and a failure shows only as an empty
    ''' table together with text in _message.
    ''' </summary>
    Public Function GetProductsByList(IdLista As Integer) As DataTable
        _dataTable = New DataTable
        ' The connection State is not checked here. If OpenSqlConnection could not open it, Fill
        ' tries to open the closed connection again itself and throws, and the catch blocks below
        ' record that.
        _message = String.Empty

        Using sqlConnection = OpenSqlConnection()
            ' The joins are inner joins. A detail row whose list has no principal Archivos row, or
            ' whose principal row has no matching Moneda, is dropped. Only the principal quotation
            ' is joined, so each line comes once however many files the list has. The column named
            ' Id_Proveedor carries M.simbologia from Moneda, not a supplier id.
            Using sqlCommand = New SqlCommand("SELECT  det.cantidad AS Cantidad, 
                P.prod_nombre AS Producto,
                det.precio_unitario AS Precio,
                det.importe AS Importe,
                M.simbologia AS Id_Proveedor
                FROM requisicion_detalle det
                JOIN Productos P ON det.producto = P.id_producto
                JOIN Archivos A ON det.id_ListaCompra = A.id_ListaCompra AND A.opc_Principal = 1
                JOIN Moneda M ON A.id_Moneda = M.id_Moneda 
                WHERE det.id_ListaCompra = @IdLista", sqlConnection)

                sqlCommand.CommandType = CommandType.Text
                ' The parameter is declared explicitly as Int instead of being inferred, so the
                ' query compares id_ListaCompra against an integer value.
                sqlCommand.Parameters.Add("@IdLista", SqlDbType.Int).Value = IdLista

                Try
                    Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                    dataAdapter.Fill(_dataTable)
                Catch sqlError As SqlException
                    _message = "SQL Error: " & sqlError.Message
                Catch ex As Exception
                    _message = "Error: " & ex.Message
                End Try

            End Using
        End Using

        Return _dataTable
    End Function

    ''' <summary>
    ''' Returns one row for each distinct combination of supplier name, address and city found on
    ''' the list's detail lines. The supplier table is read from another database through a
    ''' three-part name.
    ''' </summary>
    Public Function GetProviderByList(IdLista As Integer) As DataTable
        _dataTable = New DataTable
        _message = String.Empty

        Using sqlConnection = OpenSqlConnection()
            ' Only ProviderName, Address and City come from the table. Estado, Pais, Contacto and
            ' Proveedor are bracketed literal strings, the same on every row, so they never carry
            ' supplier data.
            Using sqlCommand = New SqlCommand("Select distinct P.ProviderName, P.Address, P.City, '[Estado], [CP]' AS Estado, '[Pais]' as Pais,'[Nombre Contacto Proveedor]' as Contacto, '[Correo Proveedor]' as Proveedor from BD_RenveMex.dbo.UTIL_Provider P join requisicion_detalle req  on P.Provider_ID = req.id_proveedor 
                where req.id_ListaCompra = @IdLista", conexion)

                sqlCommand.CommandType = CommandType.Text
                sqlCommand.Parameters.Add("@IdLista", SqlDbType.Int).Value = IdLista

                Try
                    Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                    ' Any failure, including one raised by the connection object the command uses,
                    ' ends in the catch blocks and leaves _dataTable empty, with the reason in
                    ' _message.
                    dataAdapter.Fill(_dataTable)
                Catch sqlError As SqlException
                    _message = "SQL Error: " & sqlError.Message
                Catch ex As Exception
                    _message = "Error: " & ex.Message
                End Try

            End Using
        End Using

        Return _dataTable
    End Function

    ''' <summary>
    ''' The three scores are sent as floating-point values and idUserCreated records who created the
    ''' supplier. The procedure's reply row sets _result and _message and reports the new id in
    ''' _insertedId.
    ''' </summary>
    Public Function InsertProvider(providerName As String, RFC As String, address As String, city As String, contactName As String, respondTime As Double, evaluationPrice As Double, evaluationQuality As Double, idUserCreated As Integer) As Object

        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("FIN_InsertProvider_Requi", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@ProviderName", providerName)
                    sqlCommand.Parameters.AddWithValue("@RFC", RFC)
                    sqlCommand.Parameters.AddWithValue("@Address", address)
                    sqlCommand.Parameters.AddWithValue("@City", city)
                    sqlCommand.Parameters.AddWithValue("@ContactName", contactName)
                    sqlCommand.Parameters.AddWithValue("@RespondTime", respondTime)
                    sqlCommand.Parameters.AddWithValue("@EvaluationPrice", evaluationPrice)
                    sqlCommand.Parameters.AddWithValue("@EvaluationQuality", evaluationQuality)
                    sqlCommand.Parameters.AddWithValue("@IdUserCreated", idUserCreated)

                    Try

                        ' Only the first row of the first result set is read. If the procedure
                        ' returns no row at all, _result stays Nothing and _message stays empty,
                        ' which matches neither the success case nor a reported error.
                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                ' The columns are read one after another. If Result and SqlMessage
                                ' are present but InsertedId is missing, _result already holds the
                                ' Boolean when the lookup throws, and _message is then replaced
                                ' with the "Error: " text.
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                ' DBNull is checked before the conversion, because Convert.ToInt32
                                ' cannot convert DBNull. A reply with Result 1 and InsertedId NULL
                                ' therefore leaves _result True and _insertedId -1.
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Takes the same fields as InsertProvider plus the target providerID, and records the
    ''' modifying user in place of the creating one. The reply is read the same way, including
    ''' InsertedId, which stays -1 when the procedure sends NULL.
    ''' </summary>
    Public Function UpdateProvider(providerID As Integer, providerName As String, RFC As String, address As String, city As String, contactName As String, respondTime As Double, evaluationPrice As Double, evaluationQuality As Double, idUserModified As Integer) As Object

        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("FIN_UpdateProvider_Requi", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@Provider_ID", providerID)
                    sqlCommand.Parameters.AddWithValue("@ProviderName", providerName)
                    sqlCommand.Parameters.AddWithValue("@RFC", RFC)
                    sqlCommand.Parameters.AddWithValue("@Address", address)
                    sqlCommand.Parameters.AddWithValue("@City", city)
                    sqlCommand.Parameters.AddWithValue("@ContactName", contactName)
                    sqlCommand.Parameters.AddWithValue("@RespondTime", respondTime)
                    sqlCommand.Parameters.AddWithValue("@EvaluationPrice", evaluationPrice)
                    sqlCommand.Parameters.AddWithValue("@EvaluationQuality", evaluationQuality)
                    sqlCommand.Parameters.AddWithValue("@IdUserModified", idUserModified)

                    Try

                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' When no user id is given, the optional IdUserModified sends 0. The procedure's Result column
    ''' decides the returned Boolean.
    ''' </summary>
    Public Function DisableProvider(providerID As Integer, Optional IdUserModified As Integer = 0) As Object

        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("FIN_DisableProvider_Requi", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@Provider_ID", providerID)
                    sqlCommand.Parameters.AddWithValue("@IdUserModified", IdUserModified)

                    Try

                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Chooses between two procedures. When the user's business unit is 4 and
    ''' asociarFacturaServicio is set, the external-invoice procedure runs; every other case runs
    ''' FIN_GetFacturas_Requi.
    ''' </summary>
    Public Function GetFacturas(ByVal idListCompra As Integer, Optional search As String = "") As Object
        Dim sp As String
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then
                ' The non-short-circuit And evaluates both operands. The outcome matches AndAlso
                ' here because both operands are plain values with no side effects.
                If unidadNegocioUsuario = 4 And asociarFacturaServicio Then
                    sp = "FIN_GetFacturasExterno"
                Else
                    sp = "FIN_GetFacturas_Requi"
                End If
                Using sqlCommand = New SqlCommand(sp, sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@Search", search)
                    ' @IdListaCompra is sent only when asociarFacturaServicio is False. With the
                    ' flag set, whichever procedure runs receives only @Search, and idListCompra
                    ' is not used.
                    If asociarFacturaServicio = False Then sqlCommand.Parameters.AddWithValue("@IdListaCompra", idListCompra)


                    Try

                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Links one invoice, identified by xmlId, to one purchase list. Success or failure comes only
    ''' from the Result column of the procedure's reply row.
    ''' </summary>
    Public Function AsocFacturaRequi(ByVal xmlId As Integer, ByVal listaCompraId As Integer, ByVal idUserCreated As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("FIN_MultipleFacturaRelate", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@Xml_Id", xmlId)
                    sqlCommand.Parameters.AddWithValue("@id_ListaCompra", listaCompraId)
                    sqlCommand.Parameters.AddWithValue("@IdUserCreated", idUserCreated)

                    Try

                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Looks up the purchase list that owns one detail line. It returns 0 when no line matches,
    ''' when the query fails or when the connection cannot open, so 0 can never be told apart from
    ''' an error by the return value; _message is the place to look.
    ''' </summary>
    Public Function GetIdListaCompra(IdPartida As Integer) As Integer
        Dim idListaCompra As Integer = 0
        ' _dataTable and _insertedId are left as they were. _result is cleared here and never set
        ' again in this method.
        _result = Nothing
        _message = String.Empty

        Using sqlConnection = OpenSqlConnection()
            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SELECT id_ListaCompra  FROM requisicion_detalle WHERE id_detalle = @idpartida", sqlConnection)
                    sqlCommand.CommandType = CommandType.Text
                    sqlCommand.Parameters.AddWithValue("@idpartida", SqlDbType.Int).Value = IdPartida

                    Try
                        Using dataReader = sqlCommand.ExecuteReader()
                            If dataReader.Read() Then
                                ' Only the first matching row is read. If id_ListaCompra were
                                ' NULL, Convert.ToInt32 would throw and the general catch would
                                ' record the error while the method still returns 0.
                                idListaCompra = Convert.ToInt32(dataReader("id_ListaCompra"))
                            End If
                        End Using
                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using
            Else
                _message = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return idListaCompra
    End Function


    ''' <summary>
    ''' Sends only the list id to the procedure, which removes the invoice link for that list. The
    ''' reply row drives _result, _message and _insertedId in the same way as the other write
    ''' methods.
    ''' </summary>
    Public Function RemoveFacturaRequi(ByVal listaCompraId As Integer, ByVal idUserCreated As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_RemoveFactura", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    sqlCommand.Parameters.AddWithValue("@id_ListaCompra", listaCompraId)
                    Try
                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Returns the filled table for the purchase order itself. _result is cleared and then never
    ''' set, so callers judge the outcome from the rows and from _message.
    ''' </summary>
    Public Function GetOrdenCompra(ByVal IdListaCompra As Integer) As DataTable
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetPurchaseOrder", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    sqlCommand.Parameters.AddWithValue("@idLista", IdListaCompra)
                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        ' On a connection failure or an exception the caller receives an empty table, never
        ' Nothing.
        Return _dataTable

    End Function

    ''' <summary>
    ''' Returns a path string, not the status. It is the empty string when no file matched, when the
    ''' procedure reported an error, or when anything failed; _result still records True or Nothing
    ''' as in the other query methods.
    ''' </summary>
    Public Function GetFile(ByVal groupId As Integer, ByVal extension As String) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1
        Dim uriPath As String = ""
        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("UTIL_GetFiles_Requi", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    sqlCommand.Parameters.AddWithValue("@GroupFile_ID", groupId)
                    sqlCommand.Parameters.AddWithValue("@Extension", extension)

                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True

                            Dim dr As DataRow = _dataTable.Rows(0)
                            ' The FacturasPath setting is used as a format string with {0}
                            ' replaced by the first row's FileName. For example, a setting of
                            ' "D:\Docs\{0}" with FileName "a.xml" gives "D:\Docs\a.xml". Only the
                            ' first row is used, even when several match.
                            uriPath = String.Format(ConfigurationManager.AppSettings("FacturasPath"), dr("FileName"))

                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        ' If the FacturasPath setting is missing, String.Format receives Nothing and throws. The
        ' general catch records that error, and the method returns the empty path.
        Return uriPath

    End Function

    ''' <summary>
    ''' Reads only Result and SqlMessage from the reply. _insertedId therefore stays -1 whatever the
    ''' procedure returns.
    ''' </summary>
    Public Function DeleteRequisicion(ByVal idRequi As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()


            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("DeleteRequisition", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@id_requi", idRequi)

                    Try

                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString

                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Runs a direct UPDATE instead of a procedure. Unlike the other methods, it sets _result to
    ''' False on an exception, so Nothing here means only that the connection failed.
    ''' </summary>
    Public Function ChangeFechaRecepcion(ByVal fechaRecepcion As Date, ByVal id_detalle As Integer) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()


            If sqlConnection.State = ConnectionState.Open Then

                Try
                    ' The Try begins before the command is built, so an error while building the
                    ' command or its parameters is reported the same way as an error while running
                    ' it.
                    Using sqlCommand = New SqlCommand("UPDATE requisicion_detalle SET fecha_recepcion = @fechaRecepcion WHERE id_detalle = @idDetalle", sqlConnection)
                        sqlCommand.Parameters.AddWithValue("@fechaRecepcion", fechaRecepcion)
                        sqlCommand.Parameters.AddWithValue("@idDetalle", id_detalle)
                        ' ExecuteScalar runs the UPDATE, and its return value is ignored.
                        sqlCommand.ExecuteScalar()
                        ' True means only that the statement ran without error. An id_detalle that
                        ' matches no row still gives True, because the number of affected rows is
                        ' never checked.
                        _result = True
                    End Using
                Catch sqlError As SqlException
                    _message = "SQL Error: " & sqlError.Message
                    _result = False
                Catch ex As Exception
                    _message = "Error: " & ex.Message
                    _result = False
                End Try
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function
    'ChangeRequiProduct
    Public Function ChangeProducts(ByVal idProductActual As Integer, ByVal idProductNew As Integer) As Object
        ' Passes the current and the new product id to ChangeRequiProduct, which does the
        ' replacement. The outcome is read from the procedure's reply row, including InsertedId.
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()


            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("ChangeRequiProduct", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    sqlCommand.Parameters.AddWithValue("@id_producto", idProductActual)
                    sqlCommand.Parameters.AddWithValue("@id_productoNew", idProductNew)

                    Try

                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Builds two one-column tables from the id lists and sends them as table-valued parameters,
    ''' along with the date range as text and an optional business unit. The rows land in
    ''' _dataTable, and success is judged by the same Result-column rule.
    ''' </summary>
    Public Function GetRequisByDpt(ByVal fechaInicio As Date, ByVal fechaFin As Date, ByVal segmentos As List(Of Integer), ByVal status_requi As List(Of Integer), Optional ByVal id_unidadNegocio As Integer? = Nothing) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        ' Each table has a single Integer column named id, so its shape has to match the table
        ' type the procedure declares for the parameter; a type with more columns or different
        ' columns would reject it.
        Dim dataTableSegmentos As New DataTable()
        dataTableSegmentos.Columns.Add("id", GetType(Integer))
        Dim dataTableStatus As New DataTable()
        dataTableStatus.Columns.Add("id", GetType(Integer))

        ' An empty list produces an empty table, which still goes to the procedure as a parameter
        ' with no rows, not as a missing parameter.
        For Each id In segmentos
            dataTableSegmentos.Rows.Add(id)
        Next

        For Each id In status_requi
            dataTableStatus.Rows.Add(id)
        Next

        ' Dates go to the procedure as text in year/day/month order, not as Date values. The
        ' procedure's conversion of these strings has to use the same order. In a custom format,
        ' "/" is replaced by the current culture's date separator, so the text depends on the
        ' machine's culture.
        Dim fechaInicio2 As String = fechaInicio.ToString("yyyy/dd/MM")
        Dim fechaFin2 As String = fechaFin.ToString("yyyy/dd/MM")

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetRequisByDpt", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@fechaInicio", fechaInicio2)
                    sqlCommand.Parameters.AddWithValue("@fechaFin", fechaFin2)
                    ' When id_unidadNegocio has no value it boxes to Nothing and the parameter is
                    ' not sent, so the procedure's own default for the business unit applies.
                    sqlCommand.Parameters.AddWithValue("@id_unidadNegocio", id_unidadNegocio)
                    ' AddWithValue with a DataTable infers a structured parameter. The table
                    ' type's name is not needed when the command is a stored procedure.
                    sqlCommand.Parameters.AddWithValue("@segmentosNegocio", dataTableSegmentos)
                    sqlCommand.Parameters.AddWithValue("@status_requi", dataTableStatus)

                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Takes the same inputs as GetRequisByDpt, turning the dates into the same year/day/month text
    ''' and the two id lists into tables, but runs the percentage procedure. Its rows are usually
    ''' read afterwards with ConvertRequisStatusToList.
    ''' </summary>
    Public Function GetTotalRequisPercentage(ByVal fechaInicio As Date, ByVal fechaFin As Date, ByVal segmentos As List(Of Integer), ByVal status_requi As List(Of Integer), Optional ByVal id_unidadNegocio As Integer? = Nothing) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Dim fechaInicio2 As String = fechaInicio.ToString("yyyy/dd/MM")
        Dim fechaFin2 As String = fechaFin.ToString("yyyy/dd/MM")

        Dim dataTableSegmentos As New DataTable()
        dataTableSegmentos.Columns.Add("id", GetType(Integer))
        Dim dataTableStatus As New DataTable()
        dataTableStatus.Columns.Add("id", GetType(Integer))

        For Each id In segmentos
            dataTableSegmentos.Rows.Add(id)
        Next

        For Each id In status_requi
            dataTableStatus.Rows.Add(id)
        Next

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetTotalRequisPercentage", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@fechaInicio", fechaInicio2)
                    sqlCommand.Parameters.AddWithValue("@fechaFin", fechaFin2)
                    sqlCommand.Parameters.AddWithValue("@id_unidadNegocio", id_unidadNegocio)
                    sqlCommand.Parameters.AddWithValue("@segmentosNegocio", dataTableSegmentos)
                    sqlCommand.Parameters.AddWithValue("@status_requi", dataTableStatus)

                    Try

                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Unlike the two methods above, it has no status list. Only the segment table, the date texts
    ''' and the optional business unit are sent.
    ''' </summary>
    Public Function GetRequisDelivery(ByVal fechaInicio As Date, ByVal fechaFin As Date, ByVal segmentos As List(Of Integer), Optional ByVal id_unidadNegocio As Integer? = Nothing) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Dim dataTableSegmentos As New DataTable()
        dataTableSegmentos.Columns.Add("id", GetType(Integer))


        For Each id In segmentos
            dataTableSegmentos.Rows.Add(id)
        Next

        Dim fechaInicio2 As String = fechaInicio.ToString("yyyy/dd/MM")
        Dim fechaFin2 As String = fechaFin.ToString("yyyy/dd/MM")

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetRequisDelivery", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@fechaInicio", fechaInicio2)
                    sqlCommand.Parameters.AddWithValue("@fechaFin", fechaFin2)
                    sqlCommand.Parameters.AddWithValue("@id_unidadNegocio", id_unidadNegocio)
                    sqlCommand.Parameters.AddWithValue("@segmentosNegocio", dataTableSegmentos)
                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Runs SHOP_GetRequisCost with the same date text, segment table and business-unit rules as
    ''' GetRequisDelivery. The rows end up in _dataTable.
    ''' </summary>
    Public Function GetRequisByDptCost(ByVal fechaInicio As Date, ByVal fechaFin As Date, ByVal segmentos As List(Of Integer), Optional ByVal id_unidadNegocio As Integer? = Nothing) As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Dim fechaInicio2 As String = fechaInicio.ToString("yyyy/dd/MM")
        Dim fechaFin2 As String = fechaFin.ToString("yyyy/dd/MM")

        Dim dataTableSegmentos As New DataTable()
        dataTableSegmentos.Columns.Add("id", GetType(Integer))

        For Each id In segmentos
            dataTableSegmentos.Rows.Add(id)
        Next

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetRequisCost", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@fechaInicio", fechaInicio2)
                    sqlCommand.Parameters.AddWithValue("@fechaFin", fechaFin2)
                    sqlCommand.Parameters.AddWithValue("@id_unidadNegocio", id_unidadNegocio)
                    sqlCommand.Parameters.AddWithValue("@segmentosNegocio", dataTableSegmentos)

                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' The return type varies. It is a List(Of UnidadNegocio) when rows exist, True when the
    ''' procedure returned none, and Nothing on an error or when the connection fails.
    ''' Callers must check the type before casting.
    ''' </summary>
    Public Function GetUnidadNegocio() As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Dim myList As New List(Of UnidadNegocio)()

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetUnidadNegocio", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True

                            For Each row As DataRow In _dataTable.Rows
                                ' Each row becomes one UnidadNegocio. A NULL id_unidadNegocio
                                ' would make Convert.ToInt32 throw, the general catch would record
                                ' it, and the method would then return Nothing.
                                Dim myrow As New UnidadNegocio() With {
                                    .id_unidadNegocio = Convert.ToInt32(row("id_unidadNegocio")),
                                    .nombre_unidadNegocio = row("nombre_unidadNegocio").ToString()
                                }
                                myList.Add(myrow)
                            Next
                            ' Returning from inside the nested Using blocks still disposes the
                            ' command and the connection. _result is True at this point even
                            ' though the caller receives the list instead.
                            Return myList
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Follows the pattern of GetUnidadNegocio. It returns a List(Of SegmentoNegocio) when rows
    ''' exist, True when there are none, and Nothing on an error or a failed connection.
    ''' </summary>
    Public Function GetSegmentoNegocio() As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Dim myList As New List(Of SegmentoNegocio)()

        Using sqlConnection = OpenSqlConnection()
            If sqlConnection.State = ConnectionState.Open Then
                Using sqlCommand = New SqlCommand("SHOP_GetSegmentoNegocio", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then

                            _result = True

                            For Each row As DataRow In _dataTable.Rows
                                ' no_SegmentoNegocio is converted to an integer and then back to
                                ' text, which normalises its format. A stored "007" becomes "7",
                                ' and a numeric 7 becomes "7".
                                Dim myrow As New SegmentoNegocio() With {
                                    .id_SegmentoNegocio = Convert.ToInt32(row("id_SegmentoNegocio")),
                                    .no_SegmentoNegocio = CStr(Convert.ToInt32(row("no_SegmentoNegocio"))),
                                    .id_UnidadNegocio = Convert.ToInt32(row("id_UnidadNegocio")),
                                    .segmentoNegocio = row("segmentoNegocio").ToString()
                                }
                                myList.Add(myrow)
                            Next
                            Return myList

                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then

                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    'SHOP_GetStatusRequis
    Public Function GetStatusRequis() As Object
        ' Returns a List(Of StatusRequis) when rows exist. Otherwise it returns True or Nothing,
        ' just as GetUnidadNegocio does, so callers must check the type first.
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1
        Dim myList As New List(Of StatusRequis)()

        Using sqlConnection = OpenSqlConnection()
            If sqlConnection.State = ConnectionState.Open Then
                Using sqlCommand = New SqlCommand("SHOP_GetStatusRequis", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure

                    Try
                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then

                            _result = True

                            For Each row As DataRow In _dataTable.Rows
                                ' The four tipo_ flags are converted with Convert.ToBoolean, so
                                ' they have to be bit or numeric values: any nonzero number gives
                                ' True, and DBNull throws into the general catch.
                                Dim myrow As New StatusRequis() With {
                                    .id_status = Convert.ToInt32(row("id_status")),
                                    .nombre_status = row("nombre_status").ToString(),
                                    .tipo_almacen = Convert.ToBoolean(row("tipo_almacen")),
                                    .tipo_autorizante = Convert.ToBoolean(row("tipo_autorizante")),
                                    .tipo_solicitante = Convert.ToBoolean(row("tipo_solicitante")),
                                    .tipo_validante = Convert.ToBoolean(row("tipo_validante"))
                                }
                                myList.Add(myrow)
                            Next
                            Return myList

                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then

                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function

    'SHOP_InsertEmailFailed
    Public Function InsertEmailFailed(emailAddress As String, subject As String, body As String, errorMessage As String) As Object

        ' Stores one email that could not be sent, together with the error text. The reply row
        ' follows the standard write-method handling of Result, SqlMessage and InsertedId.
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_InsertEmailFailed", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@EmailAddress", emailAddress)
                    sqlCommand.Parameters.AddWithValue("@Subject", subject)
                    sqlCommand.Parameters.AddWithValue("@Body", body)
                    sqlCommand.Parameters.AddWithValue("@ErrorMessage", errorMessage)

                    Try

                        Using dataReader = sqlCommand.ExecuteReader
                            If dataReader.Read Then
                                _result = Convert.ToBoolean(dataReader("Result"))
                                _message = dataReader("SqlMessage").ToString
                                _insertedId = If(IsDBNull(dataReader("InsertedId")), -1, Convert.ToInt32(dataReader("InsertedId")))
                            End If
                        End Using

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result
    End Function
    ''' <summary>
    ''' Compares the column names in the reader's schema, ignoring case, so it works even before
    ''' Read and when the result set has no rows.
    ''' </summary>
    Private Shared Function HasColumn(reader As SqlDataReader, name As String) As Boolean
        For i As Integer = 0 To reader.FieldCount - 1
            If String.Equals(reader.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    'SHOP_GetEmailFailed
    Public Function GetEmailFailed() As List(Of Dictionary(Of String, Object))

        ' The dictionary is created before the loop and replaced after each row, so that each list
        ' entry keeps its own set of keys.
        Dim columnList As New Dictionary(Of String, Object)

        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("SHOP_GetEmailFailed", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure

                    Try
                        Dim myListEmailFailed As New List(Of Dictionary(Of String, Object))
                        Dim sqlDataReader As SqlDataReader
                        ' The reader is read directly instead of through a DataAdapter, and the
                        ' rows are copied into dictionaries instead of _dataTable, which stays
                        ' empty for this call.
                        sqlDataReader = sqlCommand.ExecuteReader()

                        If sqlDataReader.HasRows Then
                            ' An error reply is recognised, as elsewhere, by a Result column, but
                            ' here it is checked only after HasRows has shown that there is at
                            ' least one row.
                            If Not HasColumn(sqlDataReader, "Result") Then
                                _result = True

                                Do While sqlDataReader.Read()
                                    columnList.Add("Id", sqlDataReader("Id").ToString())
                                    columnList.Add("EmailAddress", sqlDataReader("EmailAddress").ToString())
                                    columnList.Add("Subject", sqlDataReader("Subject").ToString())
                                    ' Id, EmailAddress and Subject are stored as strings. Body,
                                    ' ErrorMessage and AttemptedOn keep the reader's raw values,
                                    ' so they can be DBNull.Value and AttemptedOn keeps its
                                    ' original type.
                                    columnList.Add("Body", sqlDataReader("Body"))
                                    columnList.Add("ErrorMessage", sqlDataReader("ErrorMessage"))
                                    columnList.Add("AttemptedOn", sqlDataReader("AttemptedOn"))


                                    myListEmailFailed.Add(columnList)

                                    ' A fresh dictionary is required here, because the list holds
                                    ' a reference to the one just added. Reusing it would make the
                                    ' next Add("Id") throw for a duplicate key.
                                    columnList = New Dictionary(Of String, Object)
                                Loop
                                Return myListEmailFailed
                            Else
                                ' The error row has to be read before its SqlMessage can be
                                ' accessed.
                                sqlDataReader.Read()
                                _message = sqlDataReader("SqlMessage").ToString
                            End If

                        Else
                            If Not HasColumn(sqlDataReader, "Result") Then
                                _result = True
                                _message = "No se encontraron registros."
                            Else
                                _message = sqlDataReader("SqlMessage").ToString
                            End If
                        End If
                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using
        ' Every path except a successful read with rows returns Nothing, including the empty
        ' result that set _result to True. Callers must use _result and _message to tell these
        ' cases apart.
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a table with id_SegmentoNegocio, segmentoNegocio, Requisiciones and Entregadas columns
    ''' to RequisDepartment objects. Fields are not reset, so a missing column or a DBNull value
    ''' throws straight to the caller.
    ''' </summary>
    Public Function ConvertRequisDepartmentToList(ByVal dataTable As DataTable) As Object

        Dim myList As New List(Of RequisDepartment)

        For Each row As DataRow In dataTable.Rows
            Dim dato As New RequisDepartment() With {
                    .id_SegmentoNegocio = Convert.ToInt32(row("id_SegmentoNegocio")),
                    .segmentoNegocio = row("segmentoNegocio").ToString(),
                    .Requisiciones = Convert.ToInt32(row("Requisiciones")),
                    .Entregadas = Convert.ToInt32(row("Entregadas"))
                }
            myList.Add(dato)
        Next
        Return myList
    End Function

    ''' <summary>
    ''' Percentage goes through Convert.ToInt32, which rounds half to even. A value of 12.5 gives 12
    ''' and 13.5 gives 14, so the percentages of a set may not add up to exactly 100.
    ''' </summary>
    Public Function ConvertRequisStatusToList(ByVal dataTable As DataTable) As Object

        Dim myList As New List(Of RequiStatusPercentage)

        For Each row As DataRow In dataTable.Rows
            Dim dato As New RequiStatusPercentage With {
                    .id_status = Convert.ToInt32(row("id_status")),
                    .nombre_status = row("nombre_status").ToString(),
                    .Percentage = Convert.ToInt32(row("Percentage"))
                }
            myList.Add(dato)
        Next
        Return myList
    End Function

    Public Function ConvertRequisDeliveredToList(ByVal dataTable As DataTable) As Object

        Dim myList As New List(Of RequisDelivered)

        For Each row As DataRow In dataTable.Rows
            ' TotalRequisPending goes through text and CInt, while its neighbours use
            ' Convert.ToInt32. The string "7" gives 7 either way, and a fractional string is
            ' rounded half to even by CInt.
            Dim dato As New RequisDelivered With {
                    .TotalRequisDelivered = Convert.ToInt32(row("TotalRequisDelivered")),
                    .TotalRequisPending = CInt(row("TotalRequisPending").ToString()),
                    .TotalRequisToDeliver = Convert.ToInt32(row("TotalRequisToDeliver")),
                    .TotalRequisOnTime = Convert.ToInt32(row("TotalRequisOnTime")),
                    .TotalRequisDelivered_OfThePeriod = Convert.ToInt32(row("TotalRequisDelivered_OfThePeriod"))
                }
            myList.Add(dato)
        Next
        Return myList
    End Function

    ''' <summary>
    ''' Costo is rounded to a whole number by Convert.ToInt32, half to even. A cost of 1234.5 gives
    ''' 1234, 1235.5 gives 1236, and anything beyond the Int32 range throws an overflow error.
    ''' </summary>
    Public Function ConvertRequisCostList(ByVal dataTable As DataTable) As Object

        Dim myList As New List(Of RequiDepartmentCost)

        For Each row As DataRow In dataTable.Rows
            Dim dato As New RequiDepartmentCost With {
                    .id_SegmentoNegocio = Convert.ToInt32(row("id_SegmentoNegocio")),
                    .segmentoNegocio = row("segmentoNegocio").ToString(),
                    .Costo = Convert.ToInt32(row("Costo"))
                }
            myList.Add(dato)
        Next
        Return myList
    End Function

    ''' <summary>
    ''' Calls a procedure in another database through its three-part name. Only the search text is
    ''' sent, and the result is judged by the same Result-column rule.
    ''' </summary>
    Public Function GetOrdenesServicio(Optional search As String = "") As Object
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()

            If sqlConnection.State = ConnectionState.Open Then

                Using sqlCommand = New SqlCommand("[BD_TRM].[DBO].TRM_GetOrdenesServicio", sqlConnection)

                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@search", search)

                    Try

                        Dim dataAdapter = New SqlDataAdapter(sqlCommand)
                        dataAdapter.Fill(_dataTable)

                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                            _message = "No se encontraron registros."
                        Else
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If

                    Catch sqlError As SqlException
                        _message = "SQL Error: " & sqlError.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try

                End Using

            Else
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Unlike the other methods, this one opens its own connection with no Try and does not touch
    ''' _result or _message, so connection and query errors reach the caller as exceptions.
    ''' </summary>
    Public Function GetIsEditable(idRequi As Integer) As Boolean
        Dim isEditable As Boolean = False
        Dim query As String = "
        SELECT IsEditable
        FROM Requisicion
        WHERE id_requi = @id_requi
        "

        Using conn As New SqlConnection(_connectionString)
            Using cmd As New SqlCommand(query, conn)
                cmd.Parameters.Add("@id_requi", SqlDbType.Int).Value = idRequi
                conn.Open()
                Dim result = cmd.ExecuteScalar()

                ' ExecuteScalar returns Nothing when no requisition matches and DBNull when
                ' IsEditable is NULL. Both cases give False, so an unknown id cannot be told apart
                ' from a requisition that cannot be edited.
                If result IsNot Nothing AndAlso result IsNot DBNull.Value Then
                    isEditable = Convert.ToBoolean(result)
                End If
            End Using
        End Using

        Return isEditable
    End Function


End Class
