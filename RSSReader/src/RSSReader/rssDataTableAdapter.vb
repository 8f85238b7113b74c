' Wraps one OleDb data adapter on rssData.mdb with hand-written insert, update and delete commands
' whose ? placeholders are bound to row columns by position. Fill loads the rssData table, and
' Update writes back the rows added, changed or deleted since. Changed and deleted rows are found
' by the ID they had when loaded. The commands share one connection, which the adapter opens and
' closes around each call.
Namespace rssReader.rssDataDataSetTableAdapters
    ' The table-adapter half of rssDataDataSet: reads and writes the rssData table of rssData.mdb.
    Public Class rssDataTableAdapter
        Inherits System.ComponentModel.Component

        Private ReadOnly _adapter As OleDb.OleDbDataAdapter
        Private _clearBeforeFill As Boolean = True

        Public Sub New()
            ' The relative Data Source resolves against the current folder at the time of Fill or
            ' Update, not at construction; nothing opens the connection here.
            Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=rssData.mdb")
            ' ID is read but never written by insert or update, so the loaded ID is what
            ' identifies a row afterwards.
            _adapter = New OleDb.OleDbDataAdapter("SELECT ID, URL, WebName, AddDate, TypeId FROM rssData", connection)
            _adapter.InsertCommand = New OleDb.OleDbCommand( _
                "INSERT INTO rssData(URL, WebName, AddDate, TypeId) VALUES(?, ?, ?, ?)", connection)
            AddColumns(_adapter.InsertCommand)
            _adapter.UpdateCommand = New OleDb.OleDbCommand( _
                "UPDATE rssData SET URL = ?, WebName = ?, AddDate = ?, TypeId = ? WHERE ID = ?", connection)
            ' The key goes last to match the WHERE ID = ? placeholder, which follows the four SET
            ' placeholders.
            AddColumns(_adapter.UpdateCommand, "ID")
            _adapter.DeleteCommand = New OleDb.OleDbCommand("DELETE FROM rssData WHERE ID = ?", connection)
            AddColumns(_adapter.DeleteCommand, "ID")
        End Sub

        ' Binds the four data columns in the order of the SQL above, then the original ID if asked.
        Private Shared Sub AddColumns(ByVal command As OleDb.OleDbCommand, Optional ByVal key As String = Nothing)
            ' Commands are told apart by their SQL text. A DELETE gets only the key, an insert
            ' called without a key gets four parameters, and an update gets five.
            If command.CommandText.StartsWith("DELETE") = False Then
                For Each column As String In New String() {"URL", "WebName", "AddDate", "TypeId"}
                    ' Every column, AddDate and TypeId included, is bound as wide text.
                    command.Parameters.Add(column, OleDb.OleDbType.VarWChar).SourceColumn = column
                Next
            End If
            If key IsNot Nothing Then
                Dim original As OleDb.OleDbParameter = command.Parameters.Add("Original_" & key, OleDb.OleDbType.Integer)
                original.SourceColumn = key
                ' Original is needed because a deleted row has no current version; for an edited
                ' row it still matches the stored record.
                original.SourceVersion = DataRowVersion.Original
            End If
        End Sub

        Public Property ClearBeforeFill() As Boolean
            Get
                Return _clearBeforeFill
            End Get
            Set(ByVal value As Boolean)
                _clearBeforeFill = value
            End Set
        End Property

        Public Overridable Function Fill(ByVal dataTable As rssDataDataSet.rssDataDataTable) As Integer
            If Me.ClearBeforeFill Then
                ' With ClearBeforeFill off, rows already in the table stay and the loaded rows are
                ' added to them.
                dataTable.Clear()
            End If
            ' Returns the number of rows loaded.
            Return _adapter.Fill(dataTable)
        End Function

        Public Overridable Function Update(ByVal dataTable As rssDataDataSet.rssDataDataTable) As Integer
            ' Returns the number of rows written; each written row is accepted, so a second Update
            ' with no edits in between writes nothing.
            Return _adapter.Update(dataTable)
        End Function
    End Class
End Namespace
