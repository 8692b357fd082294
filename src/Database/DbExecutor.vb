Imports MySql.Data.MySqlClient

''' <summary>
''' Runs SQL on the database server that a connection string names and hands back the rows.
''' </summary>
Public Class DbExecutor
    Implements IDisposable

    Public Enum DbTypeEnum
        Mysql
    End Enum

    Private ReadOnly _connection As MySqlConnection

    ''' <summary>
    ''' Mysql is the only database type, so every executor talks to a MySQL server.
    ''' </summary>
    Public Sub New(dbType As DbTypeEnum, connectionString As String)
        _connection = New MySqlConnection(connectionString)
    End Sub

    Public Sub Open()
        _connection.Open()
    End Sub

    ''' <summary>
    ''' Runs commandText as SQL when isText is True, else as the name of a stored procedure, and
    ''' returns the rows it selects.
    ''' </summary>
    Public Function ExecuteDataTable(commandText As String, isText As Boolean) As DataTable
        Using command As New MySqlCommand(commandText, _connection)
            command.CommandType = If(isText, CommandType.Text, CommandType.StoredProcedure)
            Dim table As New DataTable
            Using adapter As New MySqlDataAdapter(command)
                adapter.Fill(table)
            End Using
            Return table
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _connection.Dispose()
    End Sub
End Class
