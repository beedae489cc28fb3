Imports System.Data.SqlClient

Friend NotInheritable Class clsinventoryinventory

	''' <summary>
	''' Returns the rows of [inventory] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [inventory_id], [item_id], [location_id], [quantity], [max_stock_level], [min_stock_level], [reorder_qty], [record_status], [company_id], [primary_location], [lsgrid_only] FROM [inventory]"

			Dim parameter As SqlParameter

			For Each parameter In aspParams

				lstrFilters.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)

			Next

			If lstrFilters.Count > 0 Then

				strSQL &= " WHERE " & String.Join(" AND ", lstrFilters.ToArray)

			End If

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, scConnection)

					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)

						Dim dtData As New DataTable("inventory")

						daAdapter.Fill(dtData)

						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsinventoryinventory.GetDataTable: Error retrieving data from table ""inventory"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Changes only the columns named in aspParams of the [inventory] row with this inventory_id; the others keep
	''' the values read. A Value of Nothing is stored as NULL.
	''' </summary>
	Friend Shared Sub Update(ByVal intinventory_id As Integer, ByVal ParamArray aspParams() As SqlParameter)

		Dim dtb As DataTable
		Dim spParam As SqlParameter

		Try

			Dim strSQL As String = "SELECT [inventory_id], [item_id], [location_id], [quantity], [max_stock_level], [min_stock_level], [reorder_qty], [record_status], [company_id], [primary_location], [lsgrid_only] FROM [inventory] WHERE [inventory_id] = @inventory_id"

			Using cnn As New SqlConnection(gConnectionString)

				cnn.Open()

				Using cmd As New SqlCommand(strSQL, cnn)

					cmd.Parameters.AddWithValue("@inventory_id", intinventory_id)

					Using dad As New SqlDataAdapter(cmd)

						Using cmb As New SqlCommandBuilder(dad)

							dtb = New DataTable("inventory")
							dad.Fill(dtb)

							If dtb.Rows.Count > 0 Then

								For Each spParam In aspParams

									If spParam.Value Is Nothing Then
										dtb.Rows(0).Item(spParam.ParameterName.Trim(CType("@", Char))) = DBNull.Value
									Else
										dtb.Rows(0).Item(spParam.ParameterName.Trim(CType("@", Char))) = spParam.Value
									End If

								Next

								dad.Update(dtb)

							Else

								Throw New ApplicationException("Record not found in table ""inventory"".")

							End If

						End Using

					End Using

				End Using

				cnn.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsinventoryinventory.Update: Error updating record in table ""inventory"": " & ex.Message, ex)

		End Try

	End Sub

End Class
