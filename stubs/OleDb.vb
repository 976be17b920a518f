' Stand-in for the Jet 4.0 OLE DB provider, which Mono does not have. It opens the file named by
' "Data Source" as a SQLite database through Mono.Data.Sqlite and keeps the given SQL working:
' bare numeric table names, and the numeric column list of an INSERT, are quoted, and "?"
' parameters are bound by position. As with Jet, a reader holds no lock on the file (its rows are
' read at once), several readers may be open on one connection, and reading a cell where there is
' no current row throws.

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim file As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly testo As String
        Private ReadOnly connessione As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            testo = commandText
            connessione = connection
        End Sub

        ' Jet takes table names that are bare numbers; SQLite needs them quoted.
        Private Function Comando() As SqliteCommand
            Dim sql As String = Regex.Replace(testo, "\b(FROM|INTO|UPDATE)\s+(\d+)\b", "$1 ""$2""", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "(INTO\s+""\d+""\s*)\(([\d\s,]+)\)", Function(m) m.Groups(1).Value & "(" & Regex.Replace(m.Groups(2).Value, "\d+", """$0""") & ")", RegexOptions.IgnoreCase)
            Dim cmd As New SqliteCommand(sql, connessione.Sqlite)
            For Each v As Object In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using cmd As SqliteCommand = Comando(), lettore As SqliteDataReader = cmd.ExecuteReader()
                Return New OleDbDataReader(lettore)
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = Comando()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Comando()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly nomi As New List(Of String)
        Private ReadOnly righe As New List(Of Object())
        Private corrente As Integer = -1

        Friend Sub New(ByVal lettore As SqliteDataReader)
            For i As Integer = 0 To lettore.FieldCount - 1
                nomi.Add(lettore.GetName(i))
            Next
            While lettore.Read()
                Dim riga(lettore.FieldCount - 1) As Object
                lettore.GetValues(riga)
                righe.Add(riga)
            End While
        End Sub

        Public Function Read() As Boolean
            corrente = Math.Min(corrente + 1, righe.Count)
            Return corrente < righe.Count
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                If corrente < 0 OrElse corrente >= righe.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return righe(corrente)(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim ordinal As Integer = nomi.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If ordinal < 0 Then Throw New IndexOutOfRangeException(name)
                Return Item(ordinal)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

End Namespace
