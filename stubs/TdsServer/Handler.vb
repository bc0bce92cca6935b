' Stand-in for SQL Server (TDS to SqlClient, work handed to MariaDB): reads SQL batches and RPC
' requests (sp_executesql, stored procedures by name, table-valued parameters), runs them on
' MariaDB through MySqlConnector and encodes every result set it returns.
Imports System.Data
Imports System.IO
Imports System.Text
Imports MySqlConnector

Public Class Handler
    Implements IDisposable
    Private ReadOnly conn As MySqlConnection

    Public Sub New(database As String)
        conn = New MySqlConnection(MyConnBase & "Database=" & database)
        conn.Open()
    End Sub

    Public Function Execute(type As Byte, data As Byte()) As Byte()
        Dim t As New Tokens()
        Dim isRpc = type = 3
        Try
            Dim r As New BinaryReader(New MemoryStream(data), Encoding.Unicode)
            r.ReadBytes(r.ReadInt32() - 4) ' ALL_HEADERS
            If type = 1 Then
                Dim text = Encoding.Unicode.GetString(r.ReadBytes(data.Length - CInt(r.BaseStream.Position)))
                RunText(t, text, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), False)
            ElseIf isRpc Then
                Dim nameLen = r.ReadUInt16()
                Dim name = If(nameLen = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2)))
                r.ReadUInt16() ' option flags
                Dim ps As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                Dim order As New List(Of Object)
                While r.BaseStream.Position < data.Length
                    Dim pname = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                    r.ReadByte() ' status flags
                    Dim v = Wire.ReadValue(r, Wire.ReadTypeInfo(r))
                    order.Add(v)
                    If pname <> "" Then ps(pname.TrimStart("@"c)) = v
                End While
                If name = "#10" OrElse name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    RunText(t, CStr(order(0)), ps, True)
                Else
                    RunProc(t, name, ps)
                End If
            Else
                ' Requests other than a batch (1) or RPC (3), transaction manager requests among
                ' them, get a bare DONE and do nothing, whereas SQL Server acts on them.
                t.Done(&HFD, 0, 0, 0)
                Return t.ToArray()
            End If
        Catch ex As Exception
            Console.WriteLine("  error: " & If(TypeOf ex Is MySqlException OrElse TypeOf ex Is TranslateException, ex.Message, ex.ToString()))
            ' Errors carry 50000 plus the MariaDB error number, or 50000 alone, with state 1 and
            ' class 16, never SQL Server's own message numbers.
            t.Error(If(TypeOf ex Is MySqlException, 50000 + CType(ex, MySqlException).Number, 50000), ex.Message, "")
            t.Done(If(isRpc, &HFE, &HFD), 2, 0, 0)
            Return t.ToArray()
        End Try
        Return t.ToArray()
    End Function

    Private Sub RunText(t As Tokens, text As String, ps As Dictionary(Of String, Object), isRpc As Boolean)
        Dim tr = Translator.Translate(text, ps)
        If tr.Proc IsNot Nothing Then RunProc(t, tr.Proc, tr.ProcArgs) : Return
        Run(t, tr.Sql, isRpc)
    End Sub

    ' CALL db.proc(args in MariaDB's parameter order); omitted arguments are NULL.
    Private Sub RunProc(t As Tokens, name As String, ps As Dictionary(Of String, Object))
        Dim parts = name.Replace("[", "").Replace("]", "").Split("."c)
        Dim proc = parts(parts.Length - 1)
        Dim db = If(parts.Length >= 3, parts(0), conn.Database)
        Dim names As New List(Of String)
        Using c As New MySqlCommand("SELECT PARAMETER_NAME FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA=@db AND SPECIFIC_NAME=@p AND ROUTINE_TYPE='PROCEDURE' AND ORDINAL_POSITION>0 ORDER BY ORDINAL_POSITION", conn)
            c.Parameters.AddWithValue("@db", db) : c.Parameters.AddWithValue("@p", proc)
            Using rd = c.ExecuteReader()
                While rd.Read() : names.Add(rd.GetString(0)) : End While
            End Using
        End Using
        ' A parameter the request leaves out is passed as NULL, whereas SQL Server uses the
        ' parameter's declared default or refuses the call.
        Dim args = names.Select(Function(n) Translator.Literal(If(ps.ContainsKey(n), ps(n), Nothing), True))
        Run(t, $"CALL `{db}`.`{proc}`({String.Join(", ", args)})", True)
    End Sub

    Private Sub Run(t As Tokens, sql As String, isRpc As Boolean)
        Console.WriteLine("  sql: " & sql)
        If conn.State <> ConnectionState.Open Then conn.Close() : conn.Open()
        Using c As New MySqlCommand(sql, conn) With {.CommandTimeout = 0}
            Using rd = c.ExecuteReader()
                Do
                    If rd.FieldCount > 0 Then WriteResult(t, rd, isRpc)
                Loop While rd.NextResult()
                Dim n = rd.RecordsAffected
                ' The return status is always 0, not the value the procedure returns as in SQL
                ' Server.
                If isRpc Then t.ReturnStatus(0)
                t.Done(If(isRpc, &HFE, &HFD), If(n >= 0, &H10, 0), 0, Math.Max(n, 0))
            End Using
        End Using
    End Sub

    Private Shared Sub WriteResult(t As Tokens, rd As MySqlDataReader, isRpc As Boolean)
        Dim schema = rd.GetColumnSchema()
        Dim rows As New List(Of Object())
        While rd.Read()
            Dim vals(rd.FieldCount - 1) As Object
            rd.GetValues(vals)
            rows.Add(vals)
        End While
        Dim cols As New List(Of Tokens.Col)
        For i = 0 To schema.Count - 1
            Dim sc = schema(i), ty = sc.DataType, c As New Tokens.Col With {.Name = sc.ColumnName}
            Dim idx = i
            If ty Is GetType(Boolean) OrElse (sc.DataTypeName = "BIT" AndAlso sc.ColumnSize = 1) Then
                c.Kind = "B"c
            ElseIf {GetType(SByte), GetType(Byte), GetType(Short), GetType(UShort), GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong)}.Contains(ty) Then
                ' Integer columns are typed by their values, int when all fit in 32 bits and
                ' bigint otherwise, while SQL Server always sends the declared column type.
                c.Kind = If(rows.All(Function(r) TypeOf r(idx) Is DBNull OrElse (Convert.ToDecimal(r(idx)) >= Integer.MinValue AndAlso Convert.ToDecimal(r(idx)) <= Integer.MaxValue)), "I"c, "L"c)
            ElseIf ty Is GetType(Decimal) Then
                c.Kind = "D"c
                Dim p = If(sc.NumericPrecision, 38), s = If(sc.NumericScale, 4)
                If p > 38 Then p = 38
                ' Scale is cut to at most 10 (and to the precision), so extra decimals are rounded
                ' away on output, unlike SQL Server, which keeps the declared scale.
                If s > Math.Min(p, 10) Then s = Math.Min(p, 10)
                c.Prec = CByte(Math.Max(p, 1)) : c.Scale = CByte(s)
            ElseIf ty Is GetType(Double) OrElse ty Is GetType(Single) Then
                c.Kind = "F"c
            ElseIf ty Is GetType(Date) Then
                c.Kind = "T"c
            Else
                ' Every other type, binary included, goes out as text, nvarchar(max) once any
                ' value exceeds 4000 characters, where SQL Server sends the column's own type.
                c.Kind = If(rows.Any(Function(r) Tokens.Str(r(idx)).Length > 4000), "M"c, "S"c)
            End If
            cols.Add(c)
        Next
        t.ColMetadata(cols)
        For Each r In rows : t.Row(cols, r) : Next
        t.Done(If(isRpc, &HFF, &HFD), &H11, &HC1, rows.Count)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        conn.Dispose()
    End Sub
