Imports System.Data.SqlClient

Friend NotInheritable Class clscustomer

	''' <summary>
	''' Returns the rows of [customer] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clscustomer.GetDataTable", "customer", FilterSQL("SELECT [customer_id], [customer_number], [name], [company_name], [email], [department], [allow_shorting], [date_added], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [update_user_id], [list_id], [date_updated] FROM [customer]", aspParams), aspParams)

	End Function

	''' <summary>
	''' Returns the customer_id of the [customer] row with this customer_number, or 0 when there is none.
	''' </summary>
	Friend Shared Function GetID(ByVal strcustomer_number As String) As Integer

		Dim dtData As DataTable = FillTable("clscustomer.GetID", "customer", "SELECT [customer_id] FROM [customer] WHERE [customer_number] = @customer_number", New SqlParameter("@customer_number", strcustomer_number))

		Return If(dtData.Rows.Count > 0 AndAlso dtData.Rows(0)(0) IsNot DBNull.Value, CInt(dtData.Rows(0)(0)), 0)

	End Function

End Class
