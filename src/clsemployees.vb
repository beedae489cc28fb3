Imports System.Data.SqlClient

Friend NotInheritable Class clsemployees

	''' <summary>
	''' Returns the rows of [employees] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [employee_id], [employee_number], [last_name], [first_name], [title], [department_id], [manager_id], [email], [date_added], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [company_id], [record_status], [date_updated] FROM [employees]"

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

						Dim dtData As New DataTable("employees")

						daAdapter.Fill(dtData)

						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsemployees.GetDataTable: Error retrieving data from table ""employees"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns the employee_id of the [employees] row with this employee_number, or 0 when there is none.
	''' </summary>
	Friend Shared Function GetID(ByVal stremployee_number As String) As Integer

		Try

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand("SELECT [employee_id] FROM [employees] WHERE [employee_number] = @employee_number", scConnection)

					cmdSelect.Parameters.AddWithValue("@employee_number", stremployee_number)

					Dim objID As Object = cmdSelect.ExecuteScalar()

					Return If(objID Is Nothing OrElse objID Is DBNull.Value, 0, CInt(objID))

				End Using

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsemployees.GetID: Error retrieving data from table ""employees"": " & ex.Message, ex)

		End Try

	End Function

End Class
