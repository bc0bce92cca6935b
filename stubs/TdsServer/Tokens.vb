' Stand-in for SQL Server (TDS to SqlClient, work handed to MariaDB): writer of the TDS response
' tokens (LOGINACK, ENVCHANGE, COLMETADATA, ROW, DONE, ERROR) with the column types SqlClient reads.
Imports System.Globalization
Imports System.IO
Imports System.Numerics
Imports System.Text

Public Class Tokens
    Private ReadOnly ms As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(ms, Encoding.Unicode)
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function

    Public Shared Function DoneOnly(status As Integer) As Byte()
        Dim t As New Tokens()
        t.Done(&HFD, status, 0, 0)
        Return t.ToArray()
    End Function

    Private Sub BVar(s As String)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(type As Byte, value As String)
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + value.Length * 2)) : w.Write(type) : BVar(value) : w.Write(CByte(0))
    End Sub

    Public Sub EnvCollation()
        w.Write(CByte(&HE3)) : w.Write(CUShort(8)) : w.Write(CByte(7)) : w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
    End Sub

    Public Sub LoginAck()
        Const name = "Microsoft SQL Server"
        w.Write(CByte(&HAD)) : w.Write(CUShort(10 + name.Length * 2)) : w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4}) : BVar(name) : w.Write(New Byte() {15, 0, 7, &HD0})
    End Sub

    ''' <summary>DONE (FD), DONEPROC (FE) or DONEINPROC (FF); status 1 more, 2 error, 0x10 count valid.</summary>
    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(curCmd)) : w.Write(count)
    End Sub

    Public Sub ReturnStatus(v As Integer)
        w.Write(CByte(&H79)) : w.Write(v)
    End Sub

    Public Sub [Error](number As Integer, msg As String, proc As String)
        If msg.Length > 2000 Then msg = msg.Substring(0, 2000)
        w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + 2 + 1 + proc.Length * 2 + 4))
        w.Write(number) : w.Write(CByte(1)) : w.Write(CByte(16))
        w.Write(CUShort(msg.Length)) : w.Write(Encoding.Unicode.GetBytes(msg))
        ' The server name is left empty and the line number is always 1, where SQL Server reports
        ' its instance name and the line that failed.
        BVar("") : BVar(proc) : w.Write(1)
    End Sub

    ' Column kinds sent to SqlClient: I int, L bigint, B bit, D decimal, F float, T datetime, S nvarchar(4000), M nvarchar(max)
    Public Class Col
        Public Name As String, Kind As Char, Prec As Byte, Scale As Byte
    End Class

    Public Sub ColMetadata(cols As List(Of Col))
        w.Write(CByte(&H81)) : w.Write(CUShort(cols.Count))
        For Each c In cols
            w.Write(0) : w.Write(CUShort(1)) ' user type, flags: nullable
            Select Case c.Kind
                Case "I"c : w.Write(New Byte() {&H26, 4})
                Case "L"c : w.Write(New Byte() {&H26, 8})
                Case "B"c : w.Write(New Byte() {&H68, 1})
                Case "F"c : w.Write(New Byte() {&H6D, 8})
                Case "T"c : w.Write(New Byte() {&H6F, 8})
                Case "D"c : w.Write(New Byte() {&H6A, 17, c.Prec, c.Scale})
                Case "S"c : w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Collation)
                Case Else : w.Write(CByte(&HE7)) : w.Write(CUShort(&HFFFF)) : w.Write(Collation)
            End Select
            BVar(c.Name)
        Next
    End Sub

    Public Sub Row(cols As List(Of Col), vals As Object())
        w.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            Dim v = vals(i), c = cols(i)
            ' A datetime before 1753 is sent as NULL instead of being refused, since the datetime
            ' type sent cannot hold it.
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse (c.Kind = "T"c AndAlso CDate(v).Year < 1753) Then
                If c.Kind = "S"c Then
                    w.Write(CUShort(&HFFFF))
                ElseIf c.Kind = "M"c Then
                    w.Write(ULong.MaxValue)
                Else
                    w.Write(CByte(0))
                End If
                Continue For
            End If
            Select Case c.Kind
                Case "I"c : w.Write(CByte(4)) : w.Write(Convert.ToInt32(v))
                Case "L"c : w.Write(CByte(8)) : w.Write(Convert.ToInt64(v))
                Case "B"c : w.Write(CByte(1)) : w.Write(CByte(If(Convert.ToBoolean(v), 1, 0)))
                Case "F"c : w.Write(CByte(8)) : w.Write(Convert.ToDouble(v))
                Case "T"c
                    Dim d = CDate(v)
                    Dim days = (d.Date - New Date(1900, 1, 1)).Days
                    Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0)))
                    If ticks >= 25920000 Then days += 1 : ticks = 0
                    w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
                Case "D"c
                    Dim dv = Convert.ToDecimal(v)
                    Dim digits = Math.Round(Math.Abs(dv), c.Scale).ToString("F" & c.Scale, CultureInfo.InvariantCulture).Replace(".", "")
                    Dim mag = BigInteger.Parse(digits).ToByteArray()
                    Dim b(15) As Byte
                    Array.Copy(mag, b, Math.Min(16, mag.Length))
                    w.Write(CByte(17)) : w.Write(CByte(If(dv < 0, 0, 1))) : w.Write(b)
                Case "S"c
                    Dim bytes = Encoding.Unicode.GetBytes(Str(v))
                    w.Write(CUShort(bytes.Length)) : w.Write(bytes)
                Case Else
                    Dim bytes = Encoding.Unicode.GetBytes(Str(v))
                    w.Write(CULng(bytes.Length))
                    If bytes.Length > 0 Then w.Write(bytes.Length) : w.Write(bytes)
                    w.Write(0)
            End Select
        Next
    End Sub

    Public Shared Function Str(v As Object) As String
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function
End Class
