' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which Mono lacks. It holds only
' the members ClsMDBConn and Module1 call and hands their SQL on as it is, with its ? parameters in
' order, to SQLite (Mono.Data.Sqlite) on the file that the connection string's Data Source names.
' A missing file is created from the SQL script of the same name beside it (database1.sql).

Public Class OleDbConnection
    Implements IDisposable

    Public Property ConnectionString As String
    Friend Connection As SqliteConnection

    Public Sub Open()
        Dim dataFile As String = DataSource()
        Dim create As Boolean = Not File.Exists(dataFile)
        Connection = New SqliteConnection("Data Source=" & dataFile)
        Connection.Open()
        If create Then
            Using command As New SqliteCommand(File.ReadAllText(Path.ChangeExtension(dataFile, ".sql")), Connection)
                command.ExecuteNonQuery()
            End Using
        End If
    End Sub

    Private Function DataSource() As String
        For Each part As String In ConnectionString.Split(";"c)
            Dim pair() As String = part.Split(New Char() {"="c}, 2)
            If pair.Length = 2 AndAlso pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                Return pair(1).Trim().Replace("\"c, Path.DirectorySeparatorChar)
            End If
        Next
        Throw New ArgumentException("The connection string names no Data Source.")
    End Function

    Public Sub Close()
        If Connection IsNot Nothing Then Connection.Dispose()
        Connection = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class

Public Class OleDbParameterCollection
    Friend ReadOnly Values As New List(Of Object)

    Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
        Values.Add(value)
    End Sub
End Class

Public Class OleDbCommand
    Public Property CommandText As String
    Public Property Connection As OleDbConnection
    Public ReadOnly Property Parameters As New OleDbParameterCollection

    Public Function ExecuteNonQuery() As Integer
        Using command As New SqliteCommand(CommandText, Connection.Connection)
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return command.ExecuteNonQuery()
        End Using
    End Function
End Class

Public Class OleDbDataAdapter
    Implements IDisposable

    Private ReadOnly selectCommand As String
    Private ReadOnly source As OleDbConnection

    Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
        selectCommand = selectCommandText
        source = selectConnection
    End Sub

    Public Function Fill(ByVal dataSet As DataSet) As Integer
        Using adapter As New SqliteDataAdapter(New SqliteCommand(selectCommand, source.Connection))
            Return adapter.Fill(dataSet)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
