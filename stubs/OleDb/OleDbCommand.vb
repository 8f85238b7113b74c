' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter(Collection) and OleDbType: runs the command through System.Data.SQLite.
Imports System.Data.SQLite

Namespace System.Data.OleDb
    Public Enum OleDbType
        Empty = 0
        [Integer] = 3
        [Date] = 7
        VarWChar = 202
    End Enum

    Public Class OleDbParameter
        Public ParameterName As String
        Public OleDbType As OleDbType
        Public Value As Object
        Public SourceColumn As String
        Public SourceVersion As DataRowVersion = DataRowVersion.Current

        ' OLE DB binds "?" markers by position and ignores the name, so the SQLite parameter stays unnamed.
        Friend Function ToSQLite() As SQLiteParameter
            Dim parameter As New SQLiteParameter()
            parameter.Value = Value
            parameter.SourceColumn = SourceColumn
            parameter.SourceVersion = SourceVersion
            ' Only Date changes the SQLite parameter type; VarWChar and Integer are ignored, and
            ' the value keeps its own type, whereas a real OleDbParameter converts the value to
            ' its declared OleDbType.
            If OleDbType = OleDbType.Date Then parameter.DbType = DbType.DateTime
            Return parameter
        End Function
    End Class

    Public Class OleDbParameterCollection
        Inherits ObjectModel.Collection(Of OleDbParameter)

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Dim parameter As New OleDbParameter()
            parameter.ParameterName = parameterName
            parameter.OleDbType = oleDbType
            MyBase.Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim parameter As OleDbParameter = Add(parameterName, OleDbType.Empty)
            parameter.Value = value
            Return parameter
        End Function
    End Class

    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection()

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using command As SQLiteCommand = ToSQLite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Friend Function ToSQLite() As SQLiteCommand
            Dim command As New SQLiteCommand(CommandText, Connection.Target)
            For Each parameter As OleDbParameter In Parameters
                command.Parameters.Add(parameter.ToSQLite())
            Next
            Return command
        End Function
    End Class
End Namespace
