Imports System.Data.SqlClient

''' <summary>
''' Seeds and reads the stand-in's asset and inventory databases for the tests, through the
''' connection strings the program loaded.
''' </summary>
Friend Module Db

    Friend Function Table(ByVal database As String, ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Using cn As New SqlConnection(If(database = "asset", gConnectionStringPelmeviaAsset, gConnectionStringPelmeviaInventory))
            Using cmd As New SqlCommand(sql, cn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                Dim dt As New DataTable
                Using adapter As New SqlDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
                Return dt
            End Using
        End Using
    End Function

    ''' <summary>Runs the statements and returns the first value of the last result, if any.</summary>
    Friend Function Exec(ByVal database As String, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim dt As DataTable = Table(database, sql, values)
        Return If(dt.Rows.Count > 0, dt.Rows(0)(0), Nothing)
    End Function

    ''' <summary>Empties every table of both databases.</summary>
    Friend Sub Clear()
        Exec("asset", "DELETE FROM asset; DELETE FROM item; DELETE FROM asset_transactions; DELETE FROM employees; DELETE FROM customer; DELETE FROM users")
        Exec("inventory", "DELETE FROM item; DELETE FROM customer; DELETE FROM inventory; DELETE FROM inventory_transactions")
    End Sub

End Module
