' Wraps calls to stored procedures on the REQUISDb database that look up currencies, warehouses, a
' provider's code and a provider's last series. Every public method first resets the shared status
' fields, then opens its own connection through OpenSqlConnection, runs one procedure and reports
' through _result and _message, so callers read those fields right after the call and before the
' next one. The list lookups fill _dataTable and return _result. The single lookups return their
' values directly and leave them at their defaults when _result is not True.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class ContpaqiManager
    ''' <summary>
    ''' Read once per instance at construction; if the configuration has no REQUISDb entry the
    ''' indexer returns Nothing and construction fails.
    ''' </summary>
    Private _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' Only GetMonedas and GetAlmacenes replace this with a new table, so the other lookups leave
    ''' it holding the previous list.
    ''' </summary>
    Public _dataTable As New DataTable
    ''' <summary>
    ''' Untyped, so it holds True, False or Nothing; the methods differ in which of these they set
    ''' on failure, so compare against True rather than testing for False.
    ''' </summary>
    Public _result = Nothing
    Public _message As String = String.Empty
    Private _insertedId As Integer = -1

    ''' <summary>
    ''' Connection failures are not thrown from here: the error is written to the console and the
    ''' unopened connection is still returned, so each caller checks State before use and disposes
    ''' it either way.
    ''' </summary>
    Function OpenSqlConnection() As SqlConnection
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
    ''' Returns True when the query succeeded, even with no rows, and Nothing on failure, with _message set, also
    ''' when the connection did not open. The rows are in _dataTable.
    ''' </summary>
    Public Function GetMonedas(idUnidadNegocio As Integer)
        ' Reset before anything else so that a failed call cannot leave the previous call's rows,
        ' result or message visible.
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        ' Using disposes the connection on every path, including when Open failed.
        Using connection As SqlConnection = OpenSqlConnection()
            If connection.State = ConnectionState.Open Then
                Using command As New SqlCommand("PAQ_GetMonedas", connection)
                    command.CommandType = CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        Dim adapter As New SqlDataAdapter(command)
                        adapter.Fill(_dataTable)
                        ' The procedure reports an error as a result set with a Result column in
                        ' place of data. For example, a single row with Result and SqlMessage
                        ' columns sets _message from that row and leaves _result Nothing, while a
                        ' Result column with no rows leaves both _result and _message empty.
                        If Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count > 0 Then
                            ' _result stays Nothing and _message holds the procedure's text.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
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
    ''' Returns (codigo, razonSocial, idMoneda) from the first row of PAQ_GetCodigoProveedor. When
    ''' no row or a null code comes back, the tuple is ("", "", 0) and only _result and _message
    ''' tell why. When the connection does not open, _result stays Nothing rather than False.
    ''' </summary>
    Public Function GetCodigoProveedor(idUnidadNegocio As Integer, idProveedor As Integer) As (String, String, Integer)
        _message = String.Empty
        _result = Nothing
        _insertedId = -1

        Dim codigo As String = ""
        Dim razonSocial As String = ""
        Dim idMoneda As Integer = 0
        Using connection As SqlConnection = OpenSqlConnection()
            If connection.State = ConnectionState.Open Then
                Using command As New SqlCommand("PAQ_GetCodigoProveedor", connection)
                    command.CommandType = CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@IdProveedor", idProveedor)
                    command.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        Using reader As SqlDataReader = command.ExecuteReader()
                            ' Only the first row is read, and any further rows are ignored.
                            If reader.Read() Then
                                ' A row with a null code is kept apart from no row at all, so the
                                ' two cases give different messages.
                                If Not reader.IsDBNull(reader.GetOrdinal("CCODIGOCLIENTE")) Then
                                    codigo = reader("CCODIGOCLIENTE").ToString
                                    ' The value goes through ToString before parsing, so a null or
                                    ' non-numeric CIDMONEDA throws here and ends in the general
                                    ' Catch with _result False.
                                    idMoneda = Integer.Parse(reader("CIDMONEDA").ToString)
                                    razonSocial = reader("CRAZONSOCIAL").ToString
                                    _result = True
                                Else
                                    _message = "No se encontró el código del proveedor."
                                    _result = False
                                End If
                            Else
                                _message = "No se encontraron resultados."
                                _result = False
                            End If
                        End Using
                    Catch ex As SqlException
                        _result = False
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _result = False
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                _message = "Error: Unable to open SQL connection."
            End If
        End Using

        Return (codigo, razonSocial, idMoneda)
    End Function

    ''' <summary>
    ''' Returns CSERIEDOCUMENTO from the first row of PAQ_GetLastSerie, or an empty string when
    ''' there is no row, the series is null or an error occurs, with the reason in _message. The
    ''' return type is undeclared, so the String comes back as Object.
    ''' </summary>
    Public Function GetLastSerieOfProvider(idUnidadNegocio As Integer, idProveedor As Integer)
        _message = String.Empty
        _result = Nothing
        _insertedId = -1

        Dim serie As String = ""
        Using connection As SqlConnection = OpenSqlConnection()
            If connection.State = ConnectionState.Open Then
                Using command As New SqlCommand("PAQ_GetLastSerie", connection)
                    command.CommandType = CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@IdProveedor", idProveedor)
                    command.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        Using reader As SqlDataReader = command.ExecuteReader()
                            If reader.Read() Then
                                If Not reader.IsDBNull(reader.GetOrdinal("CSERIEDOCUMENTO")) Then
                                    serie = reader("CSERIEDOCUMENTO").ToString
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
                    Catch ex As SqlException
                        _result = False
                        _message = "SQL Error: " & ex.Message
                    Catch ex As Exception
                        _result = False
                        _message = "Error: " & ex.Message
                    End Try
                End Using
            Else
                ' _result is not set here, so a failed connection leaves it Nothing, unlike the
                ' False set on query failures.
                _message = "Error: Unable to open SQL connection."
            End If
        End Using

        Return serie
    End Function


    ''' <summary>
    ''' Same contract as GetMonedas: the rows land in _dataTable, and _result is True only when the
    ''' query succeeded.
    ''' </summary>
    Public Function GetAlmacenes(idUnidadNegocio As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using connection As SqlConnection = OpenSqlConnection()
            If connection.State = ConnectionState.Open Then
                Using command As New SqlCommand("PAQ_GetAlmacenes", connection)
                    command.CommandType = CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        Dim adapter As New SqlDataAdapter(command)
                        adapter.Fill(_dataTable)
                        ' This is the same check as in GetMonedas: no Result column means the rows
                        ' are data.
                        If Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        ElseIf _dataTable.Rows.Count > 0 Then
                            ' The error row's text is read from SqlMessage.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString
                        End If
                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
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
End Class
