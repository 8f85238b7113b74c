' Stand-in for System.Data.OleDb.OleDbDataAdapter: Fill and Update hand on to a System.Data.SQLite data adapter.
Imports System.Data.SQLite

Namespace System.Data.OleDb
    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand
        Public InsertCommand As OleDbCommand
        Public UpdateCommand As OleDbCommand
        Public DeleteCommand As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using adapter As SQLiteDataAdapter = HandOn(), command As SQLiteCommand = adapter.SelectCommand
                Return adapter.Fill(dataSet, srcTable)
            End Using
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using adapter As SQLiteDataAdapter = HandOn(), command As SQLiteCommand = adapter.SelectCommand
                Return adapter.Fill(dataTable)
            End Using
        End Function

        ' Writes the table's added, changed and deleted rows with the insert, update and delete commands.
        Public Function Update(ByVal dataTable As DataTable) As Integer
            Using adapter As SQLiteDataAdapter = HandOn(), command As SQLiteCommand = adapter.SelectCommand
                Return adapter.Update(dataTable)
            End Using
        End Function

        Private Function HandOn() As SQLiteDataAdapter
            Dim adapter As New SQLiteDataAdapter(SelectCommand.ToSQLite())
            If InsertCommand IsNot Nothing Then adapter.InsertCommand = InsertCommand.ToSQLite()
            If UpdateCommand IsNot Nothing Then adapter.UpdateCommand = UpdateCommand.ToSQLite()
            If DeleteCommand IsNot Nothing Then adapter.DeleteCommand = DeleteCommand.ToSQLite()
            Return adapter
        End Function
    End Class
End Namespace
