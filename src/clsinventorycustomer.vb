Imports System.Data.SqlClient

Friend NotInheritable Class clsinventorycustomer

	''' <summary>
	''' Returns the rows of [customer] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clsinventorycustomer.GetDataTable", "customer", FilterSQL("SELECT [customer_id], [customer_number], [name], [company_name], [email], [department], [allow_shorting], [date_added], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [update_user_id], [list_id] FROM [customer]", aspParams), aspParams)

	End Function

End Class
