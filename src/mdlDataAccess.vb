Imports System.Data.SqlClient

''' <summary>
''' What the generated data classes share: reading a table and changing named columns of one row,
''' over gConnectionString. Failures are rethrown as ApplicationException naming the class member
''' and the table.
''' </summary>
Module mdlDataAccess

	''' <summary>
	''' Adds one filter per parameter to the SELECT: each parameter name, less its "@", names the
	''' column, joined with AND. No parameters, no WHERE clause.
	''' </summary>
	Friend Function FilterSQL(ByVal strSQL As String, ByVal aspParams() As SqlParameter) As String

		Dim lstrFilters As New List(Of String)

		For Each parameter As SqlParameter In aspParams

			lstrFilters.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)

		Next

		If lstrFilters.Count > 0 Then

			strSQL &= " WHERE " & String.Join(" AND ", lstrFilters.ToArray)

		End If

		Return strSQL

	End Function

	''' <summary>
	''' Runs the SELECT with the parameters and returns its rows, an empty table when none match.
	''' </summary>
	Friend Function FillTable(ByVal strMember As String, ByVal strTable As String, ByVal strSQL As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, scConnection)

					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)

						Dim dtData As New DataTable(strTable)

						daAdapter.Fill(dtData)

						Return dtData

					End Using

				End Using

			End Using

		Catch ex As Exception

			Throw New ApplicationException(strMember & ": Error retrieving data from table """ & strTable & """: " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Reads the row whose key column strKey is intID with strSelect, changes only the columns named
	''' in aspParams (a Value of Nothing is stored as NULL) and writes it back through a
	''' SqlCommandBuilder.
	''' </summary>
	Friend Sub UpdateColumns(ByVal strMember As String, ByVal strTable As String, ByVal strSelect As String, ByVal strKey As String, ByVal intID As Integer, ByVal aspParams() As SqlParameter)

		Try

			Using cnn As New SqlConnection(gConnectionString)

				cnn.Open()

				Using cmd As New SqlCommand(strSelect & " WHERE [" & strKey & "] = @" & strKey, cnn)

					cmd.Parameters.AddWithValue("@" & strKey, intID)

					Using dad As New SqlDataAdapter(cmd)

						Using cmb As New SqlCommandBuilder(dad)

							Dim dtb As New DataTable(strTable)
							dad.Fill(dtb)

							If dtb.Rows.Count = 0 Then Throw New ApplicationException("Record not found in table """ & strTable & """.")

							For Each spParam As SqlParameter In aspParams

								dtb.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = If(spParam.Value, DBNull.Value)

							Next

							dad.Update(dtb)

						End Using

					End Using

				End Using

			End Using

		Catch ex As Exception

			Throw New ApplicationException(strMember & ": Error updating record in table """ & strTable & """: " & ex.Message, ex)

		End Try

	End Sub

End Module
