' Runs SQL on the program's SQL Server database.
Imports System.Data.SqlClient

Namespace Global.melralin.solutions.swdbhelper

    Public Class dbHelper

        ''' <summary>
        ''' The reader owns its connection: closing the reader closes the connection.
        ''' </summary>
        Public Shared Function ExecuteReader(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray parameters() As SqlParameter) As SqlDataReader
            Dim connection As New SqlConnection(connectionString)
            ' The connection is not in a Using block because the reader returned with
            ' CommandBehavior.CloseConnection keeps it open until the caller closes the reader; if
            ' opening or executing fails, the catch closes it and rethrows the original exception.
            Try
                Return NewCommand(connection, commandType, commandText, parameters).ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                connection.Close()
                Throw
            End Try
        End Function

        Public Shared Function ExecuteNonQuery(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray parameters() As SqlParameter) As Integer
            Using connection As New SqlConnection(connectionString)
                ' Each call opens its own connection, and the Using block closes it once the
                ' affected-row count has been returned or an exception has left.
                Return NewCommand(connection, commandType, commandText, parameters).ExecuteNonQuery()
            End Using
        End Function

        Private Shared Function NewCommand(ByVal connection As SqlConnection, ByVal commandType As CommandType, ByVal commandText As String, ByVal parameters() As SqlParameter) As SqlCommand
            ' Both public methods rely on this to open the connection they pass in, so they hand
            ' it over unopened.
            connection.Open()
            Dim command As New SqlCommand(commandText, connection)
            command.CommandType = commandType
            ' When the caller passes no parameters, the ParamArray arrives as an empty array and
            ' nothing is added.
            command.Parameters.AddRange(parameters)
            Return command
        End Function

    End Class

End Namespace
