''' <summary>
''' Compares customer records loaded under the inventory connection string with customer and
''' employee records loaded under the asset connection string. Generate fills gridCustomer with
''' inventory customers whose number matches neither an asset employee number nor an asset customer
''' number. Merge bulk-inserts into each side's dbo.customer the customers, matched by customer
''' number, that only the other side holds. Both handlers switch the shared gConnectionString around
''' their table loads and reset it to the inventory string in Finally. Both report success or the
''' exception message through ShowMsgBox.
''' </summary>
Public Class frmCustomerReport

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmCustomerReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Rebuilds the grid on every click, adding cells in the order id, number, name.
    ''' </summary>
    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        Try
            gridCustomer.Rows.Clear()

            ' Each GetDataTable call comes after an assignment to gConnectionString, so moving a
            ' call past an assignment changes which string is current when it runs.
            gConnectionString = gConnectionStringPelmeviaInventory
            Dim _tableInventoryCustomer As New DataTable
            Dim _tableAssetEmployees As New DataTable
            Dim _tableAssetCustomer As New DataTable

            _tableInventoryCustomer = clsinventorycustomer.GetDataTable

            gConnectionString = gConnectionStringPelmeviaAsset
            _tableAssetEmployees = clsemployees.GetDataTable
            _tableAssetCustomer = clscustomer.GetDataTable

            For Each inventoryRow As DataRow In _tableInventoryCustomer.Rows
                ' Concatenating with "" turns a DBNull value into an empty string, so blank
                ' customer numbers are skipped by the next check rather than matched.
                Dim _customerNumber As String = inventoryRow("customer_number") & ""

                If _customerNumber = String.Empty Then
                    Continue For
                End If
                gConnectionString = gConnectionStringPelmeviaAsset

                ' Quotes are doubled for the Select filter syntax, so a number such as AB'12
                ' becomes the literal 'AB''12' instead of breaking the expression.
                Dim _selectAssetEmployees As DataRow() = _tableAssetEmployees.Select("employee_number ='" & _customerNumber.Replace("'", "''") & "'")
                Dim _selectAssetCustomer As DataRow() = _tableAssetCustomer.Select("customer_number ='" & _customerNumber.Replace("'", "''") & "'")

                If _selectAssetEmployees.Count = 0 And _selectAssetCustomer.Count = 0 Then
                    Dim row As String() = New String() {inventoryRow("customer_id") & "", _customerNumber, inventoryRow("name") & ""}

                    gridCustomer.Rows.Add(row)
                End If
            Next

            ShowMsgBox("Done!")
        Catch ex As Exception
            ShowMsgBox(ex.Message)
        Finally
            ' Runs on success and failure, so the shared string is left on the inventory
            ' connection afterwards.
            gConnectionString = gConnectionStringPelmeviaInventory
        End Try
    End Sub

    Private Sub btnMerge_Click(sender As Object, e As EventArgs) Handles btnMerge.Click

        Try
            gConnectionString = gConnectionStringPelmeviaInventory

            Dim _tableInventoryCustomer As New DataTable

            _tableInventoryCustomer = clsinventorycustomer.GetDataTable

            gConnectionString = gConnectionStringPelmeviaAsset
            Dim _tableAssetCustomer As New DataTable
            _tableAssetCustomer = clscustomer.GetDataTable


            Using connection As New SqlClient.SqlConnection(gConnectionStringPelmeviaAsset)
                connection.Open()
                Using sqlBulkCopy As New SqlClient.SqlBulkCopy(connection)
                    sqlBulkCopy.DestinationTableName = "dbo.customer"
                    Try
                        ' Clone copies only the asset table's schema, and ImportRow fills matching
                        ' columns by name from the inventory row. With no column mappings,
                        ' SqlBulkCopy writes those columns by position.
                        Dim _table As DataTable = _tableAssetCustomer.Clone
                        For Each inventoryRow As DataRow In _tableInventoryCustomer.Rows
                            Dim _customerNumber As String = inventoryRow("customer_number") & ""

                            If _customerNumber = String.Empty Then
                                Continue For
                            End If
                            Dim _selectAssetCustomer As DataRow() = _tableAssetCustomer.Select("customer_number ='" & _customerNumber.Replace("'", "''") & "'")

                            ' Unlike Generate, this check looks only at asset customer numbers,
                            ' not employee numbers.
                            If _selectAssetCustomer.Count = 0 Then
                                _table.ImportRow(inventoryRow)
                            End If

                        Next

                        sqlBulkCopy.WriteToServer(_table)

                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            End Using

            ' Works from the snapshots taken at the start. Customers written to the asset table
            ' above are not in _tableAssetCustomer, so they are not copied back.
            Using connection As New SqlClient.SqlConnection(gConnectionStringPelmeviaInventory)
                connection.Open()
                Using sqlBulkCopy As New SqlClient.SqlBulkCopy(connection)
                    sqlBulkCopy.DestinationTableName = "dbo.customer"
                    Try
                        Dim _table As DataTable = _tableInventoryCustomer.Clone
                        For Each assetRow As DataRow In _tableAssetCustomer.Rows
                            Dim _customerNumber As String = assetRow("customer_number") & ""

                            If _customerNumber = String.Empty Then
                                Continue For
                            End If
                            Dim _selectInventoryCustomer As DataRow() = _tableInventoryCustomer.Select("customer_number ='" & _customerNumber.Replace("'", "''") & "'")

                            If _selectInventoryCustomer.Count = 0 Then
                                _table.ImportRow(assetRow)
                            End If

                        Next

                        sqlBulkCopy.WriteToServer(_table)

                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            End Using


            ShowMsgBox("Done!")
        Catch ex As Exception
            ' Exceptions from either pass end up here. The two bulk copies share no transaction,
            ' so if the second pass fails, rows from the first stay written.
            ShowMsgBox(ex.Message)
        Finally
            gConnectionString = gConnectionStringPelmeviaInventory
        End Try

    End Sub

End Class
