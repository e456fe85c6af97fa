' Stand-in for the ERP's shared data library (DBNetLib) and the SQL Server behind it.
' It hands every statement to MariaDB through MySql.Data, using the connection string the
' caller passes, after turning the two SQL Server forms the program uses (isnull and
' select top N) into MariaDB's. Nothing else in the SQL is rewritten.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Namespace DBNetLib
    Public Module DLLModule
        ''' <summary>The date format that the SQL's date literals take.</summary>
        Public sDtQuery As String = "yyyy-MM-dd"

        Public Function getdata(ByVal sType As Object, ByVal sConnection As String, ByVal sSql As String) As DataTable
            Dim table As New DataTable
            Try
                Using adapter As New MySqlDataAdapter(ToMariaDb(sSql), sConnection)
                    adapter.Fill(table)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Data error")
                table = New DataTable
            End Try
            Return table
        End Function

        ''' <summary>Runs one or more statements joined by ";"; returns "" or the error text.</summary>
        Public Function exec_sql(ByVal sType As Object, ByVal sConnection As String, ByVal sSql As String) As String
            Try
                Using conn As New MySqlConnection(sConnection), cmd As New MySqlCommand(ToMariaDb(sSql), conn)
                    conn.Open()
                    cmd.ExecuteNonQuery()
                End Using
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>The first column of the first row as text, "" when there is none.</summary>
        Public Function getitem(ByVal sType As Object, ByVal sConnection As String, ByVal sSql As String) As String
            Dim table As DataTable = getdata(sType, sConnection, sSql)
            If table.Rows.Count = 0 OrElse IsDBNull(table.Rows(0)(0)) Then Return ""
            Return Convert.ToString(table.Rows(0)(0))
        End Function

        Public Function check_tranexist(ByVal sType As Object, ByVal sConnection As String, ByVal sTable As String, ByVal sWhere As String) As Boolean
            Return getdata(sType, sConnection, "select 1 from " & sTable & " where " & sWhere & " limit 1").Rows.Count > 0
        End Function

        ''' <summary>isnull(a,b) becomes ifnull(a,b); select top N gets limit N, and a top N
        ''' subquery inside in (...) is wrapped as a derived table.</summary>
        Public Function ToMariaDb(ByVal sSql As String) As String
            sSql = Regex.Replace(sSql, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(sSql, "\bselect\s+top\s+(\d+)\s+", RegexOptions.IgnoreCase)
            While top.Success
                Dim body As String = sSql.Substring(0, top.Index) & "select " & sSql.Substring(top.Index + top.Length)
                Dim close As Integer = ClosingParen(body, top.Index)
                Dim inner As String = body.Substring(top.Index, close - top.Index).TrimEnd() & " limit " & top.Groups(1).Value
                If close < body.Length AndAlso Regex.IsMatch(body.Substring(0, top.Index), "\bin\s*\(\s*$", RegexOptions.IgnoreCase) Then
                    inner = "select * from (" & inner & ") as top_" & top.Index
                End If
                sSql = body.Substring(0, top.Index) & inner & body.Substring(close)
                top = Regex.Match(sSql, "\bselect\s+top\s+(\d+)\s+", RegexOptions.IgnoreCase)
            End While
            Return sSql
        End Function

        ' Where the select that starts at index ends: at the parenthesis that closes its own
        ' subquery, or at the end of the text. Quoted strings are skipped.
        Private Function ClosingParen(ByVal sSql As String, ByVal index As Integer) As Integer
            Dim depth As Integer = 0
            Dim quoted As Boolean = False
            For i As Integer = index To sSql.Length - 1
                Dim c As Char = sSql(i)
                If c = "'"c Then
                    quoted = Not quoted
                ElseIf Not quoted AndAlso c = "("c Then
                    depth += 1
                ElseIf Not quoted AndAlso c = ")"c Then
                    If depth = 0 Then Return i
                    depth -= 1
                End If
            Next
            Return sSql.Length
        End Function
    End Module
End Namespace
