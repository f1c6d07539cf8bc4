' Stand-in for SQL Server: the parts of TDS 7.4 (public MS-TDS specification) that Mono's SqlClient
' uses with SellaTec: reading SQL batches and sp_executesql calls, writing pre-login and login
' replies, result sets, row counts and errors.
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports MySqlConnector

Public Module Tds

    ''' <summary>The text of a SQL batch, after its ALL_HEADERS.</summary>
    Public Function ReadBatch(ByVal payload As Byte()) As String
        Dim skip As Integer = BitConverter.ToInt32(payload, 0)
        Return Encoding.Unicode.GetString(payload, skip, payload.Length - skip)
    End Function

    ''' <summary>An sp_executesql call: returns the statement and adds its values as parameters.</summary>
    Public Function ReadRpc(ByVal payload As Byte(), ByVal params As List(Of MySqlParameter)) As String
        Dim r As New BinaryReader(New MemoryStream(payload), Encoding.Unicode)
        r.ReadBytes(r.ReadInt32() - 4)
        ' A call by procedure name is refused in this stub, while SQL Server runs procedures named
        ' in the request.
        If r.ReadUInt16() <> &HFFFF Then Throw New NotSupportedException("RPC by name")
        ' Only procedure id 10, sp_executesql, is accepted here, whereas SQL Server also runs the
        ' other system procedures that RPC can call by id.
        If r.ReadUInt16() <> 10 Then Throw New NotSupportedException("RPC other than sp_executesql")
        r.ReadUInt16()
        Dim sql As String = Nothing
        Dim index As Integer = 0
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name As String = New String(r.ReadChars(r.ReadByte()))
            r.ReadByte()
            Dim value As Object = ReadValue(r)
            If index = 0 Then
                sql = CStr(value)
            ElseIf index > 1 Then
                params.Add(New MySqlParameter(name, value))
            End If
            index += 1
        End While
        Return sql
    End Function

    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF
                Dim max As Integer = r.ReadUInt16()
                r.ReadBytes(5)
                Dim enc As Encoding = If(type = &HE7 OrElse type = &HEF, Encoding.Unicode, Encoding.Latin1)
                If max = &HFFFF Then Return ReadPlp(r, enc)
                Dim len As Integer = r.ReadUInt16()
                If len = &HFFFF Then Return DBNull.Value
                Return enc.GetString(r.ReadBytes(len))
            Case &H63, &H23
                ' NTEXT and TEXT: the client sends a statement of more than 4000 characters so
                r.ReadInt32()
                r.ReadBytes(5)
                Dim len As Integer = r.ReadInt32()
                If len = -1 Then Return DBNull.Value
                Return If(type = &H63, Encoding.Unicode, Encoding.Latin1).GetString(r.ReadBytes(len))
        End Select
        r.ReadByte()
        Dim precision As Integer = 0, scale As Integer = 0
        If type = &H6A OrElse type = &H6C Then
            precision = r.ReadByte()
            scale = r.ReadByte()
        End If
        Dim n As Integer = r.ReadByte()
        If n = 0 Then Return DBNull.Value
        Dim b As Byte() = r.ReadBytes(n)
        Select Case type
            Case &H26
                Select Case n
                    Case 1 : Return b(0)
                    Case 2 : Return BitConverter.ToInt16(b, 0)
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H6D
                Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H68
                Return b(0) <> 0
            Case &H6A, &H6C
                Dim magnitude As New Numerics.BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray())
                Dim value As Decimal = CDec(magnitude) / CDec(Math.Pow(10, scale))
                Return If(b(0) = 0, -value, value)
            Case &H6F
                If n = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) * 10 / 3.0)
        End Select
        ' Parameter types outside the few handled above raise NotSupportedException in this stub,
        ' where SQL Server accepts every TDS data type.
        Throw New NotSupportedException("TDS type 0x" & type.ToString("X2"))
    End Function

    Private Function ReadPlp(ByVal r As BinaryReader, ByVal enc As Encoding) As Object
        If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
        Dim data As New MemoryStream
        Do
            Dim chunk As Integer = r.ReadInt32()
            If chunk = 0 Then Exit Do
            data.Write(r.ReadBytes(chunk), 0, chunk)
        Loop
        Return enc.GetString(data.ToArray())
    End Function

    ''' <summary>Builds a reply message of tokens and sends it as type 0x04 packets.</summary>
    Public Class Writer
        Private ReadOnly mData As New MemoryStream
        Private ReadOnly w As New BinaryWriter(mData, Encoding.Unicode)
        Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

        ''' <summary>
        ''' The reply always gives version 15 and encryption byte 2 (not supported) and takes
        ''' nothing from the client's own pre-login, whereas SQL Server answers with its real
        ''' version and negotiates encryption with the client.
        ''' </summary>
        Public Sub PreLogin()
            ' option token, offset and length (big-endian), then the data after the 0xFF terminator
            Dim options As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
            Dim offset As Integer = options.Length * 5 + 1
            For i As Integer = 0 To options.Length - 1
                w.Write(CByte(i))
                w.Write(CByte(offset >> 8)) : w.Write(CByte(offset And &HFF))
                w.Write(CByte(0)) : w.Write(CByte(options(i).Length))
                offset += options(i).Length
            Next
            w.Write(CByte(&HFF))
            For Each o As Byte() In options
                w.Write(o)
            Next
        End Sub

        Public Sub LoginAck()
            Dim name As String = "SQL Server"
            w.Write(CByte(&HAD))
            w.Write(CUShort(1 + 4 + 1 + name.Length * 2 + 4))
            w.Write(CByte(1))
            w.Write(New Byte() {&H74, 0, 0, 4})
            BVarChar(name)
            w.Write(New Byte() {15, 0, 0, 0})
            EnvChange(1, "Welbedex", "master")
            ' The packet size is always reported as 4096 because LoginAck reads nothing from the
            ' login request, and Send cuts every reply to that size; SQL Server reports the size
            ' it grants for the client's request.
            EnvChange(4, "4096", "4096")
            w.Write(CByte(&HE3))
            w.Write(CUShort(1 + 1 + Collation.Length + 1))
            w.Write(CByte(7))
            w.Write(CByte(Collation.Length)) : w.Write(Collation)
            w.Write(CByte(0))
            Done(0, 0)
        End Sub

        Private Sub EnvChange(ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
            w.Write(CByte(&HE3))
            w.Write(CUShort(1 + 2 + (newValue.Length + oldValue.Length) * 2))
            w.Write(type)
            BVarChar(newValue)
            BVarChar(oldValue)
        End Sub

        Private Sub BVarChar(ByVal s As String)
            w.Write(CByte(s.Length))
            w.Write(Encoding.Unicode.GetBytes(s))
        End Sub

        ''' <summary>COLMETADATA, each column with the SQL Server type of what MariaDB returns.</summary>
        Public Sub Columns(ByVal r As MySqlDataReader, ByVal cols As IReadOnlyList(Of DbColumn))
            w.Write(CByte(&H81))
            w.Write(CUShort(cols.Count))
            For Each c As DbColumn In cols
                w.Write(0)
                w.Write(CUShort(1))
                Select Case Kind(c)
                    Case "int" : w.Write(CByte(&H26)) : w.Write(CByte(If(c.DataType Is GetType(Long) OrElse c.DataType Is GetType(ULong), 8, 4)))
                    Case "decimal" : w.Write(CByte(&H6C)) : w.Write(CByte(17)) : w.Write(CByte(38)) : w.Write(CByte(Scale(c)))
                    Case "float" : w.Write(CByte(&H6D)) : w.Write(CByte(8))
                    Case "date" : w.Write(CByte(&H6F)) : w.Write(CByte(8))
                    Case "bit" : w.Write(CByte(&H68)) : w.Write(CByte(1))
                    Case Else : w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Collation)
                End Select
                BVarChar(c.ColumnName)
            Next
        End Sub

        Private Shared Function Kind(ByVal c As DbColumn) As String
            Dim t As Type = c.DataType
            If t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(SByte) OrElse
               t Is GetType(UInteger) OrElse t Is GetType(ULong) OrElse t Is GetType(UShort) OrElse t Is GetType(Byte) Then Return "int"
            If t Is GetType(Decimal) Then Return "decimal"
            If t Is GetType(Double) OrElse t Is GetType(Single) Then Return "float"
            If t Is GetType(Date) Then Return "date"
            If t Is GetType(Boolean) Then Return "bit"
            Return "text"
        End Function

        Private Shared Function Scale(ByVal c As DbColumn) As Integer
            Return Math.Min(If(c.NumericScale, 0), 18)
        End Function

        Public Sub Row(ByVal r As MySqlDataReader, ByVal cols As IReadOnlyList(Of DbColumn))
            w.Write(CByte(&HD1))
            For i As Integer = 0 To cols.Count - 1
                Dim c As DbColumn = cols(i)
                Dim isNull As Boolean = r.IsDBNull(i)
                Select Case Kind(c)
                    Case "int"
                        Dim size As Integer = If(c.DataType Is GetType(Long) OrElse c.DataType Is GetType(ULong), 8, 4)
                        If isNull Then w.Write(CByte(0)) Else w.Write(CByte(size)) : If size = 8 Then w.Write(Convert.ToInt64(r.GetValue(i))) Else w.Write(Convert.ToInt32(r.GetValue(i)))
                    Case "decimal"
                        If isNull Then
                            w.Write(CByte(0))
                        Else
                            Dim d As Decimal = Math.Round(r.GetDecimal(i), Scale(c))
                            Dim units As Numerics.BigInteger = New Numerics.BigInteger(Math.Abs(d) * CDec(Math.Pow(10, Scale(c))))
                            Dim bytes As Byte() = units.ToByteArray()
                            Array.Resize(bytes, 16)
                            w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(bytes)
                        End If
                    Case "float"
                        If isNull Then w.Write(CByte(0)) Else w.Write(CByte(8)) : w.Write(Convert.ToDouble(r.GetValue(i)))
                    Case "date"
                        If isNull Then
                            w.Write(CByte(0))
                        Else
                            Dim d As Date = r.GetDateTime(i)
                            Dim since As TimeSpan = d - New Date(1900, 1, 1)
                            w.Write(CByte(8)) : w.Write(CInt(Math.Floor(since.TotalDays)))
                            w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 3 / 10)))
                        End If
                    Case "bit"
                        If isNull Then w.Write(CByte(0)) Else w.Write(CByte(1)) : w.Write(CByte(If(r.GetBoolean(i), 1, 0)))
                    Case Else
                        If isNull Then
                            w.Write(UShort.MaxValue)
                        Else
                            Dim bytes As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                            w.Write(CUShort(bytes.Length)) : w.Write(bytes)
                        End If
                End Select
            Next
        End Sub

        ''' <summary>DONE: status 0x10 the count is valid, 0x01 more follows, 0x02 error, 0x20 attention.</summary>
        Public Sub Done(ByVal status As Integer, ByVal count As Long)
            w.Write(CByte(&HFD))
            w.Write(CUShort(status))
            ' CurCmd is always 0xC1 (SELECT) here, whatever statement ran, while SQL Server
            ' reports the command that actually produced the DONE token.
            w.Write(CUShort(&HC1))
            w.Write(count)
        End Sub

        Public Sub [Error](ByVal number As Integer, ByVal message As String)
            Dim server As String = "SqlServer"
            w.Write(CByte(&HAA))
            w.Write(CUShort(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4))
            w.Write(number)
            ' State 1, class 16 and line number 1 are fixed in this stub; SQL Server sends the
            ' real severity, state and batch line of each error.
            w.Write(CByte(1))
            w.Write(CByte(16))
            w.Write(CUShort(message.Length)) : w.Write(Encoding.Unicode.GetBytes(message))
            BVarChar(server)
            w.Write(CByte(0))
            w.Write(1)
        End Sub

        Public Sub Clear()
            mData.SetLength(0)
        End Sub

        Public Sub Send(ByVal s As Stream)
            Dim data As Byte() = mData.ToArray()
            Dim pos As Integer = 0, id As Integer = 1
            Do
                Dim size As Integer = Math.Min(4096 - 8, data.Length - pos)
                Dim last As Boolean = pos + size >= data.Length
                Dim length As Integer = size + 8
                s.Write(New Byte() {4, CByte(If(last, 1, 0)), CByte(length >> 8), CByte(length And &HFF), 0, 0, CByte(id And &HFF), 0}, 0, 8)
                s.Write(data, pos, size)
                pos += size
                id += 1
                If last Then Exit Do
            Loop
            s.Flush()
        End Sub
    End Class
End Module
