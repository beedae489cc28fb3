Imports System.Data.SqlClient

Friend NotInheritable Class clsusers

	''' <summary>
	''' Returns the user rows where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clsusers.GetDataTable", "users", FilterSQL("SELECT [user_id], [user_logon], [user_name], [record_status] FROM [users]", aspParams), aspParams)

	End Function

End Class
