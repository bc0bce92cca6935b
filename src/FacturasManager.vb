' Runs stored procedures on the REQUISDb connection to read invoice concepts, save concept–invoice
' links and read a purchase list's invoice date and warehouse. All three public methods first
' reset the shared status fields. They then open a connection through OpenSqlConnection, go on
' only if it is open, run one procedure, and record the outcome in _result and _message. Callers
' read those fields after the call, together with _dataTable or _insertedId. Exceptions raised
' while running a procedure are caught and turned into _message text.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class FacturasManager
    Private ReadOnly _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' Only GetConceptosFactura fills this table. CreateAsoc_ConceptoAndFactura replaces it with an
    ''' empty one, and GetFacturaLista leaves it as it was.
    ''' </summary>
    Public _dataTable As New DataTable
    ''' <summary>
    ''' This is untyped. Nothing means no outcome was recorded, for example when the insert
    ''' procedure returns no row.
    ''' </summary>
    Public _result
    Public _message As String = String.Empty
    ''' <summary>
    ''' -1 means no id was returned. It is reset to -1 before each call.
    ''' </summary>
    Private _insertedId As Integer = -1


    ''' <summary>
    ''' The connection is returned even when Open fails, because the failure is only written to the
    ''' console. Callers therefore check State before using it.
    ''' </summary>
    Private Function OpenSqlConnection() As SqlConnection
        Dim sqlConnection = New SqlConnection(_connectionString)

        Try
            sqlConnection.Open()
        Catch ex As SqlException
            Console.WriteLine("SQL Error: " & ex.Message)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try

        Return sqlConnection
    End Function


    Function GetConceptosFactura(xmlId As Integer)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()
            If sqlConnection.State = ConnectionState.Open Then
                Using sqlCommand As New SqlCommand("SHOP_GetConceptosFactura", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure
                    sqlCommand.Parameters.AddWithValue("@Xml_Id", SqlDbType.Structured).Value = xmlId


                    Try
                        Dim adapter As New SqlDataAdapter(sqlCommand)
                        adapter.Fill(_dataTable)

                        ' Rows without a Result column count as concept data. A Result column
                        ' marks a status row from the procedure instead.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            _result = True
                        Else
                            ' In this branch _result stays Nothing and the first row's SqlMessage
                            ' becomes the message.
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                        End If

                    Catch ex As SqlException
                        _message = "SQL Error: " & ex.Message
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


    Function CreateAsoc_ConceptoAndFactura(conceptosTable As DataTable)
        _dataTable = New DataTable
        _result = Nothing
        _message = String.Empty
        _insertedId = -1

        Using sqlConnection = OpenSqlConnection()
            If sqlConnection.State = ConnectionState.Open Then
                Using sqlCommand As New SqlCommand("SHOP_InsertCtrlConceptoFactura", sqlConnection)
                    sqlCommand.CommandType = CommandType.StoredProcedure
                    ' ADO.NET infers a structured, table-valued parameter from a DataTable, so the
                    ' whole table travels as one argument.
                    sqlCommand.Parameters.AddWithValue("@ctrlConceptos", conceptosTable)

                    Try
                        Using rdr As SqlDataReader = sqlCommand.ExecuteReader()
                            ' Only the first row is read. If there is no row, _result stays
                            ' Nothing and _message stays empty.
                            If rdr.Read() Then
                                _result = Convert.ToBoolean(rdr("Result"))
                                _message = rdr("SqlMessage").ToString()
                                ' A null InsertedId maps to -1, the same value as the reset state.
                                _insertedId = If(IsDBNull(rdr("InsertedId")), -1, Convert.ToInt32(rdr("InsertedId")))
                            End If
                        End Using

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
    ''' Returns the invoice date and the warehouse code. _result tells whether they are real values.
    ''' </summary>
    Function GetFacturaLista(ByVal idListaCompra) As (String, String)
        _message = String.Empty
        _result = Nothing
        _insertedId = -1
        Dim factura As DateTime
        Dim almacen As String = ""

        Using sqlConnection = OpenSqlConnection()
            If sqlConnection.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_GetFacturaLista", sqlConnection)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@idListaCompra", idListaCompra)

                    Try
                        Using reader As SqlDataReader = cmd.ExecuteReader()

                            If reader.Read() Then
                                ' A row whose DateFactura is null counts as a failure, and the
                                ' warehouse is not read.
                                If Not reader.IsDBNull(reader.GetOrdinal("DateFactura")) Then
                                    factura = Convert.ToDateTime(reader("DateFactura"))
                                    almacen = reader("CCODIGOALMACEN").ToString()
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
                _message = "Error: Unable to open SQL connection."
            End If
        End Using

        ' If no date was read, factura is still DateTime.MinValue, so a failure still returns a
        ' date string along with an empty warehouse. The date is formatted with the current
        ' culture's short pattern.
        Return (factura.ToShortDateString(), almacen)
    End Function

End Class
