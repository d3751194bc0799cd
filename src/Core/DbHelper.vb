Imports System.Configuration
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Runs one command on the portal database named by the CAS connection string. The values are
    ''' passed as the parameters @p0, @p1 and so on.
    ''' </summary>
    Public Class DbHelper
        ''' <summary>
        ''' Appends any criteria WHERE clause to the end of the SQL, so a query that takes criteria
        ''' must not already contain a WHERE or an ORDER BY.
        ''' </summary>
        Public Shared Function GetDataTable(ByVal sql As String, ByVal criteria As Criteria, ByVal ParamArray values() As Object) As DataTable
            Using connection As New MySqlConnection(ConnectionString), command As New MySqlCommand(sql, connection)
                AddValues(command, values)
                ' Runs after AddValues. The criteria's own parameters are named @criteria0,
                ' @criteria1 and so on, so they never collide with @p0, @p1.
                If criteria IsNot Nothing Then command.CommandText &= criteria.ToWhereClause(command)
                Dim table As New DataTable
                Using adapter As New MySqlDataAdapter(command)
                    ' The connection is never opened here: Fill opens a closed connection itself
                    ' and closes it again when it is done.
                    adapter.Fill(table)
                End Using
                Return table
            End Using
        End Function

        Public Shared Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using connection As New MySqlConnection(ConnectionString), command As New MySqlCommand(sql, connection)
                AddValues(command, values)
                connection.Open()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Private Shared ReadOnly Property ConnectionString As String
            Get
                ' Read on every call; if the CAS entry is missing from the configuration, this
                ' line throws a NullReferenceException.
                Return ConfigurationManager.ConnectionStrings("CAS").ConnectionString
            End Get
        End Property

        Private Shared Sub AddValues(ByVal command As MySqlCommand, ByVal values() As Object)
            For i As Integer = 0 To values.Length - 1
                ' Binds values by position. For example, ExecuteNonQuery(sql, 101, 501) binds @p0
                ' = 101 and @p1 = 501.
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
        End Sub
    End Class
End Namespace
