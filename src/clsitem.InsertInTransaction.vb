' Adds one row to the item table inside a transaction the caller already holds, then returns the
' new row's identity value. Each argument is bound as a typed SqlClient parameter; Nothing in a
' reference or Nullable argument becomes DBNull, so the column is stored as NULL. The insert and
' the identity query run as two separate commands on the same connection and transaction, so the
' second one sees the first one's identity. Any failure, including a failure to read the identity
' back, reaches the caller as an ApplicationException that wraps the original exception.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsitem

	''' <summary>
	''' The caller owns scConnection and stTransaction: the connection must already be open and the
	''' transaction must belong to it. Nothing here opens, commits, rolls back or closes them, so
	''' the caller decides whether the new row is kept. Plain Integer and Short arguments cannot be
	''' Nothing, so their columns always get a value; passing 0 stores 0, not NULL. The return value
	''' is the identity read back after the insert.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal stritem_number As String, ByVal strdescription As String, ByVal intclass_id As Integer, ByVal intdefault_location_id As Integer, ByVal deccost As Nullable(Of Decimal), ByVal decavgcost As Nullable(Of Decimal), ByVal intmanufacturer_id As Integer, ByVal intcategory_id As Integer, ByVal strmodel As String, ByVal strunit_of_measure As String, ByVal decreorder_qty As Nullable(Of Decimal), ByVal stralt_item_number As String, ByVal strlinked_file As String, ByVal declist_price As Nullable(Of Decimal), ByVal decsale_price As Nullable(Of Decimal), ByVal intsupplier_id As Integer, ByVal strmanager As String, ByVal intcheckout_duration As Nullable(Of Integer), ByVal strwidth As String, ByVal strheight As String, ByVal strlength As String, ByVal strdimension_unit As String, ByVal strweight As String, ByVal strweight_unit As String, ByVal dtusrdefdate1 As Nullable(Of Date), ByVal dtusrdefdate2 As Nullable(Of Date), ByVal dtusrdefdate3 As Nullable(Of Date), ByVal dtusrdefdate4 As Nullable(Of Date), ByVal dtusrdefdate5 As Nullable(Of Date), ByVal decusrdefnumber1 As Nullable(Of Decimal), ByVal decusrdefnumber2 As Nullable(Of Decimal), ByVal decusrdefnumber3 As Nullable(Of Decimal), ByVal decusrdefnumber4 As Nullable(Of Decimal), ByVal decusrdefnumber5 As Nullable(Of Decimal), ByVal strusrdeftext1 As String, ByVal strusrdeftext2 As String, ByVal strusrdeftext3 As String, ByVal strusrdeftext4 As String, ByVal strusrdeftext5 As String, ByVal strusrdeftext6 As String, ByVal strusrdeftext7 As String, ByVal strusrdeftext8 As String, ByVal strusrdeftext9 As String, ByVal strusrdeftext10 As String, ByVal shtrecord_status As Short, ByVal intcompany_id As Nullable(Of Integer), ByVal dtdate_updated As Nullable(Of Date)) As Integer

		' Every step, both commands included, is inside this Try, so any exception along the way
		' ends in the single wrapping Throw at the bottom.
		Try

			' The column list and the VALUES list must stay in the same order and each must have
			' 47 entries. Each @name placeholder here needs a matching Parameters.Add below,
			' because SqlClient binds parameters by name, not by position. A placeholder with no
			' matching parameter makes the execute call fail.
			Dim strSQL As String = "INSERT INTO [item] ([item_number], [description], [class_id], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [model], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated]) VALUES (@item_number, @description, @class_id, @default_location_id, @cost, @avgcost, @manufacturer_id, @category_id, @model, @unit_of_measure, @reorder_qty, @alt_item_number, @linked_file, @list_price, @sale_price, @supplier_id, @manager, @checkout_duration, @width, @height, @length, @dimension_unit, @weight, @weight_unit, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @date_updated)"

			' The transaction is passed to the command because SqlClient rejects a command whose
			' connection has a pending local transaction that is not assigned to it. The Using
			' block disposes the command once the insert finishes.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Every optional argument follows this same pattern: Nothing is replaced with
				' DBNull.Value, and any other value is bound as it is. Both branches add the
				' parameter, so each placeholder gets exactly one parameter whichever branch runs.
				If stritem_number Is Nothing Then
					cmdToExecute.Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
				End If

				If strdescription Is Nothing Then
					cmdToExecute.Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
				End If

				' The Integer key columns class_id, default_location_id, manufacturer_id,
				' category_id and supplier_id have no Nothing check, because an Integer argument
				' always carries a number.
				cmdToExecute.Parameters.Add("@class_id", SqlDbType.Int).Value = intclass_id

				cmdToExecute.Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id

				' Money columns receive a Nullable(Of Decimal). When it has a value, the
				' assignment stores the boxed Decimal itself. For example, a cost of 12.50 is
				' bound as 12.50 and a cost of Nothing is bound as NULL.
				If deccost Is Nothing Then
					cmdToExecute.Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@cost", SqlDbType.Money).Value = deccost
				End If

				If decavgcost Is Nothing Then
					cmdToExecute.Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
				End If

				cmdToExecute.Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id

				cmdToExecute.Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id

				If strmodel Is Nothing Then
					cmdToExecute.Parameters.Add("@model", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@model", SqlDbType.VarChar).Value = strmodel
				End If

				If strunit_of_measure Is Nothing Then
					cmdToExecute.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
				End If

				' reorder_qty and the usrdefnumber values use SqlDbType.Decimal with no precision
				' or scale set here, so the parameter gets those facets from the value assigned to
				' it.
				If decreorder_qty Is Nothing Then
					cmdToExecute.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
				End If

				If stralt_item_number Is Nothing Then
					cmdToExecute.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
				End If

				If strlinked_file Is Nothing Then
					cmdToExecute.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
				End If

				If declist_price Is Nothing Then
					cmdToExecute.Parameters.Add("@list_price", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@list_price", SqlDbType.Money).Value = declist_price
				End If

				If decsale_price Is Nothing Then
					cmdToExecute.Parameters.Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@sale_price", SqlDbType.Money).Value = decsale_price
				End If

				cmdToExecute.Parameters.Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id

				If strmanager Is Nothing Then
					cmdToExecute.Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
				End If

				' checkout_duration is the only nullable Integer among the item fields. Unlike the
				' Integer key columns above, it can be stored as NULL.
				If intcheckout_duration Is Nothing Then
					cmdToExecute.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
				End If

				' Width, height, length and weight are taken as strings and bound as VarChar.
				' Their units are separate string fields, so no number parsing or unit conversion
				' happens here.
				If strwidth Is Nothing Then
					cmdToExecute.Parameters.Add("@width", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@width", SqlDbType.VarChar).Value = strwidth
				End If

				If strheight Is Nothing Then
					cmdToExecute.Parameters.Add("@height", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@height", SqlDbType.VarChar).Value = strheight
				End If

				If strlength Is Nothing Then
					cmdToExecute.Parameters.Add("@length", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@length", SqlDbType.VarChar).Value = strlength
				End If

				If strdimension_unit Is Nothing Then
					cmdToExecute.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
				End If

				If strweight Is Nothing Then
					cmdToExecute.Parameters.Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@weight", SqlDbType.VarChar).Value = strweight
				End If

				If strweight_unit Is Nothing Then
					cmdToExecute.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
				End If

				' The five user-defined dates are bound as DateTime. A Date value outside the
				' range the SQL DateTime type allows fails when the command executes, not here.
				If dtusrdefdate1 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
				End If

				If dtusrdefdate2 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
				End If

				If dtusrdefdate3 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
				End If

				If dtusrdefdate4 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
				End If

				If dtusrdefdate5 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
				End If

				If decusrdefnumber1 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
				End If

				If decusrdefnumber2 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
				End If

				If decusrdefnumber3 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
				End If

				If decusrdefnumber4 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
				End If

				If decusrdefnumber5 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
				End If

				' The ten user-defined text fields are all bound as VarChar with no size given.
				' Any limit on their length comes from the table itself.
				If strusrdeftext1 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
				End If

				If strusrdeftext2 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
				End If

				If strusrdeftext3 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
				End If

				If strusrdeftext4 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
				End If

				If strusrdeftext5 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
				End If

				If strusrdeftext6 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
				End If

				If strusrdeftext7 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
				End If

				If strusrdeftext8 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
				End If

				If strusrdeftext9 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
				End If

				If strusrdeftext10 Is Nothing Then
					cmdToExecute.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
				End If

				' record_status is a Short and is bound as SmallInt. It has no null branch, so a
				' value is always written.
				cmdToExecute.Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status

				' company_id is nullable, unlike the other Integer foreign-key-style arguments, so
				' an item can be inserted with no company.
				If intcompany_id Is Nothing Then
					cmdToExecute.Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
				End If

				' date_updated is taken from the caller and is not set to the current time here.
				' Passing Nothing stores NULL.
				If dtdate_updated Is Nothing Then
					cmdToExecute.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
				End If


				' The insert's row count is not checked. A constraint or type error raises a
				' SqlException, which the Catch below wraps.
				cmdToExecute.ExecuteNonQuery()

			End Using

			' @@Identity returns the last identity value generated in this session, in any scope.
			' It runs as a second command on the same connection and transaction, so it follows
			' right after the insert above.
			Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

				' ExecuteScalar returns the identity as a numeric value, and CInt converts it to
				' Integer. A NULL result, or a value above Integer.MaxValue, makes CInt throw, and
				' that exception is wrapped like any other failure.
				Insert = CInt(cmdToExecute.ExecuteScalar())

			End Using

		Catch ex As Exception
			' The wrapper message begins with the method name and table name, followed by the
			' original message. The original exception is kept as InnerException, so SqlException
			' details such as the error number are still there for callers.
			Throw New ApplicationException("clsitem.Insert: Error inserting record to table ""item"": " & ex.Message, ex)
		End Try

	End Function

End Class
