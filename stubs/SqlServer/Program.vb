' Stand-in for SQL Server. It listens on 127.0.0.1, speaks enough TDS 7.4 for Mono's SqlClient
' (pre-login, login, SQL batches, sp_executesql calls, results, row counts and errors) and runs
' each statement in MariaDB, its parameters passed as parameters, after TSql.Translate.
' On start it creates the database and runs the schema script when the database does not exist yet,
' so what was saved before is kept.
' Usage: SqlServer <port> <MariaDB connection string without database> <database> <schema.sql>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports MySqlConnector

Public Module Program

    Private MariaDb As String

    Public Function Main(ByVal args As String()) As Integer
        Dim port As Integer = Integer.Parse(args(0))
        Dim database As String = args(2)
        Using setup As New MySqlConnection(args(1))
            setup.Open()
            Dim exists As Boolean
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = @db", setup)
                cmd.Parameters.AddWithValue("@db", database)
                exists = Convert.ToInt64(cmd.ExecuteScalar()) > 0
            End Using
            If Not exists Then
                Using cmd As New MySqlCommand("CREATE DATABASE `" & database & "` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci", setup)
                    cmd.ExecuteNonQuery()
                End Using
                setup.ChangeDatabase(database)
                Using cmd As New MySqlCommand(TSql.Translate(File.ReadAllText(args(3))), setup)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Using
        MariaDb = args(1) & ";Database=" & database
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim db As MySqlConnection = Nothing
            Try
                Dim stream As NetworkStream = client.GetStream()
                Do
                    Dim type As Byte
                    Dim payload As Byte() = ReadMessage(stream, type)
                    If payload Is Nothing Then Exit Do
                    Dim reply As New Tds.Writer
                    Select Case type
                        Case &H12
                            reply.PreLogin()
                        Case &H10
                            ' Any login gets LoginAck without the user or password being checked,
                            ' unlike SQL Server, which rejects bad credentials; each login opens a
                            ' new MariaDB connection.
                            db = New MySqlConnection(MariaDb)
                            db.Open()
                            reply.LoginAck()
                        Case &H1
                            Run(db, reply, Tds.ReadBatch(payload), Nothing)
                        Case &H3
                            Dim params As New List(Of MySqlParameter)
                            Try
                                Run(db, reply, Tds.ReadRpc(payload, params), params)
                            Catch ex As NotSupportedException
                                reply.Error(50000, ex.Message)
                                reply.Done(&H2, 0)
                            End Try
                        Case &H6
                            reply.Done(&H20, 0)
                        Case Else
                            reply.Done(0, 0)
                    End Select
                    reply.Send(stream)
                Loop
            Catch ex As IOException
            Finally
                If db IsNot Nothing Then db.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>Reads one TDS message (its packets up to the end-of-message one).</summary>
    Private Function ReadMessage(ByVal s As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Do
            Dim head(7) As Byte
            If Not ReadFully(s, head, 8) Then Return Nothing
            type = head(0)
            Dim length As Integer = head(2) * 256 + head(3) - 8
            Dim part(length - 1) As Byte
            If Not ReadFully(s, part, length) Then Return Nothing
            body.Write(part, 0, length)
            If (head(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFully(ByVal s As Stream, ByVal buffer As Byte(), ByVal count As Integer) As Boolean
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = s.Read(buffer, done, count - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    Private Sub Run(ByVal db As MySqlConnection, ByVal reply As Tds.Writer, ByVal sql As String, ByVal params As List(Of MySqlParameter))
        Try
            Using cmd As New MySqlCommand(TSql.Translate(sql), db)
                If params IsNot Nothing Then cmd.Parameters.AddRange(params.ToArray())
                Using r As MySqlDataReader = cmd.ExecuteReader()
                    Dim more As Boolean = True
                    While more
                        If r.FieldCount > 0 Then
                            Dim cols = r.GetColumnSchema()
                            reply.Columns(r, cols)
                            Dim count As Long = 0
                            While r.Read()
                                reply.Row(r, cols)
                                count += 1
                            End While
                            more = r.NextResult()
                            reply.Done(If(more, &H11, &H10), count)
                        Else
                            more = r.NextResult()
                            ' A statement that returns no rows sends no DONE of its own unless it
                            ' is the last, so the client gets one row count; SQL Server sends a
                            ' DONE for each statement unless NOCOUNT is on.
                            If Not more Then reply.Done(&H10, Math.Max(0, r.RecordsAffected))
                        End If
                    End While
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is MySqlException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is NotSupportedException
            Console.Error.WriteLine(ex.Message & " in: " & sql)
            ' The client sees MariaDB's error number rather than SQL Server's, and Clear drops any
            ' results already built for this batch, whereas SQL Server would have sent them ahead
            ' of the error.
            reply.Clear()
            reply.Error(If(TypeOf ex Is MySqlException, DirectCast(ex, MySqlException).Number, 50000), ex.Message)
            reply.Done(&H2, 0)
        End Try
    End Sub
End Module
