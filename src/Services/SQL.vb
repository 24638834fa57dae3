Imports System.Data.SqlClient
Imports GalmelioMais.Core.Shared

Namespace Services

    ''' <summary>Runs statements on SQL Server.</summary>
    Public Class SQL

        Public Shared ReadOnly Property EmptyParam As SqlParameter()
            Get
                Return New SqlParameter() {}
            End Get
        End Property

        ''' <summary>The rows that the query gives on the connection string.</summary>
        Public Shared Function Q(connection As String, sqlText As String, ParamArray params As SqlParameter()) As DataTable
            ' Fill opens and closes the connection itself, and Using disposes the connection,
            ' command and adapter even when the query throws.
            Using cnn As New SqlConnection(connection), cmd As New SqlCommand(sqlText, cnn), da As New SqlDataAdapter(cmd)
                cmd.Parameters.AddRange(params)
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End Using
        End Function

        ''' <summary>Executes the statement on the database bd of the saved applications.</summary>
        Public Shared Function X(bd As BdItem, sqlText As String, params As SqlParameter()) As Integer
            ' The connection string comes from indexing the map that
            ' MSSQL.ConnectionString.GetToBdItem() returns, so that map must hold bd.
            Return X(MSSQL.ConnectionString.GetToBdItem()(bd), sqlText, params)
        End Function

        Public Shared Function X(connection As String, sqlText As String, params As SqlParameter()) As Integer
            Using cnn As New SqlConnection(connection), cmd As New SqlCommand(sqlText, cnn)
                ' A CommandTimeout of 0 lets the statement run without any time limit.
                cmd.CommandTimeout = 0
                cmd.Parameters.AddRange(params)
                cnn.Open()
                ' The result is the affected-row count that ExecuteNonQuery reports for the
                ' statement.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

    End Class

End Namespace
