Namespace Cylaza.Mediware.CAS.Core

    Public Class ClassDbFunctions

        ''' <summary>
        ''' Read from configuration on each access. If no connection string named CAS is configured,
        ''' the indexer gives Nothing and reading ConnectionString throws.
        ''' </summary>
        Friend Shared ReadOnly Property ConnectionString As String
            Get
                Return ConfigurationManager.ConnectionStrings("CAS").ConnectionString
            End Get
        End Property

        ''' <summary>
        ''' Errors are not thrown. On any failure errorText gets the message and the DataSet comes
        ''' back without the table, or with whatever Fill had loaded. errorText is left untouched on
        ''' success, so callers should clear it first.
        ''' </summary>
        Public Function DatasetFill(ByVal tableName As String, ByVal sql As String, ByRef errorText As String) As DataSet
            Dim ds As New DataSet
            Try
                Using con As New NpgsqlConnection(ConnectionString), adapter As New NpgsqlDataAdapter(sql, con)
                    ' Fill opens the closed connection itself and closes it again, so no Open is
                    ' needed here.
                    adapter.Fill(ds, tableName)
                End Using
            Catch ex As Exception
                errorText = ex.Message
            End Try
            Return ds
        End Function

        ' Runs sql with its values bound in order to @p0, @p1, ...
        Friend Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            ' Exceptions from the query are not caught here and reach the caller, unlike
            ' DatasetFill.
            Dim dt As New DataTable
            Using con As New NpgsqlConnection(ConnectionString), adapter As New NpgsqlDataAdapter(Command(sql, con, values))
                adapter.Fill(dt)
            End Using
            Return dt
        End Function

        Friend Shared Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using con As New NpgsqlConnection(ConnectionString)
                con.Open()
                ' ExecuteScalar gives the first column of the first row, or Nothing when the
                ' statement returns no row. That is why the callers add RETURNING when they need
                ' to know a row was touched.
                Return Command(sql, con, values).ExecuteScalar()
            End Using
        End Function

        Private Shared Function Command(ByVal sql As String, ByVal con As NpgsqlConnection, ByVal values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                ' Names are p0, p1, ... by position, matching @p0 and on in the SQL. A Nothing
                ' value is sent as DBNull, so it reaches SQL as NULL. Example: values {5, Nothing}
                ' bind p0 = 5 and p1 = NULL. An empty array binds nothing.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

    End Class

End Namespace
