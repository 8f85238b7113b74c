' Stand-in for System.Data.OleDb.OleDbConnection (Mono has no Jet/OLE DB): opens the file that Data Source names through System.Data.SQLite.
Imports System.Data.SQLite

Namespace System.Data.OleDb
    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _connectionString As String
        Friend ReadOnly Target As SQLiteConnection

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
            Dim given As New Common.DbConnectionStringBuilder()
            given.ConnectionString = connectionString
            ' Like Jet, a missing database file is an error rather than a new empty file.
            Dim builder As New SQLiteConnectionStringBuilder()
            builder.DataSource = CStr(given("Data Source"))
            builder.FailIfMissing = True
            Target = New SQLiteConnection(builder.ConnectionString)
        End Sub

        Public ReadOnly Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return Target.State
            End Get
        End Property

        Public Sub Open()
            Target.Open()
        End Sub

        Public Sub Close()
            Target.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Target.Dispose()
        End Sub
    End Class
End Namespace
