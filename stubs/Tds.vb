' Stands in for SQL Server: a TDS 7.4 server (no TLS) that runs every statement on SQLite.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Public Class Tds
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly Db As SqliteConnection
    Private ReadOnly Listener As TcpListener

    Public Sub New(db As SqliteConnection, port As Integer)
        Me.Db = db
        Listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public Sub Start()
        Listener.Start()
        Call New Thread(AddressOf AcceptLoop) With {.IsBackground = True}.Start()
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim c = Listener.AcceptTcpClient()
            Call New Thread(Sub() Serve(c)) With {.IsBackground = True}.Start()
        Loop
    End Sub

    Private Sub Serve(c As TcpClient)
        Using c
            Dim s = c.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim msg = ReadMessage(s, type)
                    If msg Is Nothing Then Exit Do
                    Dim o As New MemoryStream()
                    Dim w As New BinaryWriter(o)
                    Select Case type
                        Case &H12 ' PRELOGIN: VERSION, ENCRYPTION = not supported, INSTOPT, THREADID, MARS
                            w.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, &HFF,
                                                16, 0, 0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0})
                        Case &H10 : Login(w, msg)
                        Case &H1
                            Dim h = BitConverter.ToInt32(msg, 0)
                            ' The batch text runs as SQLite SQL, so T-SQL that SQLite does not
                            ' accept comes back as an error instead of running as it would on SQL
                            ' Server.
                            Run(w, Encoding.Unicode.GetString(msg, h, msg.Length - h), Nothing, False)
                        Case &H3 : Rpc(w, msg)
                        Case &H6 : Done(w, &HFD, &H20, 0)
                        ' Message types not handled here, such as the transaction-manager requests
                        ' SqlClient sends for BeginTransaction, get an error instead of being
                        ' carried out.
                        Case Else : Fail(w, &HFD, "unsupported TDS message type " & type)
                    End Select
                    Send(s, o.ToArray())
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Shared Function ReadMessage(s As Stream, ByRef type As Byte) As Byte()
        Dim m As New MemoryStream()
        Dim h(7) As Byte
        Do
            If Not ReadFull(s, h) Then Return Nothing
            type = h(0)
            Dim body((h(2) * 256 + h(3)) - 9) As Byte
            If Not ReadFull(s, body) Then Return Nothing
            m.Write(body, 0, body.Length)
        Loop Until (h(1) And 1) = 1
        Return m.ToArray()
    End Function

    Private Shared Function ReadFull(s As Stream, b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = s.Read(b, n, b.Length - n)
            If k = 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Private Shared Sub Send(s As Stream, data As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(4088, data.Length - pos)
            Dim last = pos + n = data.Length
            s.Write(New Byte() {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
            s.Write(data, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Sub BVar(w As BinaryWriter, s As String)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ' Writes a token whose body is preceded by a USHORT length.
    Private Shared Sub Token(w As BinaryWriter, tok As Byte, body As Action(Of BinaryWriter))
        Dim m As New MemoryStream()
        body(New BinaryWriter(m))
        w.Write(tok) : w.Write(CUShort(m.Length)) : w.Write(m.ToArray())
    End Sub

    Private Shared Sub Done(w As BinaryWriter, tok As Byte, status As Integer, count As Long)
        w.Write(tok) : w.Write(CUShort(status)) : w.Write(CUShort(0)) : w.Write(count)
    End Sub

    Private Shared Sub Fail(w As BinaryWriter, tok As Byte, message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Token(w, &HAA, Sub(e)
                           ' Every error goes out as number 50000, state 1, severity 16, not the
                           ' specific error number SQL Server would report.
                           e.Write(50000) : e.Write(CByte(1)) : e.Write(CByte(16))
                           e.Write(CUShort(message.Length)) : e.Write(Encoding.Unicode.GetBytes(message))
                           BVar(e, "stubs") : BVar(e, "") : e.Write(1)
                       End Sub)
        Done(w, tok, 2, 0)
    End Sub

    ''' <summary>
    ''' Any login is accepted, because the user name and password are never read; SQL Server would
    ''' reject wrong credentials.
    ''' </summary>
    Private Shared Sub Login(w As BinaryWriter, msg As Byte())
        ' The database named in the login is only echoed back in the ENVCHANGE, and every
        ' connection uses the same SQLite database.
        Dim db = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        If db = "" Then db = "master"
        Token(w, &HE3, Sub(e)
                           e.Write(CByte(1)) : BVar(e, db) : BVar(e, "master")
                       End Sub)
        Token(w, &HE3, Sub(e)
                           e.Write(CByte(7)) : e.Write(CByte(5)) : e.Write(Collation) : e.Write(CByte(0))
                       End Sub)
        Token(w, &HE3, Sub(e)
                           e.Write(CByte(4)) : BVar(e, "4096") : BVar(e, "4096")
                       End Sub)
        Token(w, &HAD, Sub(e)
                           e.Write(New Byte() {1, &H74, 0, 0, 4}) : BVar(e, "stubs") : e.Write(New Byte() {16, 0, 0, 0})
                       End Sub)
        Done(w, &HFD, 0, 0)
    End Sub

    Private Sub Rpc(w As BinaryWriter, msg As Byte())
        Dim stmt As String = Nothing
        Dim ps As New List(Of KeyValuePair(Of String, Object))
        Try
            Dim pos = BitConverter.ToInt32(msg, 0)
            Dim n As Integer = BitConverter.ToUInt16(msg, pos)
            Dim proc = "sp_executesql"
            If n = &HFFFF Then
                If BitConverter.ToUInt16(msg, pos + 2) <> 10 Then proc = "proc id " & BitConverter.ToUInt16(msg, pos + 2)
                pos += 4
            Else
                proc = Encoding.Unicode.GetString(msg, pos + 2, n * 2)
                pos += 2 + n * 2
            End If
            ' Calls to stored procedures other than sp_executesql, which SQL Server would run, are
            ' refused with an error.
            If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("only sp_executesql is supported, not " & proc)
            pos += 2
            Dim i = 0
            While pos < msg.Length
                Dim name = Encoding.Unicode.GetString(msg, pos + 1, msg(pos) * 2)
                pos += 1 + msg(pos) * 2 + 1
                Dim v = ReadValue(msg, pos)
                If i = 0 Then stmt = CStr(v) Else If i > 1 Then ps.Add(New KeyValuePair(Of String, Object)(name, v))
                i += 1
            End While
        Catch ex As Exception
            Fail(w, &HFE, ex.Message)
            Return
        End Try
        Run(w, stmt, ps, True)
    End Sub

    ' Reads one parameter's TYPE_INFO and value.
    Private Shared Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p)
        p += 1
        Select Case t
            Case &H26, &H68 ' INTN, BITN
                Dim n = m(p + 1)
                p += 2 + n
                Select Case n
                    Case 0 : Return DBNull.Value
                    Case 1 : Return If(t = &H68, CObj(m(p - 1) <> 0), m(p - 1))
                    Case 2 : Return BitConverter.ToInt16(m, p - 2)
                    Case 4 : Return BitConverter.ToInt32(m, p - 4)
                    Case Else : Return BitConverter.ToInt64(m, p - 8)
                End Select
            Case &H38 ' INT4
                p += 4
                Return BitConverter.ToInt32(m, p - 4)
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, BIGVARCHAR, BIGCHAR
                Dim max = BitConverter.ToUInt16(m, p)
                p += 7
                Dim data As Byte()
                If max = &HFFFF Then
                    Dim total = BitConverter.ToInt64(m, p)
                    p += 8
                    If total = -1 Then Return DBNull.Value
                    Dim b As New MemoryStream()
                    Do
                        Dim c = BitConverter.ToInt32(m, p)
                        p += 4
                        If c = 0 Then Exit Do
                        b.Write(m, p, c)
                        p += c
                    Loop
                    data = b.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(m, p)
                    p += 2
                    If n = &HFFFF Then Return DBNull.Value
                    data = New Byte(n - 1) {}
                    Array.Copy(m, p, data, 0, n)
                    p += n
                End If
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode, Encoding.Latin1).GetString(data)
            Case &H63 ' NTEXT
                p += 9
                Dim n = BitConverter.ToInt32(m, p)
                p += 4
                If n = -1 Then Return DBNull.Value
                p += n
                Return Encoding.Unicode.GetString(m, p - n, n)
            Case Else
                ' Parameters of other types, such as datetime, decimal or float, raise an error
                ' here, though SQL Server accepts them.
                Throw New NotSupportedException("unsupported parameter type 0x" & t.ToString("X2"))
        End Select
    End Function

    ' Runs the SQL on SQLite and writes its results, or an ERROR token if it fails.
    Private Sub Run(w As BinaryWriter, sql As String, ps As List(Of KeyValuePair(Of String, Object)), rpc As Boolean)
        Dim o As New MemoryStream()
        Dim b As New BinaryWriter(o)
        Dim tok As Byte = If(rpc, &HFF, &HFD)
        Dim lastStatus = 0L
        Try
            ' One lock makes every connection's statements run one at a time, whereas SQL Server
            ' runs sessions side by side.
            SyncLock Db
                Using cmd = Db.CreateCommand()
                    cmd.CommandText = sql
                    If ps IsNot Nothing Then
                        For Each p In ps
                            cmd.Parameters.AddWithValue(p.Key, p.Value)
                        Next
                    End If
                    Using r = cmd.ExecuteReader()
                        Do
                            Dim count = Math.Max(r.RecordsAffected, 0)
                            If r.FieldCount > 0 Then
                                Dim rows As New List(Of Object())
                                Dim types As String() = Nothing
                                While r.Read()
                                    If types Is Nothing Then types = TypeNames(r)
                                    Dim row(r.FieldCount - 1) As Object
                                    r.GetValues(row)
                                    rows.Add(row)
                                End While
                                If types Is Nothing Then types = TypeNames(r)
                                WriteResult(b, r, types, rows)
                                count = rows.Count
                            End If
                            lastStatus = o.Position + 1
                            Done(b, tok, &H11, count) ' DONE_MORE + DONE_COUNT
                        Loop While r.NextResult()
                    End Using
                End Using
            End SyncLock
        Catch ex As Exception
            Fail(w, If(rpc, &HFE, &HFD), ex.Message)
            Return
        End Try
        Dim bytes = o.ToArray()
        If rpc Then
            w.Write(bytes)
            w.Write(CByte(&H79)) : w.Write(0)
            Done(w, &HFE, 0, 0)
        Else
            bytes(CInt(lastStatus)) = &H10 ' the final DONE has no DONE_MORE
            w.Write(bytes)
        End If
    End Sub

    Private Shared Function TypeNames(r As SqliteDataReader) As String()
        Return Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetDataTypeName(i).ToUpperInvariant()).ToArray()
    End Function

    ' COLMETADATA and ROW tokens: INT columns as int, text as nvarchar(4000), others by their first non-null value.
    Private Shared Sub WriteResult(w As BinaryWriter, r As SqliteDataReader, types As String(), rows As List(Of Object()))
        Dim n = r.FieldCount
        Dim isInt(n - 1) As Boolean
        w.Write(CByte(&H81)) : w.Write(CUShort(n))
        For i = 0 To n - 1
            Dim t = types(i)
            If t.Contains("INT") Then
                isInt(i) = True
            ElseIf Not (t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("CLOB")) Then
                Dim c = i
                Dim first = rows.Select(Function(x) x(c)).FirstOrDefault(Function(v) Not TypeOf v Is DBNull)
                isInt(i) = TypeOf first Is Long
            End If
            ' Each column goes out as a nullable int or nvarchar(4000), so a SqlDataReader gets
            ' strings for dates, decimals and floats, and Int32 for bigint columns, unlike with
            ' SQL Server.
            w.Write(0) : w.Write(CUShort(9))
            If isInt(i) Then
                w.Write(New Byte() {&H26, 4})
            Else
                w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Collation)
            End If
            Dim name = r.GetName(i)
            BVar(w, If(name.Length > 128, name.Substring(0, 128), name))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For i = 0 To n - 1
                Dim v = row(i)
                If isInt(i) Then
                    If TypeOf v Is DBNull Then w.Write(CByte(0)) Else w.Write(CByte(4)) : w.Write(Convert.ToInt32(v, CultureInfo.InvariantCulture))
                ElseIf TypeOf v Is DBNull Then
                    w.Write(CUShort(&HFFFF))
                Else
                    Dim s = Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture))
                    w.Write(CUShort(s.Length)) : w.Write(s)
                End If
            Next
        Next
    End Sub
End Class
