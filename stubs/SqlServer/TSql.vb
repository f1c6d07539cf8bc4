' Stand-in for SQL Server: turns the T-SQL that SellaTec sends into MariaDB's SQL.
Imports System.Text
Imports System.Text.RegularExpressions

Public Module TSql

    ''' <summary>
    ''' ISNULL, LEN (trailing spaces not counted), GETDATE(), CONVERT to DateTime (style 103 text,
    ''' '' as 1900-01-01), Decimal or VarChar (style 103), DATEPART(year, x), and the string '+' of
    ''' two LEFT/SUBSTRING calls.
    ''' </summary>
    Public Function Translate(ByVal sql As String) As String
        sql = Regex.Replace(sql, "\b(Left\([^()]*\))\s*\+\s*(Substring\([^()]*\))", "CONCAT($1,$2)", RegexOptions.IgnoreCase)
        Return Rewrite(sql)
    End Function

    Private ReadOnly Calls As New Regex("\b(CONVERT|ISNULL|LEN|GETDATE|DATEPART)\s*\(", RegexOptions.IgnoreCase)

    Private Function Rewrite(ByVal sql As String) As String
        Dim sb As New StringBuilder
        Dim pos As Integer = 0
        While pos < sql.Length
            Dim m As Match = NextCall(sql, pos)
            If m Is Nothing Then
                sb.Append(sql, pos, sql.Length - pos)
                Exit While
            End If
            sb.Append(sql, pos, m.Index - pos)
            Dim args As New List(Of String)
            Dim close As Integer = ReadArgs(sql, m.Index + m.Length, args)
            For i As Integer = 0 To args.Count - 1
                args(i) = Rewrite(args(i)).Trim()
            Next
            sb.Append(Turn(m.Groups(1).Value.ToUpperInvariant(), args))
            pos = close + 1
        End While
        Return sb.ToString()
    End Function

    ''' <summary>The next call outside string literals.</summary>
    Private Function NextCall(ByVal sql As String, ByVal pos As Integer) As Match
        Dim m As Match = Calls.Match(sql, pos)
        While m.Success
            If Not InString(sql, m.Index) Then Return m
            m = m.NextMatch()
        End While
        Return Nothing
    End Function

    Private Function InString(ByVal sql As String, ByVal index As Integer) As Boolean
        Dim quoted As Boolean = False
        For i As Integer = 0 To index - 1
            If sql(i) = "'"c Then quoted = Not quoted
        Next
        Return quoted
    End Function

    ''' <summary>Splits the arguments at top-level commas; returns the index of the closing bracket.</summary>
    Private Function ReadArgs(ByVal sql As String, ByVal start As Integer, ByVal args As List(Of String)) As Integer
        Dim depth As Integer = 0, quoted As Boolean = False, from As Integer = start
        For i As Integer = start To sql.Length - 1
            Dim c As Char = sql(i)
            If c = "'"c Then
                quoted = Not quoted
            ElseIf Not quoted Then
                If c = "("c Then
                    depth += 1
                ElseIf c = ")"c Then
                    If depth = 0 Then
                        args.Add(sql.Substring(from, i - from))
                        Return i
                    End If
                    depth -= 1
                ElseIf c = ","c AndAlso depth = 0 Then
                    args.Add(sql.Substring(from, i - from))
                    from = i + 1
                End If
            End If
        Next
        Throw New FormatException("Unclosed bracket in: " & sql)
    End Function

    Private Function Turn(ByVal name As String, ByVal a As List(Of String)) As String
        Select Case name
            Case "ISNULL"
                ' IFNULL does not convert the fallback to the type of the first argument, as SQL
                ' Server's ISNULL does, truncating it when needed.
                Return "IFNULL(" & a(0) & "," & a(1) & ")"
            Case "LEN"
                Return "CHAR_LENGTH(RTRIM(" & a(0) & "))"
            Case "GETDATE"
                Return "NOW()"
            Case "DATEPART"
                ' Only DATEPART(year, ...) is translated here; SQL Server accepts every date part,
                ' while any other part throws NotSupportedException.
                If Not a(0).Equals("year", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("DATEPART(" & a(0) & ")")
                Return "YEAR(" & a(1) & ")"
        End Select
        Dim type As String = a(0).ToUpperInvariant()
        If type = "DATETIME" Then
            ' Text in d/m/yyyy form is read as style 103 whatever style argument was given, since
            ' a(2) is not looked at here; SQL Server applies the given style.
            Dim x As String = a(1)
            Return "(CASE WHEN (" & x & ") IS NULL THEN NULL WHEN TRIM(" & x & ")='' THEN CAST('1900-01-01' AS DATETIME) " &
                   "WHEN CAST(" & x & " AS CHAR) REGEXP '^[0-9]{1,2}/[0-9]{1,2}/[0-9]{4}' THEN STR_TO_DATE(SUBSTRING_INDEX(TRIM(" & x & "),' ',1),'%d/%m/%Y') " &
                   "ELSE CAST(" & x & " AS DATETIME) END)"
        ElseIf type.StartsWith("DECIMAL") Then
            Return "CAST(" & a(1) & " AS " & a(0) & ")"
        ElseIf type.StartsWith("VARCHAR") AndAlso a.Count > 2 AndAlso a(2) = "103" Then
            Return "DATE_FORMAT(" & a(1) & ",'%d/%m/%Y')"
        End If
        Throw New NotSupportedException("CONVERT(" & a(0) & ")")
    End Function
End Module
