Imports System.Data.SqlClient

Friend NotInheritable Class clsinventoryinventory

	''' <summary>
	''' Returns the rows of [inventory] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Return FillTable("clsinventoryinventory.GetDataTable", "inventory", FilterSQL("SELECT [inventory_id], [item_id], [location_id], [quantity], [max_stock_level], [min_stock_level], [reorder_qty], [record_status], [company_id], [primary_location], [lsgrid_only] FROM [inventory]", aspParams), aspParams)

	End Function

	''' <summary>
	''' Changes only the columns named in aspParams of the [inventory] row with this inventory_id; the others keep
	''' the values read. A Value of Nothing is stored as NULL.
	''' </summary>
	Friend Shared Sub Update(ByVal intinventory_id As Integer, ByVal ParamArray aspParams() As SqlParameter)

		UpdateColumns("clsinventoryinventory.Update", "inventory", "SELECT [inventory_id], [item_id], [location_id], [quantity], [max_stock_level], [min_stock_level], [reorder_qty], [record_status], [company_id], [primary_location], [lsgrid_only] FROM [inventory]", "inventory_id", intinventory_id, aspParams)

	End Sub

End Class
