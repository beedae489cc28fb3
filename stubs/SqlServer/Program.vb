' Stand-in for SQL Server, for running and testing TelnoRia where no SQL Server can be had.
' It listens on 127.0.0.1, speaks the part of TDS 7.4 that the .NET SqlClient uses (prelogin
' without encryption, login, SQL batches, RPC sp_executesql, browse mode for SqlCommandBuilder and
' bulk load for SqlBulkCopy) and hands every statement to SQLite, one file per database name in the
' data folder. A database that does not exist yet is created by running <schema>/<name>.sql, then
' <sample>/<name>.sql when a sample folder is given; one with neither file nor script is refused at
' login, as is any user or password but the stand-in's one login.
'
' Usage: SqlServer [--port 1433] [--data DIR] [--schema DIR] [--sample DIR] [--user sa] [--password telnoria]

Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Data.Sqlite

''' <summary>
''' Accepts TDS connections from the .NET SqlClient on a local port and answers them from SQLite
''' files, one per database name, in the data folder. Main starts one Session thread per client.
''' Session reads each request message and decodes login, SQL batches, sp_executesql calls and
''' bulk-load rows. It runs each statement through Translate on the connection that OpenDatabase
''' opened at login, writes the reply tokens into a buffer, and Send splits that buffer into
''' packets. All SQLite work across sessions runs under DbLock. Unlike SQL Server, result column
''' types are worked out from SQLite's declared types and from the values returned.
''' </summary>
Module Program

    Friend DataFolder As String = "data"
    Friend SchemaFolder As String
    Friend SampleFolder As String
    Friend LoginUser As String = "sa"
    Friend LoginPassword As String = "telnoria"
    ''' <summary>One statement at a time over all sessions, as SQLite takes one writer.</summary>
    Friend ReadOnly DbLock As New Object

    Sub Main(args As String())
        Dim port As Integer = 1433
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--data" : DataFolder = args(i + 1)
                Case "--schema" : SchemaFolder = args(i + 1)
                Case "--sample" : SampleFolder = args(i + 1)
                Case "--user" : LoginUser = args(i + 1)
                Case "--password" : LoginPassword = args(i + 1)
            End Select
        Next
        Directory.CreateDirectory(DataFolder)
        ' Binds only to the loopback address, so unlike SQL Server it takes no connections from
        ' other machines.
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Call New Session(client).Run())
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Opens the SQLite file of a database, creating it from its schema and sample scripts;
    ''' Nothing when the database has neither a file nor a schema script.
    ''' </summary>
    Friend Function OpenDatabase(ByVal strName As String) As SqliteConnection
        Dim strFile As String = Path.Combine(DataFolder, strName.ToLowerInvariant() & ".db")
        SyncLock DbLock
            Dim blnNew As Boolean = Not File.Exists(strFile)
            ' Unlike SQL Server, which refuses a login to a database that does not exist, a
            ' missing database here is built on first login from its schema script; a login is
            ' refused only when no such script exists.
            If blnNew AndAlso (SchemaFolder Is Nothing OrElse Not File.Exists(Path.Combine(SchemaFolder, strName.ToLowerInvariant() & ".sql"))) Then Return Nothing
            Dim cn As New SqliteConnection("Data Source=" & strFile)
            cn.Open()
            If blnNew Then
                For Each strFolder As String In {SchemaFolder, SampleFolder}
                    Dim strScript As String = If(strFolder Is Nothing, Nothing, Path.Combine(strFolder, strName.ToLowerInvariant() & ".sql"))
                    If strScript Is Nothing OrElse Not File.Exists(strScript) Then Continue For
                    For Each strStatement As String In Regex.Split(File.ReadAllText(strScript), "^\s*GO\s*$|;", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                        If strStatement.Trim().Length = 0 Then Continue For
                        Using cmd As SqliteCommand = cn.CreateCommand()
                            cmd.CommandText = Translate(strStatement)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                Next
            End If
            Return cn
        End SyncLock
    End Function

    ''' <summary>
    ''' Rewrites the T-SQL forms the project sends into SQLite's.
    ''' </summary>
    Friend Function Translate(ByVal strSql As String) As String
        Dim s As String = Regex.Replace(strSql, "^\s*--.*$", "", RegexOptions.Multiline).Trim()
        s = Regex.Replace(s, "\[dbo\]\.|\bdbo\.", "", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "@@identity|scope_identity\(\s*\)", "last_insert_rowid()", RegexOptions.IgnoreCase)
        ' @@TRANCOUNT always reads 0 in this stub, whatever transactions are open, unlike SQL
        ' Server, which counts them.
        s = Regex.Replace(s, "@@trancount", "0", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bgetdate\(\s*\)", "strftime('%Y-%m-%d %H:%M:%f','now','localtime')", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "(?<![\w'])N'", "'")
        Dim mTop As Match = Regex.Match(s, "^select\s+top\s*\(?\s*(\d+)\s*\)?", RegexOptions.IgnoreCase)
        ' TOP is rewritten only when it follows the statement's first SELECT; a TOP in a subquery
        ' reaches SQLite unchanged. For example, "SELECT TOP (5) a FROM t" becomes "SELECT  a FROM
        ' t LIMIT 5".
        If mTop.Success Then s = "SELECT " & s.Substring(mTop.Length) & " LIMIT " & mTop.Groups(1).Value
        If Regex.IsMatch(s, "^create\s+table", RegexOptions.IgnoreCase) Then
            s = Regex.Replace(s, "\b(big)?int\s+identity\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+not\s+null)?\s+primary\s+key", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            ' Text columns get SQLite's NOCASE collation, which folds only ASCII letters.
            ' Comparisons therefore ignore case for A to Z, as a case-insensitive SQL Server
            ' collation does, but stay case-sensitive for other letters.
            s = Regex.Replace(s, "\b(n?var)?char\s*\((\d+|max)\)", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End If
        Return s
    End Function

End Module

''' <summary>A column of a result set, as TDS describes it.</summary>
Friend Class Column
    Public Name As String
    Public TdsType As Byte
    Public Length As Integer
    Public Scale As Byte
    Public IsIdentity As Boolean
    Public IsKey As Boolean
    Public BaseTable As String
    Public BaseColumn As String
End Class

''' <summary>One client connection.</summary>
Friend Class Session

    Private Const PacketSize As Integer = 4096
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Private ReadOnly m_client As TcpClient
    Private ReadOnly m_stream As NetworkStream
    Private ReadOnly m_out As New MemoryStream
    Private m_db As SqliteConnection
    Private m_fmtOnly As Boolean
    Private m_browse As Boolean
    Private m_bulkTable As String
    Private m_doneToken As Byte
    Private m_lastDone As Long = -1

    Public Sub New(ByVal client As TcpClient)
        m_client = client
        m_stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim bytType As Byte
                Dim msg As Byte() = ReadMessage(bytType)
                If msg Is Nothing Then Exit Do
                Select Case bytType
                    Case &H12 : Prelogin()
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : Batch(msg)
                    Case &H3 : Rpc(msg)
                    Case &H7 : BulkLoad(msg)
                    Case &H6 : WriteDone(&HFD, &H20, 0, 0) : Send()
                    ' Any other request type gets an empty DONE and is not carried out, whereas
                    ' SQL Server would act on it; a transaction manager request is one example.
                    Case Else : WriteDone(&HFD, 0, 0, 0) : Send()
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            If m_db IsNot Nothing Then m_db.Dispose()
            m_client.Close()
        End Try
    End Sub

#Region " Packets "

    Private Function ReadMessage(ByRef bytType As Byte) As Byte()
        Dim msg As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            bytType = header(0)
            Dim data(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExactly(data) Then Return Nothing
            msg.Write(data, 0, data.Length)
        Loop Until (header(1) And 1) = 1
        Return msg.ToArray()
    End Function

    Private Function ReadExactly(ByVal buffer As Byte()) As Boolean
        Dim intRead As Integer = 0
        While intRead < buffer.Length
            Dim n As Integer = m_stream.Read(buffer, intRead, buffer.Length - intRead)
            If n = 0 Then Return False
            intRead += n
        End While
        Return True
    End Function

    ''' <summary>Sends the tokens written so far as a tabular result, in packets.</summary>
    Private Sub Send()
        Dim data As Byte() = m_out.ToArray()
        m_out.SetLength(0)
        m_lastDone = -1
        Dim intPos As Integer = 0
        Dim bytPacket As Byte = 1
        Do
            Dim n As Integer = Math.Min(PacketSize - 8, data.Length - intPos)
            Dim blnLast As Boolean = intPos + n >= data.Length
            Dim header As Byte() = {4, If(blnLast, CByte(1), CByte(0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, bytPacket, 0}
            m_stream.Write(header, 0, 8)
            m_stream.Write(data, intPos, n)
            intPos += n
            bytPacket = CByte((bytPacket + 1) And 255)
            If blnLast Then Exit Do
        Loop
    End Sub

    Private Sub W(ByVal ParamArray bytes As Byte())
        m_out.Write(bytes, 0, bytes.Length)
    End Sub

    Private Sub WU16(ByVal v As Integer)
        W(CByte(v And 255), CByte((v >> 8) And 255))
    End Sub

    Private Sub WI32(ByVal v As Long)
        W(BitConverter.GetBytes(CInt(v)))
    End Sub

    Private Sub WBVarchar(ByVal s As String)
        W(CByte(s.Length))
        W(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub WUsVarchar(ByVal s As String)
        WU16(s.Length)
        W(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A DONE, DONEINPROC or DONEPROC token; 0x10 in the status marks a valid count.</summary>
    Private Sub WriteDone(ByVal bytToken As Byte, ByVal intStatus As Integer, ByVal intCmd As Integer, ByVal lngCount As Long)
        W(bytToken)
        m_lastDone = m_out.Position
        WU16(intStatus)
        WU16(intCmd)
        W(BitConverter.GetBytes(lngCount))
    End Sub

    Private Sub WriteError(ByVal strMessage As String, Optional ByVal intNumber As Integer = 50000, Optional ByVal bytClass As Byte = 16)
        Dim strServer As String = "TelnoRiaSqlStandIn"
        W(&HAA)
        WU16(4 + 1 + 1 + 2 + strMessage.Length * 2 + 1 + strServer.Length * 2 + 1 + 4)
        WI32(intNumber)
        W(1, bytClass)
        WUsVarchar(strMessage)
        WBVarchar(strServer)
        WBVarchar("")
        WI32(1)
    End Sub

    Private Sub WriteEnvChange(ByVal bytType As Byte, ByVal strNew As String, ByVal strOld As String)
        W(&HE3)
        WU16(3 + (strNew.Length + strOld.Length) * 2)
        W(bytType)
        WBVarchar(strNew)
        WBVarchar(strOld)
    End Sub

#End Region

#Region " Prelogin and login "

    Private Sub Prelogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, then the terminator.
        W(0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF)
        W(11, 0, 0, 0, 0, 0, 2, 0, 0)
        Send()
    End Sub

    ''' <summary>
    ''' Takes LOGIN7, whose user name, password and database stand at the offsets and lengths in
    ''' characters at bytes 40, 44 and 68. A refused login gets its error, and the connection closes.
    ''' </summary>
    Private Function Login(ByVal msg As Byte()) As Boolean
        Dim strUser As String = LoginField(msg, 40)
        Dim strDatabase As String = LoginField(msg, 68)
        If strDatabase.Length = 0 Then strDatabase = "master"
        ' The client scrambles each byte of the password: nibbles swapped, then XOR 0xA5.
        Dim bytPassword As Byte() = Encoding.Unicode.GetBytes(LoginField(msg, 44))
        For i As Integer = 0 To bytPassword.Length - 1
            Dim b As Integer = bytPassword(i) Xor &HA5
            bytPassword(i) = CByte(((b << 4) Or (b >> 4)) And 255)
        Next
        If String.Equals(strUser, LoginUser, StringComparison.OrdinalIgnoreCase) AndAlso Encoding.Unicode.GetString(bytPassword) = LoginPassword Then
            m_db = OpenDatabase(strDatabase)
            If m_db Is Nothing Then WriteError("Cannot open database """ & strDatabase & """ requested by the login. The login failed.", 4060, 11)
        End If
        If m_db Is Nothing Then
            ' As SQL Server does, a refused database (4060) is followed by 18456 too.
            WriteError("Login failed for user '" & strUser & "'.", 18456, 14)
            WriteDone(&HFD, 2, 0, 0)
            Send()
            Return False
        End If
        WriteEnvChange(1, strDatabase, "master")
        WriteEnvChange(4, PacketSize.ToString(), PacketSize.ToString())
        W(&HE3)
        WU16(8)
        W(7, 5)
        W(Collation)
        W(0)
        Dim strProgram As String = "SQL Server stand-in"
        W(&HAD)
        WU16(1 + 4 + 1 + strProgram.Length * 2 + 4)
        W(1, &H74, 0, 0, 4)
        WBVarchar(strProgram)
        W(11, 0, 0, 0)
        WriteDone(&HFD, 0, 0, 0)
        Send()
        Return True
    End Function

    Private Shared Function LoginField(ByVal msg As Byte(), ByVal intAt As Integer) As String
        Return Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, intAt), BitConverter.ToUInt16(msg, intAt + 2) * 2)
    End Function

#End Region

#Region " Requests "

    Private Sub Batch(ByVal msg As Byte())
        Dim intHeaders As Integer = BitConverter.ToInt32(msg, 0)
        m_doneToken = &HFD
        Execute(Encoding.Unicode.GetString(msg, intHeaders, msg.Length - intHeaders), New Dictionary(Of String, Object))
        If m_lastDone < 0 Then
            WriteDone(&HFD, 0, 0, 0)
        Else
            m_out.Position = m_lastDone
            Dim intStatus As Integer = m_out.ReadByte() And &HFE
            m_out.Position = m_lastDone
            W(CByte(intStatus))
            m_out.Position = m_out.Length
        End If
        Send()
    End Sub

    ''' <summary>
    ''' Runs sp_executesql: the statement, the parameter declarations, then the parameters.
    ''' </summary>
    Private Sub Rpc(ByVal msg As Byte())
        Dim intPos As Integer = BitConverter.ToInt32(msg, 0)
        Dim intNameLength As Integer = BitConverter.ToUInt16(msg, intPos)
        intPos += 2
        Dim strProc As String = "sp_executesql"
        If intNameLength = &HFFFF Then
            If BitConverter.ToUInt16(msg, intPos) <> 10 Then strProc = "procedure " & BitConverter.ToUInt16(msg, intPos)
            intPos += 2
        Else
            strProc = Encoding.Unicode.GetString(msg, intPos, intNameLength * 2)
            intPos += intNameLength * 2
        End If
        intPos += 2
        Dim lstValues As New List(Of Object)
        Dim dicParams As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While intPos < msg.Length
            Dim strName As String = Encoding.Unicode.GetString(msg, intPos + 1, msg(intPos) * 2)
            intPos += 1 + msg(intPos) * 2 + 1
            Dim col As Column = ReadTypeInfo(msg, intPos)
            Dim value As Object = ReadValue(msg, intPos, col)
            ' The first two RPC values are the statement and its parameter declarations. The
            ' declarations are never parsed, so each parameter's type comes from the TDS type of
            ' its value, not from the declared SQL type.
            If lstValues.Count >= 2 Then dicParams(strName) = value
            lstValues.Add(value)
        End While
        ' SET options inside sp_executesql last until it ends, as in a stored procedure.
        Dim blnFmtOnly As Boolean = m_fmtOnly, blnBrowse As Boolean = m_browse
        m_doneToken = &HFF
        If Not strProc.ToLowerInvariant().EndsWith("sp_executesql") Then
            WriteError("Could not find stored procedure '" & strProc & "'.")
            WriteDone(&HFE, 2, 0, 0)
        ElseIf Execute(CStr(lstValues(0)), dicParams) Then
            WriteDone(&HFE, 0, 0, 0)
        Else
            WriteDone(&HFE, 2, 0, 0)
        End If
        m_fmtOnly = blnFmtOnly
        m_browse = blnBrowse
        Send()
    End Sub

    ''' <summary>
    ''' Runs each statement of a batch; a failing one ends the batch with an error. Returns False
    ''' after an error.
    ''' </summary>
    Private Function Execute(ByVal strText As String, ByVal dicParams As Dictionary(Of String, Object)) As Boolean
        For Each strPiece As String In Regex.Split(strText, ";(?=(?:[^']*'[^']*')*[^']*$)")
            For Each strStatement As String In Regex.Split(strPiece, "(?=\bSET\s+(?:FMTONLY|NO_BROWSETABLE)\s+O)|(?=\bexec\s)", RegexOptions.IgnoreCase)
                If strStatement.Trim().Length = 0 Then Continue For
                Dim lngStart As Long = m_out.Length, lngLastDone As Long = m_lastDone
                Try
                    ExecuteOne(strStatement.Trim(), dicParams)
                Catch ex As Exception
                    ' A result half written is dropped; the error takes its place.
                    m_out.SetLength(lngStart)
                    m_lastDone = lngLastDone
                    WriteError(ex.Message)
                    WriteDone(m_doneToken, &H2 Or If(m_doneToken = &HFF, 1, 0), 0, 0)
                    Return False
                End Try
            Next
        Next
        Return True
    End Function

    Private Sub ExecuteOne(ByVal strStatement As String, ByVal dicParams As Dictionary(Of String, Object))
        Dim mSet As Match = Regex.Match(strStatement, "^SET\s+(\w+)\s+(ON|OFF)", RegexOptions.IgnoreCase)
        Dim mCollations As Match = Regex.Match(strStatement, "^exec\s.*sp_tablecollations\w*\s+N?'(.*)'", RegexOptions.IgnoreCase)
        Dim mBulk As Match = Regex.Match(strStatement, "^insert\s+bulk\s+(\S+)", RegexOptions.IgnoreCase)
        Dim intMore As Integer = 1
        If mSet.Success Then
            Dim blnOn As Boolean = mSet.Groups(2).Value.ToUpperInvariant() = "ON"
            Select Case mSet.Groups(1).Value.ToUpperInvariant()
                Case "FMTONLY" : m_fmtOnly = blnOn
                Case "NO_BROWSETABLE" : m_browse = blnOn
            End Select
            If strStatement.Length > mSet.Length Then ExecuteOne(strStatement.Substring(mSet.Length).Trim(), dicParams)
        ElseIf mCollations.Success Then
            Dim strTable As String = TableName(mCollations.Groups(1).Value)
            Dim lstColumns As New List(Of Column) From {
                New Column With {.Name = "colid", .TdsType = &H26, .Length = 4},
                New Column With {.Name = "name", .TdsType = &HE7, .Length = 8000},
                New Column With {.Name = "tds_collation", .TdsType = &HA5, .Length = 8000},
                New Column With {.Name = "collation_name", .TdsType = &HE7, .Length = 8000}}
            Dim lstRows As New List(Of Object())
            For Each row As Object() In Query("PRAGMA table_info([" & strTable & "])", Nothing, Nothing)
                ' Every column reports null collations, unlike SQL Server, which returns each
                ' column's real collation. colid is SQLite's zero-based cid plus 1.
                lstRows.Add(New Object() {CLng(row(0)) + 1, row(1), DBNull.Value, DBNull.Value})
            Next
            WriteResult(lstColumns, lstRows, False)
        ElseIf mBulk.Success Then
            ' Only the table name of "insert bulk" is kept. Its column list and its WITH options,
            ' such as KEEP_IDENTITY or CHECK_CONSTRAINTS, have no effect, and BulkLoad later
            ' inserts the rows one INSERT at a time.
            m_bulkTable = TableName(mBulk.Groups(1).Value)
            WriteDone(m_doneToken, intMore, 0, 0)
        ElseIf Regex.IsMatch(strStatement, "^(select|with)\b", RegexOptions.IgnoreCase) Then
            Dim lstColumns As New List(Of Column)
            Dim lstRows As List(Of Object()) = Query(Translate(strStatement), dicParams, lstColumns)
            WriteResult(lstColumns, lstRows, m_browse)
        ElseIf m_fmtOnly Then
            WriteDone(m_doneToken, intMore, 0, 0)
        Else
            Dim intCount As Integer
            SyncLock DbLock
                Using cmd As SqliteCommand = Command(Translate(strStatement), dicParams)
                    intCount = cmd.ExecuteNonQuery()
                End Using
            End SyncLock
            If Regex.IsMatch(strStatement, "^(insert|update|delete)\b", RegexOptions.IgnoreCase) Then
                WriteDone(m_doneToken, intMore Or &H10, &HC3, intCount)
            Else
                WriteDone(m_doneToken, intMore, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows of bulk load for the table named by the last "insert bulk": COLMETADATA, ROW tokens,
    ''' DONE. Each row becomes an INSERT.
    ''' </summary>
    Private Sub BulkLoad(ByVal msg As Byte())
        Dim lstColumns As New List(Of Column)
        Dim intPos As Integer = 3
        For i As Integer = 1 To BitConverter.ToUInt16(msg, 1)
            intPos += 6
            Dim col As Column = ReadTypeInfo(msg, intPos)
            col.Name = Encoding.Unicode.GetString(msg, intPos + 1, msg(intPos) * 2)
            intPos += 1 + msg(intPos) * 2
            lstColumns.Add(col)
        Next
        Dim strSql As String = "INSERT INTO [" & m_bulkTable & "] (" & String.Join(", ", lstColumns.Select(Function(c) "[" & c.Name & "]")) &
            ") VALUES (" & String.Join(", ", lstColumns.Select(Function(c, i) "@p" & i)) & ")"
        Dim intCount As Integer = 0
        Try
            SyncLock DbLock
                While msg(intPos) = &HD1
                    intPos += 1
                    Dim dicParams As New Dictionary(Of String, Object)
                    For i As Integer = 0 To lstColumns.Count - 1
                        dicParams("@p" & i) = ReadValue(msg, intPos, lstColumns(i))
                    Next
                    Using cmd As SqliteCommand = Command(strSql, dicParams)
                        intCount += cmd.ExecuteNonQuery()
                    End Using
                End While
            End SyncLock
            WriteDone(&HFD, &H10, 0, intCount)
        Catch ex As Exception
            WriteError(ex.Message)
            WriteDone(&HFD, 2, 0, 0)
        End Try
        Send()
    End Sub

    Private Shared Function TableName(ByVal strName As String) As String
        ' Schema and database prefixes are dropped, so every schema shares one set of table names:
        ' "[x].[dbo].[T]" gives "T".
        Return strName.Split("."c).Last().Trim("["c, "]"c, """"c)
    End Function

#End Region

#Region " SQLite "

    Private Function Command(ByVal strSql As String, ByVal dicParams As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd As SqliteCommand = m_db.CreateCommand()
        cmd.CommandText = strSql
        If dicParams IsNot Nothing Then
            For Each kv As KeyValuePair(Of String, Object) In dicParams
                If Regex.IsMatch(strSql, Regex.Escape(kv.Key) & "(?!\w)", RegexOptions.IgnoreCase) Then
                    cmd.Parameters.AddWithValue(kv.Key, ToSqlite(kv.Value))
                End If
            Next
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Runs a query and returns its rows; fills lstColumns, when given, with the columns typed
    ''' from their declared types, or from their values where there is none.
    ''' </summary>
    Private Function Query(ByVal strSql As String, ByVal dicParams As Dictionary(Of String, Object), ByVal lstColumns As List(Of Column)) As List(Of Object())
        Dim lstRows As New List(Of Object())
        SyncLock DbLock
            Using cmd As SqliteCommand = Command(strSql, dicParams)
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    Dim dtSchema As DataTable = If(lstColumns Is Nothing, Nothing, reader.GetSchemaTable())
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        lstRows.Add(row)
                    End While
                    If lstColumns Is Nothing Then Return lstRows
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim col As New Column With {.Name = reader.GetName(i)}
                        Dim schemaRow As DataRow = dtSchema.Rows(i)
                        col.BaseTable = schemaRow("BaseTableName") & ""
                        col.BaseColumn = schemaRow("BaseColumnName") & ""
                        col.IsKey = schemaRow("IsKey") IsNot DBNull.Value AndAlso CBool(schemaRow("IsKey"))
                        col.IsIdentity = schemaRow("IsAutoIncrement") IsNot DBNull.Value AndAlso CBool(schemaRow("IsAutoIncrement"))
                        SetType(col, schemaRow("DataTypeName") & "", lstRows.Select(Function(r) r(i)).Where(Function(v) v IsNot DBNull.Value).ToList())
                        lstColumns.Add(col)
                    Next
                End Using
            End Using
        End SyncLock
        Return lstRows
    End Function

    Private Shared Sub SetType(ByVal col As Column, ByVal strDeclared As String, ByVal lstValues As List(Of Object))
        Dim d As String = strDeclared.ToLowerInvariant()
        If d = "" OrElse d = "integer" AndAlso Not col.IsIdentity Then
            If lstValues.Count > 0 AndAlso lstValues.All(Function(v) TypeOf v Is Long) Then
                ' Columns with no declared type, or declared INTEGER without autoincrement, are
                ' typed from their rows, so the same query can come back with different types.
                ' Values 5 and 7 give a 4-byte int, while a single value of 3000000000 makes it
                ' bigint; SQL Server would keep the declared type.
                d = If(lstValues.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), "int", "bigint")
            ElseIf lstValues.Count > 0 AndAlso lstValues.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then
                d = "float"
            ElseIf lstValues.Count > 0 AndAlso lstValues.All(Function(v) TypeOf v Is Byte()) Then
                d = "varbinary"
            ElseIf d = "" Then
                d = "nvarchar"
            End If
        End If
        Dim mScale As Match = Regex.Match(d, "\(\s*\d+\s*,\s*(\d+)\s*\)")
        If d.Contains("bigint") Then
            col.TdsType = &H26 : col.Length = 8
        ElseIf d.Contains("smallint") Then
            col.TdsType = &H26 : col.Length = 2
        ElseIf d.Contains("tinyint") Then
            col.TdsType = &H26 : col.Length = 1
        ElseIf d.Contains("int") Then
            col.TdsType = &H26 : col.Length = 4
        ElseIf d.StartsWith("bit") Then
            col.TdsType = &H68 : col.Length = 1
        ElseIf d.Contains("dec") OrElse d.Contains("numeric") OrElse d.Contains("money") Then
            ' Decimal, numeric and money columns all go out as decimal, with precision 38 (written
            ' by WriteResult) and the declared scale, or 4 when none is declared. Money therefore
            ' never keeps its own type, as it would from SQL Server.
            col.TdsType = &H6A : col.Length = 17 : col.Scale = CByte(If(mScale.Success, CInt(mScale.Groups(1).Value), 4))
        ElseIf d.Contains("float") OrElse d.Contains("real") OrElse d.Contains("double") Then
            col.TdsType = &H6D : col.Length = 8
        ElseIf d.Contains("date") OrElse d.Contains("time") Then
            ' Every declared date or time type, including date, time and datetime2, is reported as
            ' an 8-byte datetime. Values are then rounded to datetime's precision rather than
            ' keeping their own.
            col.TdsType = &H6F : col.Length = 8
        ElseIf d.Contains("binary") OrElse d.Contains("blob") OrElse d.Contains("image") Then
            col.TdsType = &HA5 : col.Length = 8000
        Else
            ' Everything else goes out as nvarchar of 8000 bytes. WriteValue cuts longer text to
            ' 4000 characters, where SQL Server would send an nvarchar(max) value in full.
            col.TdsType = &HE7 : col.Length = 8000
        End If
    End Sub

    ''' <summary>
    ''' The value as SQLite stores it: dates as sortable text at SQL Server's datetime precision,
    ''' so that a value read and sent back compares equal.
    ''' </summary>
    Private Shared Function ToSqlite(ByVal value As Object) As Object
        If value Is Nothing Then Return DBNull.Value
        If TypeOf value Is Date Then
            Dim days As Integer, ticks As Integer
            DateToTds(CDate(value), days, ticks)
            Return TdsToDate(days, ticks).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
        End If
        ' Decimals are stored as SQLite doubles, so digits beyond about 15 significant ones are
        ' not kept, unlike SQL Server's exact decimal.
        If TypeOf value Is Decimal Then Return CDbl(value)
        If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
        If TypeOf value Is Guid Then Return value.ToString()
        Return value
    End Function

    Private Shared Sub DateToTds(ByVal d As Date, ByRef days As Integer, ByRef ticks As Integer)
        days = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
        ticks = CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
    End Sub

    Private Shared Function TdsToDate(ByVal days As Integer, ByVal ticks As Long) As Date
        Return New Date(1900, 1, 1).AddDays(days).AddTicks(CLng(Math.Round(ticks * 100000 / 3.0)))
    End Function

#End Region

#Region " Results "

    Private Sub WriteResult(ByVal lstColumns As List(Of Column), ByVal lstRows As List(Of Object()), ByVal blnBrowse As Boolean)
        W(&H81)
        WU16(lstColumns.Count)
        For Each col As Column In lstColumns
            WI32(0)
            WU16(&H1 Or If(col.IsIdentity, &H10, &H8))
            W(col.TdsType)
            Select Case col.TdsType
                Case &HE7 : WU16(col.Length) : W(Collation)
                Case &HA5 : WU16(col.Length)
                Case &H6A : W(CByte(col.Length), 38, col.Scale)
                Case Else : W(CByte(col.Length))
            End Select
            WBVarchar(col.Name)
        Next
        If blnBrowse Then
            Dim lstTables As List(Of String) = lstColumns.Where(Function(c) c.BaseTable <> "").Select(Function(c) c.BaseTable).Distinct().ToList()
            Dim tables As New MemoryStream
            For Each strTable As String In lstTables
                tables.WriteByte(1)
                tables.Write(BitConverter.GetBytes(CShort(strTable.Length)), 0, 2)
                Dim bytName As Byte() = Encoding.Unicode.GetBytes(strTable)
                tables.Write(bytName, 0, bytName.Length)
            Next
            W(&HA4)
            WU16(CInt(tables.Length))
            W(tables.ToArray())
            Dim info As New MemoryStream
            For i As Integer = 0 To lstColumns.Count - 1
                Dim col As Column = lstColumns(i)
                Dim blnRenamed As Boolean = col.BaseColumn <> "" AndAlso col.BaseColumn <> col.Name
                info.WriteByte(CByte(i + 1))
                info.WriteByte(CByte(lstTables.IndexOf(col.BaseTable) + 1))
                info.WriteByte(CByte(If(col.BaseTable = "", &H4, 0) Or If(col.IsKey, &H8, 0) Or If(blnRenamed, &H20, 0)))
                If blnRenamed Then
                    info.WriteByte(CByte(col.BaseColumn.Length))
                    Dim bytName As Byte() = Encoding.Unicode.GetBytes(col.BaseColumn)
                    info.Write(bytName, 0, bytName.Length)
                End If
            Next
            W(&HA5)
            WU16(CInt(info.Length))
            W(info.ToArray())
        End If
        If Not m_fmtOnly Then
            For Each row As Object() In lstRows
                W(&HD1)
                For i As Integer = 0 To lstColumns.Count - 1
                    WriteValue(lstColumns(i), row(i))
                Next
            Next
        End If
        WriteDone(m_doneToken, &H11, &HC1, If(m_fmtOnly, 0, lstRows.Count))
    End Sub

    Private Sub WriteValue(ByVal col As Column, ByVal value As Object)
        Dim blnNull As Boolean = value Is Nothing OrElse value Is DBNull.Value
        Select Case col.TdsType
            Case &HE7
                If blnNull Then WU16(&HFFFF) : Return
                Dim s As String = Convert.ToString(value, Inv)
                If s.Length > col.Length \ 2 Then s = s.Substring(0, col.Length \ 2)
                WU16(s.Length * 2)
                W(Encoding.Unicode.GetBytes(s))
            Case &HA5
                If blnNull Then WU16(&HFFFF) : Return
                Dim bytes As Byte() = If(TypeOf value Is Byte(), CType(value, Byte()), Encoding.UTF8.GetBytes(value.ToString()))
                WU16(bytes.Length)
                W(bytes)
            Case Else
                If blnNull Then W(0) : Return
                Select Case col.TdsType
                    Case &H26
                        W(CByte(col.Length))
                        W(BitConverter.GetBytes(Convert.ToInt64(value, Inv)).Take(col.Length).ToArray())
                    Case &H68
                        W(1, If(Convert.ToInt64(value, Inv) <> 0, CByte(1), CByte(0)))
                    Case &H6D
                        W(8)
                        W(BitConverter.GetBytes(Convert.ToDouble(value, Inv)))
                    Case &H6A
                        Dim dec As Decimal = Math.Round(Convert.ToDecimal(value, Inv), col.Scale)
                        Dim mantissa As BigInteger = New BigInteger(dec * CDec(Math.Pow(10, col.Scale)))
                        W(17, If(mantissa.Sign < 0, CByte(0), CByte(1)))
                        Dim bytes(15) As Byte
                        Dim magnitude As Byte() = BigInteger.Abs(mantissa).ToByteArray()
                        Array.Copy(magnitude, bytes, Math.Min(16, magnitude.Length))
                        W(bytes)
                    Case &H6F
                        Dim d As Date = If(TypeOf value Is String, Date.Parse(CStr(value), Inv), Convert.ToDateTime(value, Inv))
                        Dim days As Integer, ticks As Integer
                        DateToTds(d, days, ticks)
                        W(8)
                        WI32(days)
                        WI32(ticks)
                End Select
        End Select
    End Sub

#End Region

#Region " Reading typed values "

    Private Shared Function ReadTypeInfo(ByVal msg As Byte(), ByRef intPos As Integer) As Column
        Dim col As New Column With {.TdsType = msg(intPos)}
        intPos += 1
        Select Case col.TdsType
            Case &H30, &H32 : col.Length = 1
            Case &H34 : col.Length = 2
            Case &H38, &H3A, &H3B, &H7A : col.Length = 4
            Case &H3C, &H3D, &H3E, &H7F : col.Length = 8
            Case &H1F, &H28 : col.Length = 0
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                col.Length = msg(intPos) : intPos += 1
            Case &H6A, &H6C
                col.Length = msg(intPos) : col.Scale = msg(intPos + 2) : intPos += 3
            Case &H29, &H2A, &H2B
                col.Scale = msg(intPos) : intPos += 1
            Case &HA7, &HAF, &HE7, &HEF
                col.Length = BitConverter.ToUInt16(msg, intPos) : intPos += 7
            Case &HA5, &HAD
                col.Length = BitConverter.ToUInt16(msg, intPos) : intPos += 2
            Case &H23, &H63
                col.Length = -1 : intPos += 9
            Case &H22
                col.Length = -1 : intPos += 4
            Case Else
                Throw New NotSupportedException("TDS type 0x" & col.TdsType.ToString("X2"))
        End Select
        Return col
    End Function

    Private Shared Function ReadValue(ByVal msg As Byte(), ByRef intPos As Integer, ByVal col As Column) As Object
        Dim intLength As Integer
        Dim t As Byte = col.TdsType
        Select Case t
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H7A, &H3C, &H3D, &H3E, &H7F, &H1F
                intLength = col.Length
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                If col.Length = &HFFFF Then Return ReadPlp(msg, intPos, t)
                intLength = BitConverter.ToUInt16(msg, intPos) : intPos += 2
                If intLength = &HFFFF Then Return DBNull.Value
            Case &H23, &H63, &H22
                intLength = BitConverter.ToInt32(msg, intPos) : intPos += 4
                If intLength = -1 Then Return DBNull.Value
            Case Else
                intLength = msg(intPos) : intPos += 1
                If intLength = 0 Then Return DBNull.Value
        End Select
        Dim data(intLength - 1) As Byte
        Array.Copy(msg, intPos, data, 0, intLength)
        intPos += intLength
        If intLength = 0 AndAlso t = &H1F Then Return DBNull.Value
        Select Case t
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(data)
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(data)
            Case &HA5, &HAD, &H22 : Return data
            Case &H32, &H68 : Return data(0) <> 0
            Case &H30, &H34, &H38, &H7F, &H26
                Dim padded(7) As Byte
                Array.Copy(data, padded, intLength)
                If data(intLength - 1) >= &H80 Then
                    For i As Integer = intLength To 7 : padded(i) = &HFF : Next
                End If
                Return BitConverter.ToInt64(padded, 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(data, 0))
            Case &H3E : Return BitConverter.ToDouble(data, 0)
            Case &H6D : Return If(intLength = 4, CDbl(BitConverter.ToSingle(data, 0)), BitConverter.ToDouble(data, 0))
            Case &H3C, &H7A, &H6E
                If intLength = 4 Then Return BitConverter.ToInt32(data, 0) / 10000D
                Return (CLng(BitConverter.ToInt32(data, 0)) << 32 Or BitConverter.ToUInt32(data, 4)) / 10000D
            Case &H3D, &H3A, &H6F
                If intLength = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(data, 0)).AddMinutes(BitConverter.ToUInt16(data, 2))
                Return TdsToDate(BitConverter.ToInt32(data, 0), BitConverter.ToUInt32(data, 4))
            Case &H6A, &H6C
                Dim magnitude(data.Length - 1) As Byte
                Array.Copy(data, 1, magnitude, 0, data.Length - 1)
                Dim value As Decimal = CDec(New BigInteger(magnitude)) / CDec(Math.Pow(10, col.Scale))
                Return If(data(0) = 1, value, -value)
            Case &H24 : Return New Guid(data)
            Case &H28, &H2A, &H2B
                Dim intTimeLength As Integer = If(t = &H28, 0, intLength - 3 - If(t = &H2B, 2, 0))
                Dim dateBytes(3) As Byte
                Array.Copy(data, intTimeLength, dateBytes, 0, 3)
                Dim d As Date = New Date(1, 1, 1).AddDays(BitConverter.ToInt32(dateBytes, 0))
                If intTimeLength = 0 Then Return d
                Dim timeBytes(7) As Byte
                Array.Copy(data, timeBytes, intTimeLength)
                Return d.AddTicks(BitConverter.ToInt64(timeBytes, 0) * CLng(Math.Pow(10, 7 - col.Scale)))
        End Select
        Throw New NotSupportedException("TDS type 0x" & t.ToString("X2"))
    End Function

    Private Shared Function ReadPlp(ByVal msg As Byte(), ByRef intPos As Integer, ByVal t As Byte) As Object
        Dim lngTotal As ULong = BitConverter.ToUInt64(msg, intPos)
        intPos += 8
        If lngTotal = ULong.MaxValue Then Return DBNull.Value
        Dim data As New MemoryStream
        Do
            Dim intChunk As Integer = BitConverter.ToInt32(msg, intPos)
            intPos += 4
            If intChunk = 0 Then Exit Do
            data.Write(msg, intPos, intChunk)
            intPos += intChunk
        Loop
        If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(data.ToArray())
        If t = &HA7 OrElse t = &HAF Then Return Encoding.Latin1.GetString(data.ToArray())
        Return data.ToArray()
    End Function

#End Region

End Class
