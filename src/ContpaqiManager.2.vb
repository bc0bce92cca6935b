Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' One instance keeps the outcome of its last call in _dataTable, _result and _message. Every Get
''' method resets them first, so read them before making the next call.
''' </summary>
Public Class ContpaqiManager

    ''' <summary>
    ''' This is read when the object is created. A missing "REQUISDb" entry makes ConnectionStrings
    ''' return Nothing, so construction fails with NullReferenceException.
    ''' </summary>
    Private _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString

    Public _dataTable As DataTable = New DataTable()
    Public _result As Object = Nothing ' Variable to store the result from SQL
    Public _message As String = String.Empty
    Private _insertedId As Integer = -1 ' To store the inserted request ID

    ''' <summary>
    ''' Open failures are only written to the console and never thrown. Callers must check State
    ''' before use and still dispose the returned connection.
    ''' </summary>
    Public Function OpenSqlConnection() As SqlConnection
        ' Create a new SQL connection
        Dim connection As New SqlConnection(_connectionString)

        ' Try to open the connection and catch any exceptions
        Try
            connection.Open()

        Catch sqlEx As SqlException
            ' Handle SQL-specific errors (e.g., invalid server, database, or credentials)
            Console.WriteLine("SQL Error: " & sqlEx.Message)
        Catch ex As Exception
            ' Handle other possible exceptions
            Console.WriteLine("Error: " & ex.Message)
        End Try

        ' Return the connection (even if it was not opened successfully)
        Return connection
    End Function

    ' Method to get currency options from the database
    Public Function GetMonedas(idUnidadNegocio As Integer)

        ' Returns True when rows came back without a "Result" column. Returns Nothing when the
        ' query or row handling failed, with the text in _message. Returns an error string when
        ' the connection could not be opened. The rows stay in _dataTable.
        _dataTable = New DataTable()
        _result = Nothing ' Variable to store the result from SQL
        _message = String.Empty
        _insertedId = -1 ' To store the inserted request ID

        Using connection As SqlConnection = OpenSqlConnection()
            ' Ensure the connection was opened successfully
            If connection.State = ConnectionState.Open Then
                ' Define the command to execute the stored procedure
                Using cmd As New SqlCommand("PAQ_GetMonedas", connection)
                    cmd.CommandType = CommandType.StoredProcedure

                    ' Add parameters for the stored procedure as needed
                    cmd.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        ' Create a DataAdapter to fill the DataTable
                        Dim adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(_dataTable)

                        ' Check if we got any rows back
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            ' Process the results as needed (assuming only one result set is expected)
                            _result = True
                        Else
                            ' Reached when no rows came back or the procedure returned a "Result"
                            ' column. With zero rows, Rows(0) throws, the catch below records that
                            ' text instead, and _result stays Nothing.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If

                    Catch sqlEx As SqlException
                        _message = "SQL Error: " & sqlEx.Message

                    Catch ex As Exception
                        _message = "Error: " & ex.Message

                    End Try

                End Using

            Else
                ' Handle case where the connection failed
                _result = "Error: Unable to open SQL connection."
            End If

        End Using

        ' No need to explicitly close the connection, the 'Using' block handles that

        Return _result
    End Function


    ''' <summary>
    ''' On any failure the tuple keeps its defaults ("", "", 0). Check _result for True to tell
    ''' success apart, because a failed connection leaves it Nothing rather than False.
    ''' </summary>
    Public Function GetCodigoProveedor(idUnidadNegocio As Integer, idProveedor As Integer) As (String, String, Integer)

        _message = String.Empty
        _result = Nothing ' Variable to store the result from SQL
        _insertedId = -1
        ' Declara una variable que almacenará el resultado
        Dim codigoResult As String = ""  ' Aquí guardaremos el código del proveedor.
        Dim razonSocial As String = ""
        Dim idMoneda As Integer = 0

        Using connection As SqlConnection = OpenSqlConnection()
            ' Ensure the connection was opened successfully
            If connection.State = ConnectionState.Open Then
                ' Define the command to execute the stored procedure
                Using cmd As New SqlCommand("PAQ_GetCodigoProveedor", connection)
                    cmd.CommandType = CommandType.StoredProcedure

                    ' Add parameters for the stored procedure as needed
                    cmd.Parameters.AddWithValue("@IdProveedor", idProveedor)
                    cmd.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        ' Only the first row of the result set is read; further rows are ignored.
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            ' Check if data is returned and handle it accordingly
                            If reader.Read() Then
                                ' Assuming CCODIGOCLIENTE, CIDMONEDA and CRAZONSOCIAL exist in the result set
                                If Not reader.IsDBNull(reader.GetOrdinal("CCODIGOCLIENTE")) Then

                                    ' Obtiene los valores de las columnas
                                    codigoResult = reader("CCODIGOCLIENTE").ToString()
                                    ' A null CIDMONEDA becomes "" and Integer.Parse throws. The
                                    ' catch then sets _result to False while the tuple still
                                    ' carries the code read on the line above.
                                    idMoneda = Integer.Parse(reader("CIDMONEDA").ToString())
                                    razonSocial = reader("CRAZONSOCIAL").ToString()

                                    _result = True

                                Else
                                    ' Only CCODIGOCLIENTE is checked for null; the other two
                                    ' columns are read without a check.
                                    _message = "No se encontró el código del proveedor."
                                    _result = False
                                End If
                            Else
                                _message = "No se encontraron resultados."
                                _result = False
                            End If
                        End Using

                    Catch sqlEx As SqlException
                        ' Manejo de errores SQL
                        _result = False
                        _message = "SQL Error: " & sqlEx.Message

                    Catch ex As Exception
                        ' Manejo de otros errores
                        _result = False
                        _message = "Error: " & ex.Message

                    End Try

                End Using

            Else
                ' Handle case where the connection failed
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        ' No need to explicitly close the connection, the 'Using' block handles that

        ' Retorna una tupla con el código, la razón social y el idMoneda
        Return (codigoResult, razonSocial, idMoneda)

    End Function

    ''' <summary>
    ''' Returns "" on every failure and also when the stored series is itself empty, so use _result
    ''' to tell these apart. A failed connection leaves _result Nothing.
    ''' </summary>
    Public Function GetLastSerieOfProvider(idUnidadNegocio As Integer, idProveedor As Integer)

        _message = String.Empty
        _result = Nothing ' Variable to store the result from SQL
        _insertedId = -1
        ' Declara una variable que almacenará el resultado
        Dim serieDocto As String = ""  ' Aquí guardaremos la serie del documento.

        Using connection As SqlConnection = OpenSqlConnection()
            ' Ensure the connection was opened successfully
            If connection.State = ConnectionState.Open Then
                ' Define the command to execute the stored procedure
                Using cmd As New SqlCommand("PAQ_GetLastSerie", connection)
                    cmd.CommandType = CommandType.StoredProcedure

                    ' Add parameters for the stored procedure as needed
                    cmd.Parameters.AddWithValue("@IdProveedor", idProveedor)
                    cmd.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            ' Check if data is returned and handle it accordingly
                            If reader.Read() Then
                                ' Assuming CSERIEDOCUMENTO exists in the result set
                                If Not reader.IsDBNull(reader.GetOrdinal("CSERIEDOCUMENTO")) Then

                                    ' Only the first row returned is used, so which series counts
                                    ' as the last one is decided by the procedure's ordering.
                                    serieDocto = reader("CSERIEDOCUMENTO").ToString()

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
                        ' Manejo de errores SQL
                        _result = False
                        _message = "SQL Error: " & sqlEx.Message

                    Catch ex As Exception
                        ' Manejo de otros errores
                        _result = False
                        _message = "Error: " & ex.Message

                    End Try

                End Using

            Else
                ' Handle case where the connection failed
                _message = "Error: Unable to open SQL connection."
            End If

        End Using

        ' No need to explicitly close the connection, the 'Using' block handles that

        Return serieDocto
    End Function

    ' Method to get warehouse options from the database
    Public Function GetAlmacenes(idUnidadNegocio As Integer)

        ' Same contract as GetMonedas: True, Nothing with the text in _message, or an error string
        ' when the connection fails. The rows land in _dataTable.
        _dataTable = New DataTable()
        _result = Nothing ' Variable to store the result from SQL
        _message = String.Empty
        _insertedId = -1 ' To store the inserted request ID

        Using connection As SqlConnection = OpenSqlConnection()
            ' Ensure the connection was opened successfully
            If connection.State = ConnectionState.Open Then
                ' Define the command to execute the stored procedure
                Using cmd As New SqlCommand("PAQ_GetAlmacenes", connection)
                    cmd.CommandType = CommandType.StoredProcedure

                    ' Add parameters for the stored procedure as needed
                    cmd.Parameters.AddWithValue("@IdUnidadNegocio", idUnidadNegocio)

                    Try
                        ' Create a DataAdapter to fill the DataTable
                        Dim adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(_dataTable)

                        ' Check if we got any rows back
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            ' Process the results as needed (assuming only one result set is expected)
                            _result = True
                        Else
                            ' With zero rows, Rows(0) throws and the catch records the exception
                            ' text instead of a procedure message.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If

                    Catch sqlEx As SqlException
                        _message = "SQL Error: " & sqlEx.Message

                    Catch ex As Exception
                        _message = "Error: " & ex.Message

                    End Try

                End Using

            Else
                ' Handle case where the connection failed
                _result = "Error: Unable to open SQL connection."
            End If

        End Using

        ' No need to explicitly close the connection, the 'Using' block handles that

        Return _result
    End Function


End Class
