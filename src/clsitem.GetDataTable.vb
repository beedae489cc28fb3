Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsitem

	''' <summary>
	''' Returns the rows of [item] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clsitem.GetDataTable", "item", FilterSQL("SELECT [item_id], [item_number], [description], [class_id], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [model], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [item]", aspParams), aspParams)

	End Function

End Class
