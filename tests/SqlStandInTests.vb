Imports System.Data.SqlClient

' The SQL Server stand-in (stubs/TdsServer): SqlClient talks TDS to it and MariaDB answers. Each test goes
' through the program's own connection (Modulo.conexion, MARS on) or its manager classes.
Public Class SqlStandInTests
    Private Shared Function Conn() As SqlConnection
        If conexion Is Nothing OrElse conexion.State <> ConnectionState.Open Then abrirConexion()
        usuarioRegistrado("compras") ' sets usuarioID
        Return conexion
    End Function

    <Fact>
    Public Sub LoginLookupReadsColumnsByOrdinalWithTheirTypes()
        Using rd = New SqlCommand("Select * from Usuarios where nombre_usuario='compras'", Conn()).ExecuteReader()
            Assert.True(rd.Read())
            Assert.Equal(usuarioID, rd.GetInt32(0))
            Assert.Equal("compras", rd.GetString(1))
        End Using
    End Sub

    <Fact>
    Public Sub SecondReaderRunsWhileTheFirstIsOpen()
        Dim names As New List(Of String)
        Using rd = New SqlCommand("SELECT id_usuario FROM Usuarios ORDER BY id_usuario", Conn()).ExecuteReader()
            While rd.Read()
                Dim c2 As New SqlCommand("SELECT nombre_usuario FROM [REQUISDb].[dbo].[Usuarios] WHERE id_usuario = @id", Conn())
                c2.Parameters.AddWithValue("@id", rd(0))
                names.Add(CStr(c2.ExecuteScalar()))
            End While
        End Using
        Assert.Contains("compras", names)
        Assert.Equal(CInt(New SqlCommand("SELECT COUNT(*) FROM Usuarios", Conn()).ExecuteScalar()), names.Count)
    End Sub

    <Fact>
    Public Sub TSqlConstructsAreTranslated()
        Dim cmd As New SqlCommand("SELECT TOP 1 Etiqueta = nombre_usuario + ' / ' + ISNULL(NULL, N'sin correo'), CONVERT(varchar(10), id_usuario) AS txt, GETDATE() AS ahora FROM dbo.Usuarios WHERE nombre_usuario = @n", Conn())
        cmd.Parameters.AddWithValue("@n", "compras")
        Using rd = cmd.ExecuteReader()
            Assert.True(rd.Read())
            Assert.Equal("compras / sin correo", rd("Etiqueta"))
            Assert.Equal(usuarioID.ToString(), rd("txt"))
            Assert.IsType(Of Date)(rd("ahora"))
            Assert.False(rd.Read())
        End Using
        Dim n = CInt(New SqlCommand("SELECT COUNT(*) FROM Usuarios", Conn()).ExecuteScalar())
        Assert.Equal((n + 1).ToString("00000"), New SqlCommand("SELECT FORMAT(COUNT(*) + 1, '00000') FROM Usuarios", Conn()).ExecuteScalar())
    End Sub

    <Fact>
    Public Sub DayFirstDatesIdentityBatchAndUpdateFromJoin()
        Dim ins As New SqlCommand("INSERT INTO TipoCambio (TasaCambio, fecha_tipoCambio) VALUES (@t, @f); SELECT SCOPE_IDENTITY()", Conn())
        ins.Parameters.AddWithValue("@t", 17.25D)
        ins.Parameters.AddWithValue("@f", "05/03/2024 13:14:15")
        Dim id = Convert.ToInt32(ins.ExecuteScalar())
        Dim upd As New SqlCommand("UPDATE TipoCambio SET TasaCambio = @t FROM TipoCambio TC INNER JOIN Usuarios U ON U.id_usuario = @u WHERE TC.id_tipoCambio = @id", Conn())
        upd.Parameters.AddWithValue("@t", 18.5D) : upd.Parameters.AddWithValue("@u", usuarioID) : upd.Parameters.AddWithValue("@id", id)
        Assert.Equal(1, upd.ExecuteNonQuery())
        Using rd = New SqlCommand("SELECT TasaCambio, fecha_tipoCambio FROM TipoCambio WHERE id_tipoCambio = " & id, Conn()).ExecuteReader()
            Assert.True(rd.Read())
            Assert.Equal(18.5D, rd.GetDecimal(0))
            Assert.Equal(New Date(2024, 3, 5, 13, 14, 15), rd.GetDateTime(1))
        End Using
        Assert.Equal(1, New SqlCommand("DELETE TipoCambio WHERE id_tipoCambio = " & id, Conn()).ExecuteNonQuery())
    End Sub

    <Fact>
    Public Sub ProcedureWithTableValuedParameter()
        Dim dt As New DataTable()
        dt.Columns.Add("ConceptoXml_Id", GetType(Integer)) : dt.Columns.Add("id_producto", GetType(Integer)) : dt.Columns.Add("id_detalle", GetType(Integer))
        dt.Rows.Add(9901, 1, 5) : dt.Rows.Add(9902, 2, DBNull.Value)
        Dim fm As New FacturasManager()
        Assert.True(CBool(fm.CreateAsoc_ConceptoAndFactura(dt)), fm._message)
        Dim cmd As New SqlCommand("SELECT COUNT(*) FROM SHOP_CtrlProductoConcepto WHERE ConceptoXml_Id IN (9901, 9902) AND id_producto IS NOT NULL", Conn())
        Assert.Equal(2, CInt(cmd.ExecuteScalar()))
        Dim db As New DbManager()
        db.GetRequisByDpt(New Date(2020, 1, 1), New Date(2030, 12, 31), New List(Of Integer) From {1}, New List(Of Integer) From {1, 2})
        Assert.DoesNotContain("Error", db._message)
    End Sub

    <Fact>
    Public Sub ServerErrorRaisesSqlExceptionAndConnectionStaysUsable()
        Dim ex = Assert.Throws(Of SqlException)(Sub() Call New SqlCommand("SELECT columna_inexistente FROM Usuarios", Conn()).ExecuteNonQuery())
        Assert.Contains("columna_inexistente", ex.Message)
        Assert.Equal("compras", New SqlCommand("SELECT nombre_usuario FROM Usuarios WHERE nombre_usuario = 'compras'", Conn()).ExecuteScalar())
    End Sub
End Class