End Class

''' <summary>Reading of parameter types and values as SqlClient sends them in RPC requests.</summary>
Public Module Wire
    Public Class TypeInfo
        Public Type As Byte, Len As Integer, Scale As Byte, Plp As Boolean, Cols As List(Of TypeInfo)
    End Class

    Public Function ReadTypeInfo(r As BinaryReader) As TypeInfo
        Dim ti As New TypeInfo With {.Type = r.ReadByte()}
        Select Case ti.Type
            Case &H30, &H32 : ti.Len = 1
            Case &H34 : ti.Len = 2
            Case &H38, &H3A, &H3B, &H7A : ti.Len = 4
            Case &H3C, &H3D, &H3E, &H7F : ti.Len = 8
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : ti.Len = -1 : r.ReadByte()
            Case &H6A, &H6C : ti.Len = -1 : r.ReadByte() : r.ReadByte() : ti.Scale = r.ReadByte()
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                ti.Len = -2
                ti.Plp = r.ReadUInt16() = &HFFFF
                If ti.Type <> &HA5 AndAlso ti.Type <> &HAD Then r.ReadBytes(5)
            Case &HF3
                For i = 1 To 3 : r.ReadBytes(r.ReadByte() * 2) : Next
                ti.Cols = New List(Of TypeInfo)
                Dim n = r.ReadUInt16()
                If n <> &HFFFF Then
                    For i = 1 To n
                        r.ReadInt32() : r.ReadUInt16()
                        ti.Cols.Add(ReadTypeInfo(r))
                        r.ReadBytes(r.ReadByte() * 2)
                    Next
                End If
                Do
                    Dim tok = r.ReadByte()
                    If tok = 0 Then Exit Do
                    Dim cnt = r.ReadUInt16()
                    r.ReadBytes(cnt * If(tok = &H10, 3, 2))
                Loop
            Case Else
                Throw New TranslateException($"parameter type 0x{ti.Type:X2} not supported")
        End Select
        Return ti
    End Function

    ''' <summary>A .NET value, DBNull, or for a table-valued parameter a List of rows (Object()).</summary>
    Public Function ReadValue(r As BinaryReader, ti As TypeInfo) As Object
        If ti.Type = &HF3 Then
            Dim rows As New List(Of Object())
            While r.ReadByte() = 1
                rows.Add(ti.Cols.Select(Function(c) ReadValue(r, c)).ToArray())
            End While
            Return rows
        End If
        Dim b As Byte()
        If ti.Plp Then
            If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
            Dim ms As New MemoryStream()
            Do
                Dim n = r.ReadInt32()
                If n = 0 Then Exit Do
                ms.Write(r.ReadBytes(n))
            Loop
            b = ms.ToArray()
        ElseIf ti.Len = -2 Then
            Dim n = r.ReadUInt16()
            If n = &HFFFF Then Return DBNull.Value
            b = r.ReadBytes(n)
        ElseIf ti.Len = -1 Then
            Dim n = r.ReadByte()
            If n = 0 Then Return DBNull.Value
            b = r.ReadBytes(n)
        Else
            b = r.ReadBytes(ti.Len)
        End If
        Select Case ti.Type
            Case &HE7, &HEF : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF : Return Encoding.Latin1.GetString(b)
            Case &HA5, &HAD : Return b
            Case &H24 : Return New Guid(b)
            Case &H32, &H68 : Return b(0) <> 0
            Case &H30, &H34, &H38, &H7F, &H26
                Select Case b.Length
                    Case 1 : Return CInt(b(0))
                    Case 2 : Return CInt(BitConverter.ToInt16(b, 0))
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H3B, &H3E, &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H3C, &H7A, &H6E
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H3A, &H3D, &H6F
                If b.Length = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
            Case &H6A, &H6C
                Dim m(11) As Byte
                Array.Copy(b, 1, m, 0, Math.Min(12, b.Length - 1))
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), b(0) = 0, ti.Scale)
            Case Else : Throw New TranslateException($"parameter type 0x{ti.Type:X2} not supported")
        End Select
    End Function
End Module
