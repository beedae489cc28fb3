Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsinventoryitem

	''' <summary>
	''' Returns the rows of [item] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [item_id], [item_number], [description], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], [track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type] FROM [item]"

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

						Dim dtData As New DataTable("item")

						daAdapter.Fill(dtData)

						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsinventoryitem.GetDataTable: Error retrieving data from table ""item"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Changes only the columns named in aspParams of the [item] row with this item_id; the others keep
	''' the values read. A Value of Nothing is stored as NULL.
	''' </summary>
	Friend Shared Sub Update(ByVal intitem_id As Integer, ByVal ParamArray aspParams() As SqlParameter)

		Dim dtb As DataTable
		Dim spParam As SqlParameter

		Try

			Dim strSQL As String = "SELECT [item_id], [item_number], [description], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], [track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type] FROM [item] WHERE [item_id] = @item_id"

			Using cnn As New SqlConnection(gConnectionString)

				cnn.Open()

				Using cmd As New SqlCommand(strSQL, cnn)

					cmd.Parameters.AddWithValue("@item_id", intitem_id)

					Using dad As New SqlDataAdapter(cmd)

						Using cmb As New SqlCommandBuilder(dad)

							dtb = New DataTable("item")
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

								Throw New ApplicationException("Record not found in table ""item"".")

							End If

						End Using

					End Using

				End Using

				cnn.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsinventoryitem.Update: Error updating record in table ""item"": " & ex.Message, ex)

		End Try

	End Sub

End Class
