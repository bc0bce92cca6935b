' Runs three stored procedures against the REQUISDb connection, and each call opens its own
' connection through OpenSqlConnection and disposes it with Using. Each public method first resets
' the shared _result, _message and _insertedId fields, and the first two also reset _dataTable. It
' then fills them from the procedure's reply, so callers read the outcome from those fields after
' the call returns. Exceptions are caught and turned into _message text instead of being rethrown.
' As a result, an instance holds only the last call's state, and overlapping calls on one instance
' overwrite each other's results.
Imports System.Data.SqlClient
Imports System.Configuration

Public Class FacturasManager
    ''' <summary>
    ''' Read once per instance as a field initializer. A missing "REQUISDb" entry makes the lookup
    ''' return Nothing, and reading ConnectionString on it throws during construction.
    ''' </summary>
    Private _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    Public _dataTable As New DataTable
    Public _result As Object = Nothing
    Public _message As String = String.Empty 'SQL message.
    ''' <summary>
    ''' -1 means no id. Every method resets it, and only CreateAsoc_ConceptoAndFactura sets another
    ''' value.
    ''' </summary>
    Private _insertedId As Integer = -1 'Id returned by the last insert.

    ''' <summary>
    ''' Returns the connection even when Open fails, writing the error only to the console, so
    ''' callers must check State before using it, as each public method here does.
    ''' </summary>
    Private Function OpenSqlConnection() As SqlConnection
        Dim conn As New SqlConnection(_connectionString)
        Try
            'Open Sql Connection.
            conn.Open()
        Catch sqlEx As SqlException
            Console.WriteLine("SQL Error: " & sqlEx.Message)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
        Return conn
    End Function

    ''' <summary>
    ''' Sets _result to True when the procedure returns rows without a "Result" column. Otherwise
    ''' _result stays Nothing and _message takes SqlMessage from the first row. The returned rows
    ''' stay in _dataTable for the caller.
    ''' </summary>
    Public Function GetConceptosFactura(xmlId As Integer)
        _dataTable = New DataTable()
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using connection As SqlConnection = OpenSqlConnection()
            If connection.State = ConnectionState.Open Then
                Using command As New SqlCommand("SHOP_GetConceptosFactura", connection)
                    command.CommandType = CommandType.StoredProcedure
                    ' The Value assignment replaces the enum given to AddWithValue, so @Xml_Id
                    ' carries xmlId, with its SQL type inferred from that Integer.
                    command.Parameters.AddWithValue("@Xml_Id", SqlDbType.Structured).Value = xmlId
                    Try
                        Dim dataAdapter As New SqlDataAdapter(command)
                        ' An empty result falls into the Else branch, where Rows(0) throws. The
                        ' generic Catch then sets _message and leaves _result Nothing.
                        dataAdapter.Fill(_dataTable)
                        'Handle unexcepted error from sql.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            ' Done!
                            _result = True
                        Else
                            'If an error occurred, get the error message from the first row.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If
                    Catch sqlEx As SqlException
                        _message = "SQL Error: " & sqlEx.Message
                    Catch ex As Exception
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: No se pudo establecer la conexión a sql."
            End If
        End Using

        Return _result
    End Function
    ''' <summary>
    ''' Sends conceptosTable as a table-valued parameter, since AddWithValue infers Structured from
    ''' a DataTable, and reads one status row of Result, SqlMessage and InsertedId. If no row comes
    ''' back, the fields keep their reset values and the method returns Nothing.
    ''' </summary>
    Public Function CreateAsoc_ConceptoAndFactura(conceptosTable As DataTable)
        _dataTable = New DataTable()
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using connection As SqlConnection = OpenSqlConnection()
            If connection.State = ConnectionState.Open Then
                Using command As New SqlCommand("SHOP_InsertCtrlConceptoFactura", connection)
                    command.CommandType = CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@ctrlConceptos", conceptosTable)
                    Try
                        Using reader As SqlDataReader = command.ExecuteReader()
                            If reader.Read() Then
                                _result = Convert.ToBoolean(reader("Result"))
                                _message = reader("SqlMessage").ToString()
                                ' A null id maps to -1, the same value as the reset, so it reads
                                ' the same as no insert.
                                _insertedId = If(IsDBNull(reader("InsertedId")), -1, Convert.ToInt32(reader("InsertedId")))
                            End If
                        End Using
                    Catch sqlEx As SqlException
                        _message = "SQL Error: " & sqlEx.Message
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
    ''' Returns the invoice date and CCODIGOALMACEN for a purchase list, with _result and _message
    ''' reporting success. The untyped idListaCompra is an Object, so AddWithValue infers its SQL
    ''' type from the runtime value.
    ''' </summary>
    Public Function GetFacturaLista(idListaCompra) As (String, String)
        _message = String.Empty
        _result = Nothing
        _insertedId = -1
        Dim dateFactura As DateTime
        Dim RFC As String = ""

        'Open and close sql connection.
        Using sqlConnection As SqlConnection = OpenSqlConnection()
            'If Sql is open, continue.
            If sqlConnection.State = ConnectionState.Open Then
                'New sql command using the store procedure.
                Using getFacturalistaCommand As New SqlCommand("SHOP_GetFacturaLista", sqlConnection)
                    'Declare command as sp.
                    getFacturalistaCommand.CommandType = CommandType.StoredProcedure
                    'Add sp parameters.
                    getFacturalistaCommand.Parameters.AddWithValue("@idListaCompra", idListaCompra)
                    'Test sql procedure.
                    Try
                        'Execute and declare a reader to handle the sql response.
                        Using reader As SqlDataReader = getFacturalistaCommand.ExecuteReader()
                            'If got data.
                            If reader.Read() Then
                                ' Only the first row is read. A null DateFactura skips
                                ' CCODIGOALMACEN as well, leaving RFC empty.
                                If Not reader.IsDBNull(reader.GetOrdinal("DateFactura")) Then
                                    'Get facturalista.
                                    dateFactura = Convert.ToDateTime(reader("DateFactura"))
                                    RFC = reader("CCODIGOALMACEN").ToString()
                                    'Output as true if foud a lista to take the dataTime and not retunr the error message.
                                    _result = True
                                Else
                                    _message = "No se encontró ninguna serie del proveedor."
                                    _result = False
                                End If

                            Else
                                _message = "No se encontraron resultados."
                                _result = False
                            End If
                        End Using
                    Catch sqlEx As SqlException
                        _result = False
                        _message = "SQL Error: " & sqlEx.Message
                    Catch ex As Exception
                        _result = False
                        _message = "Error: " & ex.Message
                    End Try
                End Using
                'Conn unable to connect.
            Else
                ' _result stays Nothing here, while the other failure paths set it to False.
                _message = "Error: Unable to open SQL connection."
            End If
        End Using

        ' On any failure dateFactura keeps DateTime.MinValue, so the first string is that date in
        ' the current culture's short form rather than empty. Callers should check _result first.
        Return (dateFactura.ToShortDateString, RFC)


    End Function
End Class
