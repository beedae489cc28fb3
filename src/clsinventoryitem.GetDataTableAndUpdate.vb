Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsinventoryitem

	''' <summary>
	''' Returns the rows of [item] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clsinventoryitem.GetDataTable", "item", FilterSQL("SELECT [item_id], [item_number], [description], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], [track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type] FROM [item]", aspParams), aspParams)

	End Function

	''' <summary>
	''' Changes only the columns named in aspParams of the [item] row with this item_id; the others keep
	''' the values read. A Value of Nothing is stored as NULL.
	''' </summary>
	Friend Shared Sub Update(ByVal intitem_id As Integer, ByVal ParamArray aspParams() As SqlParameter)

		UpdateColumns("clsinventoryitem.Update", "item", "SELECT [item_id], [item_number], [description], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], [track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type] FROM [item]", "item_id", intitem_id, aspParams)

	End Sub

End Class
