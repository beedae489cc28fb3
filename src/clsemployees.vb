Imports System.Data.SqlClient

Friend NotInheritable Class clsemployees

	''' <summary>
	''' Returns the rows of [employees] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clsemployees.GetDataTable", "employees", FilterSQL("SELECT [employee_id], [employee_number], [last_name], [first_name], [title], [department_id], [manager_id], [email], [date_added], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [company_id], [record_status], [date_updated] FROM [employees]", aspParams), aspParams)

	End Function

	''' <summary>
	''' Returns the employee_id of the [employees] row with this employee_number, or 0 when there is none.
	''' </summary>
	Friend Shared Function GetID(ByVal stremployee_number As String) As Integer

		Dim dtData As DataTable = FillTable("clsemployees.GetID", "employees", "SELECT [employee_id] FROM [employees] WHERE [employee_number] = @employee_number", New SqlParameter("@employee_number", stremployee_number))

		Return If(dtData.Rows.Count > 0 AndAlso dtData.Rows(0)(0) IsNot DBNull.Value, CInt(dtData.Rows(0)(0)), 0)

	End Function

End Class
