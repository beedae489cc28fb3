Imports System.Data.SqlClient

Friend NotInheritable Class clsusers

	''' <summary>
	''' Returns the user rows where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [user_id], [user_logon], [user_name], [record_status] FROM [users]"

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

						Dim dtData As New DataTable("users")

						daAdapter.Fill(dtData)

						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsusers.GetDataTable: Error retrieving data from table ""users"": " & ex.Message, ex)

		End Try

	End Function

End Class
