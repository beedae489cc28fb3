Imports System.Data.SqlClient

Friend NotInheritable Class clscustomer

	''' <summary>
	''' Returns the rows of [customer] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [customer_id], [customer_number], [name], [company_name], [email], [department], [allow_shorting], [date_added], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [update_user_id], [list_id], [date_updated] FROM [customer]"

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

						Dim dtData As New DataTable("customer")

						daAdapter.Fill(dtData)

						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clscustomer.GetDataTable: Error retrieving data from table ""customer"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns the customer_id of the [customer] row with this customer_number, or 0 when there is none.
	''' </summary>
	Friend Shared Function GetID(ByVal strcustomer_number As String) As Integer

		Try

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand("SELECT [customer_id] FROM [customer] WHERE [customer_number] = @customer_number", scConnection)

					cmdSelect.Parameters.AddWithValue("@customer_number", strcustomer_number)

					Dim objID As Object = cmdSelect.ExecuteScalar()

					Return If(objID Is Nothing OrElse objID Is DBNull.Value, 0, CInt(objID))

				End Using

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clscustomer.GetID: Error retrieving data from table ""customer"": " & ex.Message, ex)

		End Try

	End Function

End Class
