' Stand-in for the Access engine's OLE DB provider (Microsoft.ACE.OLEDB.12.0), which Mono lacks.
' Only the members that the forms call: the SQL is handed on to SQLite (Mono.Data.Sqlite), and the
' file that Data Source names is opened as a SQLite database.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        Public Sub Open()
            Dim keys As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Sqlite = New SqliteConnection("Data Source=" & keys("Data Source").ToString)
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Sqlite As SqliteCommand

        Public Sub New(sql As String, connection As OleDbConnection)
            Sqlite = New SqliteCommand(sql, connection.Sqlite)
        End Sub

        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return Sqlite.Parameters
            End Get
        End Property

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Sqlite.ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Sqlite As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Sqlite = reader
        End Sub

        Public Function Read() As Boolean
            Return Sqlite.Read()
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Sqlite(name)
            End Get
        End Property
    End Class
End Namespace
