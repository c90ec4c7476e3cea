' Stand-in for Microsoft SQL Server, which can't be had here. It listens on 127.0.0.1 and speaks
' enough TDS 7.4 for System.Data.SqlClient (no encryption): PRELOGIN, LOGIN7, SQL batches and RPC
' calls (sp_executesql and stored procedures). Every statement goes to MariaDB through
' MySqlConnector with the login's user, password and database; a stored procedure is called as
' CALL name(parameters in the RPC's order). Results come back as COLMETADATA/ROW/DONE tokens and
' MariaDB's errors as ERROR tokens.
' Usage: TdsServer <port> [MariaDB host] [MariaDB port]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports MySqlConnector

Module Program
    Public DbHost As String = "127.0.0.1"
    Public DbPort As UInteger = 3306

    Sub Main(args As String())
        If args.Length > 1 Then DbHost = args(1)
        If args.Length > 2 Then DbPort = UInteger.Parse(args(2))
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("TDS stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(AddressOf New Session(client).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

Class Session
    ' SQL_Latin1_General_CP1_CI_AS
    Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    ReadOnly client As TcpClient
    ReadOnly net As NetworkStream
    ReadOnly buf As New MemoryStream
    ReadOnly w As New BinaryWriter(buf)
    Dim db As MySqlConnection
    Dim packetSize As Integer = 4096

    Sub New(c As TcpClient)
        client = c
        net = c.GetStream()
    End Sub

    Sub Run()
        Try
            Do
                Dim type As Byte
                Dim m = ReadMessage(type)
                If m Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10 : Login(m)
                    Case &H1 : Batch(m)
                    Case &H3 : Rpc(m)
                    ' Attention is answered at once with a DONE carrying the attention flag 0x20.
                    ' Each request finishes before the next message is read, so nothing is
                    ' cancelled, unlike SQL Server, which stops the running request first.
                    Case &H6 : Done(&HFD, &H20, 0, 0)
                End Select
                Send()
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

#Region "Packets"
    Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = net.Read(b, got, n - got)
            If r = 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    ' One message may span several packets; the last has status bit 1 (EOM).
    Function ReadMessage(ByRef type As Byte) As Byte()
        Dim payload As New MemoryStream
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            type = h(0)
            Dim body = ReadExact(h(2) * 256 + h(3) - 8)
            If body Is Nothing Then Return Nothing
            payload.Write(body, 0, body.Length)
            If (h(1) And 1) = 1 Then Return payload.ToArray()
        Loop
    End Function

    ' Sends the collected tokens as a tabular result (type 4), split to the packet size.
    Sub Send()
        Dim data = buf.ToArray()
        buf.SetLength(0)
        Dim pos = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim h As Byte() = {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, id, 0}
            net.Write(h, 0, 8)
            net.Write(data, pos, n)
            pos += n
            id = CByte((id + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub
#End Region

#Region "Tokens"
    Sub BVarChar(s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ' Writes a token with a two-byte length that covers what body writes.
    Sub Token(type As Byte, body As Action)
        w.Write(type)
        Dim at = buf.Position
        w.Write(0US)
        body()
        Dim [end] = buf.Position
        buf.Position = at
        w.Write(CUShort([end] - at - 2))
        buf.Position = [end]
    End Sub

    Sub EnvChange(kind As Byte, value As String)
        Token(&HE3, Sub()
                        w.Write(kind)
                        BVarChar(value)
                        BVarChar("")
                    End Sub)
    End Sub

    Sub Done(type As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(type)
        w.Write(CUShort(status))
        w.Write(CUShort(curCmd))
        w.Write(count)
    End Sub

    Sub ErrorToken(number As Integer, severity As Byte, message As String)
        Token(&HAA, Sub()
                        w.Write(number)
                        w.Write(CByte(1))
                        w.Write(severity)
                        w.Write(CUShort(message.Length))
                        w.Write(Encoding.Unicode.GetBytes(message))
                        BVarChar("TdsServer")
                        BVarChar("")
                        w.Write(1)
                    End Sub)
    End Sub
#End Region

#Region "Login"
    Sub PreLogin()
        ' VERSION, ENCRYPTION = NOT_SUP (2), INSTOPT = 0 (instance matches), MARS = off
        Dim ids As Byte() = {0, 1, 2, 4}
        Dim data As Byte()() = {New Byte() {11, 0, 12, 56, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim offset = ids.Length * 5 + 1
        For i = 0 To ids.Length - 1
            w.Write(ids(i))
            w.Write(New Byte() {CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(data(i).Length)})
            offset += data(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each d In data
            w.Write(d)
        Next
    End Sub

    Sub Login(m As Byte())
        Dim field = Function(at As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
        ' The password's bytes have their nibbles swapped and are XORed with A5.
        Dim pw(BitConverter.ToUInt16(m, 46) * 2 - 1) As Byte
        For i = 0 To pw.Length - 1
            Dim b = m(BitConverter.ToUInt16(m, 44) + i) Xor &HA5
            pw(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim database = field(68)
        Dim csb As New MySqlConnectionStringBuilder With {.Server = DbHost, .Port = DbPort, .UserID = field(40),
            .Password = Encoding.Unicode.GetString(pw), .Database = database}
        Try
            db = New MySqlConnection(csb.ConnectionString)
            db.Open()
        Catch ex As MySqlException
            ' The number 18456 and severity 14 are SQL Server's for a failed login, but the text
            ' is MariaDB's message rather than SQL Server's "Login failed" wording.
            ErrorToken(18456, 14, ex.Message)
            Done(&HFD, 2, 0, 0)
            Return
        End Try
        packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(m, 8)))
        EnvChange(1, database)
        Token(&HE3, Sub()
                        w.Write(CByte(7))
                        w.Write(CByte(Collation.Length))
                        w.Write(Collation)
                        w.Write(CByte(0))
                    End Sub)
        Token(&HAD, Sub()
                        w.Write(CByte(1))
                        w.Write(New Byte() {&H74, 0, 0, 4})
                        BVarChar("Microsoft SQL Server")
                        w.Write(New Byte() {11, 0, 12, 56})
                    End Sub)
        EnvChange(4, packetSize.ToString())
        Done(&HFD, 0, 0, 0)
    End Sub
#End Region

#Region "Requests"
    Sub Batch(m As Byte())
        Dim skip = BitConverter.ToInt32(m, 0) ' ALL_HEADERS
        ' The batch text goes to MariaDB unchanged, so T-SQL that MariaDB lacks, such as SELECT
        ' TOP or names in square brackets, fails here although SQL Server runs it.
        Execute(New MySqlCommand(Encoding.Unicode.GetString(m, skip, m.Length - skip), db), False)
    End Sub

    Sub Rpc(m As Byte())
        Dim p = BitConverter.ToInt32(m, 0) ' ALL_HEADERS
        Dim nameLength = BitConverter.ToUInt16(m, p)
        Dim procName As String
        p += 2
        If nameLength = &HFFFF Then
            ' Of the numbered system procedures only 10, sp_executesql, is known. Others, such as
            ' sp_prepare (11) or sp_execute (12), get an empty name and are not run as SQL Server
            ' runs them.
            procName = If(BitConverter.ToUInt16(m, p) = 10, "sp_executesql", "")
            p += 2
        Else
            procName = Encoding.Unicode.GetString(m, p, nameLength * 2)
            p += nameLength * 2
        End If
        p += 2 ' option flags
        Dim cmd As New MySqlCommand With {.Connection = db}
        Dim names As New List(Of String)
        Dim values As New List(Of Object)
        Try
            While p < m.Length AndAlso m(p) <> &H80 AndAlso m(p) <> &HFF
                Dim name = Encoding.Unicode.GetString(m, p + 1, m(p) * 2)
                p += 2 + m(p) * 2 ' name and status flags
                names.Add(If(name = "", "@p" & names.Count, name))
                values.Add(ReadValue(m, p))
            End While
        Catch ex As NotSupportedException
            ErrorToken(50000, 16, ex.Message)
            Done(&HFE, 2, 0, 0)
            Return
        End Try
        Dim first = 0
        If procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            ' @stmt, then the declarations, then the values the statement names.
            cmd.CommandText = CStr(values(0))
            first = 2
        Else
            cmd.CommandText = "CALL " & procName & "(" & String.Join(", ", names) & ")"
        End If
        For i = first To names.Count - 1
            cmd.Parameters.AddWithValue(names(i), values(i))
        Next
        Execute(cmd, True)
    End Sub

    Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        Dim type = m(p)
        p += 1
        Select Case type
            Case &H26, &H68, &H6D, &H6F, &H6A, &H6C ' INTN, BITN, FLTN, DATETIMN, DECIMALN, NUMERICN
                p += 1 ' max length
                Dim scale = 0
                If type = &H6A OrElse type = &H6C Then
                    scale = m(p + 1)
                    p += 2
                End If
                Dim n As Integer = m(p)
                Dim at = p + 1
                p += 1 + n
                If n = 0 Then Return DBNull.Value
                Select Case type
                    Case &H26
                        Return If(n = 1, m(at), If(n = 2, BitConverter.ToInt16(m, at), If(n = 4, BitConverter.ToInt32(m, at), CObj(BitConverter.ToInt64(m, at)))))
                    Case &H68
                        Return m(at) <> 0
                    Case &H6D
                        Return If(n = 4, BitConverter.ToSingle(m, at), BitConverter.ToDouble(m, at))
                    Case &H6F
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(m, at)).AddTicks(CLng(BitConverter.ToUInt32(m, at + 4) * 100000L / 3))
                    Case Else
                        Dim magnitude = New BigInteger(m.Skip(at + 1).Take(n - 1).Concat({CByte(0)}).ToArray())
                        Dim value = CDec(magnitude) / CDec(BigInteger.Pow(10, scale))
                        Return If(m(at) = 0, -value, value)
                End Select
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim enc = If(type = &HE7 OrElse type = &HEF, Encoding.Unicode, Encoding.Latin1)
                Dim maxLength = BitConverter.ToUInt16(m, p)
                p += 7 ' max length, collation
                If maxLength = &HFFFF Then ' PLP: total length, then chunks ending with a 0 chunk
                    If BitConverter.ToUInt64(m, p) = ULong.MaxValue Then
                        p += 8
                        Return DBNull.Value
                    End If
                    p += 8
                    Dim text As New MemoryStream
                    Do
                        Dim chunk = BitConverter.ToInt32(m, p)
                        p += 4
                        If chunk = 0 Then Exit Do
                        text.Write(m, p, chunk)
                        p += chunk
                    Loop
                    Return enc.GetString(text.ToArray())
                End If
                Dim length = BitConverter.ToUInt16(m, p)
                p += 2
                If length = &HFFFF Then Return DBNull.Value
                p += length
                Return enc.GetString(m, p - length, length)
            Case Else
                ' Parameter types outside those above, such as uniqueidentifier, varbinary or
                ' datetime2, end the call with error 50000 here, while SQL Server accepts them.
                Throw New NotSupportedException("TDS stand-in: parameter type 0x" & type.ToString("X2") & " is not supported")
        End Select
    End Function

    ' Sends each result set of cmd; inside an RPC the sets end with DONEINPROC and the call with
    ' RETURNSTATUS and DONEPROC.
    Sub Execute(cmd As MySqlCommand, inProc As Boolean)
        Dim mark = buf.Length
        Try
            Using r = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then
                        Dim rows = SendResult(r)
                        Done(CByte(If(inProc, &HFF, &HFD)), &H11, &HC1, rows)
                        mark = buf.Length
                    End If
                Loop While r.NextResult()
                r.Close()
                Dim affected = r.RecordsAffected
                If inProc Then
                    w.Write(CByte(&H79))
                    ' The return status is always 0 and no output parameters are sent back, unlike
                    ' SQL Server, which returns the procedure's RETURN value and its output
                    ' values.
                    w.Write(0)
                End If
                Done(CByte(If(inProc, &HFE, &HFD)), If(affected >= 0, &H10, 0), 0, Math.Max(affected, 0))
            End Using
        Catch ex As Exception
            buf.SetLength(mark)
            ' Error numbers are MariaDB's, so code that tests SqlException.Number against SQL
            ' Server's numbers sees a different number: a duplicate key gives MariaDB's 1062, not
            ' SQL Server's 2627.
            ErrorToken(If(TypeOf ex Is MySqlException, CType(ex, MySqlException).Number, 50000), 16, ex.Message)
            Done(CByte(If(inProc, &HFE, &HFD)), 2, 0, 0)
        End Try
    End Sub

    ' Column types: text NVARCHAR(4000), integers INTN, decimal DECIMALN(38, scale), date and
    ' time DATETIMN, boolean BITN, floating point FLTN; anything else is sent as its text.
    Function SendResult(r As MySqlDataReader) As Long
        Dim schema = r.GetColumnSchema()
        Dim kinds(r.FieldCount - 1) As Char
        Dim scales(r.FieldCount - 1) As Integer
        w.Write(CByte(&H81))
        w.Write(CUShort(r.FieldCount))
        For i = 0 To r.FieldCount - 1
            w.Write(0)
            w.Write(CUShort(1)) ' nullable
            ' Smaller integers are widened to INT and Single to an 8-byte float, so SqlDataReader
            ' reads them as Int32 and Double. GetByte, GetInt16 or GetFloat then fail where SQL
            ' Server's tinyint, smallint or real would work, and every decimal is declared with
            ' precision 38.
            Select Case Type.GetTypeCode(r.GetFieldType(i))
                Case TypeCode.Int32, TypeCode.Int16, TypeCode.UInt16, TypeCode.Byte, TypeCode.SByte
                    kinds(i) = "i"c
                    w.Write(New Byte() {&H26, 4})
                Case TypeCode.Int64, TypeCode.UInt32, TypeCode.UInt64
                    kinds(i) = "l"c
                    w.Write(New Byte() {&H26, 8})
                Case TypeCode.Decimal
                    kinds(i) = "d"c
                    scales(i) = If(schema(i).NumericScale, 0)
                    w.Write(New Byte() {&H6A, 17, 38, CByte(scales(i))})
                Case TypeCode.DateTime
                    kinds(i) = "t"c
                    w.Write(New Byte() {&H6F, 8})
                Case TypeCode.Boolean
                    kinds(i) = "b"c
                    w.Write(New Byte() {&H68, 1})
                Case TypeCode.Double, TypeCode.Single
                    kinds(i) = "f"c
                    w.Write(New Byte() {&H6D, 8})
                Case Else
                    kinds(i) = "s"c
                    w.Write(CByte(&HE7))
                    w.Write(CUShort(8000))
                    w.Write(Collation)
            End Select
            BVarChar(r.GetName(i))
        Next
        Dim rows As Long = 0
        While r.Read()
            w.Write(CByte(&HD1))
            For i = 0 To r.FieldCount - 1
                If r.IsDBNull(i) Then
                    If kinds(i) = "s"c Then w.Write(&HFFFFUS) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case kinds(i)
                    Case "i"c
                        w.Write(CByte(4))
                        w.Write(Convert.ToInt32(r.GetValue(i)))
                    Case "l"c
                        w.Write(CByte(8))
                        w.Write(Convert.ToInt64(r.GetValue(i)))
                    Case "d"c
                        Dim v = Decimal.Round(r.GetDecimal(i), scales(i))
                        Dim digits = Math.Abs(v).ToString("F" & scales(i), CultureInfo.InvariantCulture).Replace(".", "")
                        Dim magnitude(15) As Byte
                        Dim b = BigInteger.Parse(digits).ToByteArray()
                        Array.Copy(b, magnitude, Math.Min(b.Length, 16))
                        w.Write(CByte(17))
                        w.Write(CByte(If(v < 0, 0, 1)))
                        w.Write(magnitude)
                    Case "t"c
                        Dim d = r.GetDateTime(i)
                        w.Write(CByte(8))
                        w.Write((d.Date - New DateTime(1900, 1, 1)).Days)
                        w.Write(CUInt(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0)))
                    Case "b"c
                        w.Write(CByte(1))
                        w.Write(CByte(If(r.GetBoolean(i), 1, 0)))
                    Case "f"c
                        w.Write(CByte(8))
                        w.Write(Convert.ToDouble(r.GetValue(i)))
                    Case Else
                        Dim s = Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(i), CultureInfo.InvariantCulture))
                        w.Write(CUShort(s.Length))
                        w.Write(s)
                End Select
            Next
            rows += 1
        End While
        Return rows
    End Function
#End Region
End Class
