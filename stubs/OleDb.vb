' Stand-in for System.Data.OleDb over the Jet 4.0 provider (Jet is Windows only, and Mono's OleDb
' throws NotImplementedException from its constructors and finalizers). These classes are compiled
' into the program, so its System.Data.OleDb names resolve to them rather than to System.Data's.
' They hand the given SQL on to SQLite (Mono.Data.Sqlite) on the file that the connection string
' names as DATA SOURCE. A file that does not exist yet is created with the schema in
' Resources\<file name>.sql next to the program (Resources\db.sql for db.mdb).
' Only the members that the program calls.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Friend ReadOnly Connection As SqliteConnection
        Private ReadOnly FileName As String

        Public Sub New(ByVal connectionString As String)
            FileName = DataSourceOf(connectionString)
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = FileName
            Connection = New SqliteConnection(builder.ToString())
        End Sub

        ''' <summary>Opens the file; a new file first gets the program's schema.</summary>
        Public Sub Open()
            If File.Exists(FileName) Then
                Connection.Open()
                Exit Sub
            End If
            Dim schema As String = Path.Combine(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources"), _
                                                Path.GetFileNameWithoutExtension(FileName) & ".sql")
            ' Without its schema a new file would stay without tables, so it is not created.
            If Not File.Exists(schema) Then Throw New FileNotFoundException("Could not find file '" & FileName & "'.", FileName)
            Connection.Open()
            Using create As SqliteCommand = Connection.CreateCommand()
                create.CommandText = File.ReadAllText(schema)
                create.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        ''' <summary>
        ''' The DATA SOURCE value of a Jet connection string, with the program's backslashes turned
        ''' into this system's directory separator.
        ''' </summary>
        Private Shared Function DataSourceOf(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso String.Equals(pair(0).Trim(), "DATA SOURCE", StringComparison.OrdinalIgnoreCase) Then
                    Return pair(1).Trim().Replace("\"c, Path.DirectorySeparatorChar)
                End If
            Next
            Throw New ArgumentException("The connection string names no DATA SOURCE.")
        End Function

        ''' <summary>
        ''' Jet SQL as SQLite reads it. Jet's &amp; joins text and treats Null as empty text; SQLite's
        ''' || gives Null for a Null operand, so a column or name next to &amp; is wrapped in
        ''' IFNULL(…, ''). String literals and [bracketed names] are left as they are.
        ''' </summary>
        Friend Shared Function FromJet(ByVal sql As String) As String
            Dim tokens As New List(Of String)
            For Each m As Match In Regex.Matches(sql, "'(?:[^']|'')*'|\[[^\]]*\]|[A-Za-z_][\w.]*|\s+|.", RegexOptions.Singleline)
                tokens.Add(m.Value)
            Next
            For i As Integer = 0 To tokens.Count - 1
                If tokens(i) <> "&" Then Continue For
                tokens(i) = "||"
                WrapNull(tokens, i, -1)
                WrapNull(tokens, i, 1)
            Next
            Return String.Concat(tokens)
        End Function

        Private Shared Sub WrapNull(ByVal tokens As List(Of String), ByVal at As Integer, ByVal direction As Integer)
            Dim j As Integer = at + direction
            While j >= 0 AndAlso j < tokens.Count AndAlso tokens(j).Trim() = ""
                j += direction
            End While
            If j < 0 OrElse j >= tokens.Count Then Exit Sub
            If tokens(j).StartsWith("IFNULL(") Then Exit Sub
            If tokens(j).StartsWith("[") OrElse Regex.IsMatch(tokens(j), "^[A-Za-z_]") Then
                tokens(j) = "IFNULL(" & tokens(j) & ", '')"
            End If
        End Sub

    End Class

    Public Class OleDbCommand

        Private ReadOnly Command As SqliteCommand

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Command = New SqliteCommand(OleDbConnection.FromJet(cmdText), connection.Connection)
        End Sub

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader(behavior))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        ''' <summary>The values for the command's @Name placeholders (Parameters.AddWithValue).</summary>
        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return Command.Parameters
            End Get
        End Property

    End Class

    Public Class OleDbDataReader

        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return Reader.FieldCount
            End Get
        End Property

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return Reader.GetValue(ordinal)
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub

    End Class

    Public Class OleDbDataAdapter

        Private ReadOnly SelectText As String
        Private ReadOnly ConnectionString As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            SelectText = selectCommandText
            ConnectionString = selectConnectionString
        End Sub

        ''' <summary>Fills the rows into a table named "Table", opening and closing the file itself.</summary>
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim connection As New OleDbConnection(ConnectionString)
            connection.Open()
            Try
                Using adapter As New SqliteDataAdapter(OleDbConnection.FromJet(SelectText), connection.Connection)
                    Return adapter.Fill(dataSet)
                End Using
            Finally
                connection.Close()
            End Try
        End Function

    End Class

End Namespace
