' A stand-in for System.Data.OleDb.OleDbConnection, compiled in only off Windows: Mono has no OLE
' DB, and neither SQL Server, Jet/ACE nor Oracle runs here. It hands the work to SQLite through
' Mono.Data.Sqlite. The database file is the connection string's Initial Catalog where it has one,
' else its Data Source. It holds only the members that Form1 calls.

Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim b As New Common.DbConnectionStringBuilder
            b.ConnectionString = connectionString
            Dim file As Object = Nothing
            If Not b.TryGetValue("Initial Catalog", file) Then b.TryGetValue("Data Source", file)
            sqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = CStr(file), .FailIfMissing = True}.ConnectionString)
        End Sub

        Public Sub Open()
            sqlite.Open()
        End Sub

        Public Sub Close()
            sqlite.Close()
        End Sub

        ''' <summary>
        ''' Answers "Tables" (TABLE_NAME, TABLE_TYPE) and "Columns" of the table named third in
        ''' restrictionValues, with DATA_TYPE as an OleDbType code mapped from the declared type.
        ''' </summary>
        Public Function GetSchema(ByVal collectionName As String, ByVal restrictionValues As String()) As DataTable
            Dim t As New DataTable(collectionName)
            If collectionName = "Tables" Then
                t.Columns.Add("TABLE_NAME", GetType(String))
                t.Columns.Add("TABLE_TYPE", GetType(String))
                For Each r As Object() In Query("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite!_%' ESCAPE '!' ORDER BY name", Nothing)
                    t.Rows.Add(r(0), "TABLE")
                Next
            ElseIf collectionName = "Columns" Then
                t.Columns.Add("TABLE_NAME", GetType(String))
                t.Columns.Add("COLUMN_NAME", GetType(String))
                t.Columns.Add("ORDINAL_POSITION", GetType(Integer))
                t.Columns.Add("DATA_TYPE", GetType(Integer))
                t.Columns.Add("CHARACTER_MAXIMUM_LENGTH", GetType(Integer))
                t.Columns.Add("DESCRIPTION", GetType(String))
                For Each r As Object() In Query("SELECT cid, name, type FROM pragma_table_info(@table)", restrictionValues(2))
                    Dim type As String = UCase(r(2).ToString)
                    Dim length As Object = DBNull.Value
                    Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(type, "\((\d+)")
                    Dim code As OleDbType = OleDbType.VarWChar
                    If type.Contains("INT") Then
                        code = OleDbType.Integer
                    ElseIf type.Contains("CHAR") OrElse type.Contains("TEXT") OrElse type.Contains("CLOB") Then
                        If m.Success Then length = CInt(m.Groups(1).Value)
                    ElseIf type.Contains("DATE") OrElse type.Contains("TIME") Then
                        code = OleDbType.Date
                    ElseIf type.Contains("DEC") OrElse type.Contains("NUM") OrElse type.Contains("MONEY") Then
                        code = OleDbType.Decimal
                    ElseIf type.Contains("REAL") OrElse type.Contains("FLOA") OrElse type.Contains("DOUB") Then
                        code = OleDbType.Double
                    End If
                    t.Rows.Add(restrictionValues(2), r(1), r(0) + 1, code, length, DBNull.Value)
                Next
            Else
                Throw New ArgumentException(collectionName)
            End If
            Return t
        End Function

        ''' <summary>
        ''' The rows that sql gives, with @table standing for table.
        ''' </summary>
        Private Function Query(ByVal sql As String, ByVal table As String) As List(Of Object())
            Dim rows As New List(Of Object())
            Using cmd As New SqliteCommand(sql, sqlite)
                cmd.Parameters.AddWithValue("@table", table)
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        rows.Add(values)
                    Loop
                End Using
            End Using
            Return rows
        End Function
    End Class

End Namespace
