Imports System.Data.SqlClient

Friend NotInheritable Class clsinventoryinventory_transactions

	''' <summary>
	''' Inserts one [inventory_transactions] row; arguments left as Nothing are stored as NULL.
	''' </summary>
	''' <returns>The transaction_id of the new row.</returns>
	Friend Shared Function Insert(
	 ByVal intitem_id As Nullable(Of Integer),
	 ByVal intlocation_id As Nullable(Of Integer),
	 ByVal intuser_id As Nullable(Of Integer),
	 ByVal intline_item_id As Nullable(Of Integer),
	 ByVal intinventory_id As Nullable(Of Integer),
	 ByVal inttrans_type As Nullable(Of Integer),
	 ByVal intaction_type As Nullable(Of Integer),
	 ByVal dtentry_date As Nullable(Of Date),
	 ByVal dttrans_date As Nullable(Of Date),
	 ByVal dtdate_acquired As Nullable(Of Date),
	 ByVal stradjust_type As String,
	 ByVal decquantity As Nullable(Of Decimal),
	 ByVal deccurrent_qty As Nullable(Of Decimal),
	 ByVal decremaining_qty As Nullable(Of Decimal),
	 ByVal deccost As Nullable(Of Decimal),
	 ByVal intother_id As Nullable(Of Integer),
	 ByVal intcustomer_id As Nullable(Of Integer),
	 ByVal intsupplier_id As Nullable(Of Integer),
	 ByVal strserial_number As String,
	 ByVal strdate_code As String,
	 ByVal strpo As String,
	 ByVal strlot As String,
	 ByVal strpallet As String,
	 ByVal intpo_id As Nullable(Of Integer),
	 ByVal intinvoice_id As Nullable(Of Integer),
	 ByVal intadjust_reason_id As Nullable(Of Integer),
	 ByVal intprint_label_no As Nullable(Of Integer),
	 ByVal stradjust_trans_code As String,
	 ByVal shtrecord_status As Nullable(Of Short),
	 ByVal strrecord_source As String,
	 ByVal intcompany_id As Nullable(Of Integer),
	 ByVal stris_receive_or_ship As String,
	 ByVal strreceipt_no As String,
	 ByVal intother_transaction_id As Nullable(Of Integer)) As Integer

		' Lists 34 columns. transaction_id is not among them, and the batch's SELECT @@IDENTITY
		' returns the value the database generates for it. The placeholders in VALUES follow the
		' order of the Insert arguments, and each placeholder name matches a parameter added
		' below, which is what routes each value to its column.
		Dim strSQL As String = "INSERT INTO [inventory_transactions] ([item_id], [location_id], [user_id], [line_item_id], [inventory_id], [trans_type], [action_type], [entry_date], [trans_date], [date_acquired], [adjust_type], [quantity], [current_qty], [remaining_qty], [cost], [other_id], [customer_id], [supplier_id], [serial_number], [date_code], [po], [lot], [pallet], [po_id], [invoice_id], [adjust_reason_id], [print_label_no], [adjust_trans_code], [record_status], [record_source], [company_id], [is_receive_or_ship], [receipt_no], [other_transaction_id]) " &
			"VALUES (@item_id, @location_id, @user_id, @line_item_id, @inventory_id, @trans_type, @action_type, @entry_date, @trans_date, @date_acquired, @adjust_type, @quantity, @current_qty, @remaining_qty, @cost, @other_id, @customer_id, @supplier_id, @serial_number, @date_code, @po, @lot, @pallet, @po_id, @invoice_id, @adjust_reason_id, @print_label_no, @adjust_trans_code, @record_status, @record_source, @company_id, @is_receive_or_ship, @receipt_no, @other_transaction_id); SELECT @@IDENTITY"

		Try

			Using cn As New SqlConnection(gConnectionString)

				cn.Open()

				Using cmd As New SqlCommand(strSQL, cn)

					' Each argument is boxed by CObj. A Nullable with no value, or a String that
					' is Nothing, becomes Nothing and is replaced by DBNull.Value, giving NULL.
					' Otherwise AddWithValue infers the SQL type from the boxed value, so
					' intitem_id = 12 binds an int 12.
					cmd.Parameters.AddWithValue("@item_id", If(CObj(intitem_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@location_id", If(CObj(intlocation_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@user_id", If(CObj(intuser_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@line_item_id", If(CObj(intline_item_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@inventory_id", If(CObj(intinventory_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@trans_type", If(CObj(inttrans_type), DBNull.Value))
					cmd.Parameters.AddWithValue("@action_type", If(CObj(intaction_type), DBNull.Value))
					cmd.Parameters.AddWithValue("@entry_date", If(CObj(dtentry_date), DBNull.Value))
					cmd.Parameters.AddWithValue("@trans_date", If(CObj(dttrans_date), DBNull.Value))
					cmd.Parameters.AddWithValue("@date_acquired", If(CObj(dtdate_acquired), DBNull.Value))
					cmd.Parameters.AddWithValue("@adjust_type", If(CObj(stradjust_type), DBNull.Value))
					' The three quantity arguments and cost are bound as SQL decimal values,
					' taking precision and scale from the value passed. For instance, decquantity
					' = 2.5 binds 2.5, while Nothing stores NULL.
					cmd.Parameters.AddWithValue("@quantity", If(CObj(decquantity), DBNull.Value))
					cmd.Parameters.AddWithValue("@current_qty", If(CObj(deccurrent_qty), DBNull.Value))
					cmd.Parameters.AddWithValue("@remaining_qty", If(CObj(decremaining_qty), DBNull.Value))
					cmd.Parameters.AddWithValue("@cost", If(CObj(deccost), DBNull.Value))
					cmd.Parameters.AddWithValue("@other_id", If(CObj(intother_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@customer_id", If(CObj(intcustomer_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@supplier_id", If(CObj(intsupplier_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@serial_number", If(CObj(strserial_number), DBNull.Value))
					cmd.Parameters.AddWithValue("@date_code", If(CObj(strdate_code), DBNull.Value))
					cmd.Parameters.AddWithValue("@po", If(CObj(strpo), DBNull.Value))
					cmd.Parameters.AddWithValue("@lot", If(CObj(strlot), DBNull.Value))
					cmd.Parameters.AddWithValue("@pallet", If(CObj(strpallet), DBNull.Value))
					cmd.Parameters.AddWithValue("@po_id", If(CObj(intpo_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@invoice_id", If(CObj(intinvoice_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@adjust_reason_id", If(CObj(intadjust_reason_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@print_label_no", If(CObj(intprint_label_no), DBNull.Value))
					cmd.Parameters.AddWithValue("@adjust_trans_code", If(CObj(stradjust_trans_code), DBNull.Value))
					' A Short is inferred as SQL smallint, the same type the asset transaction
					' insert uses for its record_status.
					cmd.Parameters.AddWithValue("@record_status", If(CObj(shtrecord_status), DBNull.Value))
					cmd.Parameters.AddWithValue("@record_source", If(CObj(strrecord_source), DBNull.Value))
					cmd.Parameters.AddWithValue("@company_id", If(CObj(intcompany_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@is_receive_or_ship", If(CObj(stris_receive_or_ship), DBNull.Value))
					cmd.Parameters.AddWithValue("@receipt_no", If(CObj(strreceipt_no), DBNull.Value))
					cmd.Parameters.AddWithValue("@other_transaction_id", If(CObj(intother_transaction_id), DBNull.Value))

					' ExecuteScalar reads the value of SELECT @@IDENTITY, a numeric that arrives
					' as a Decimal, and CInt turns it into the Integer returned. A value above
					' 2147483647 throws OverflowException, which the Catch below wraps. The Using
					' blocks dispose the command and connection once the value is computed.
					Return CInt(cmd.ExecuteScalar())

				End Using

			End Using

		Catch ex As Exception

			' The message joins the method name, the table name and the original message, and ex
			' stays as InnerException. Callers therefore see one exception type whether opening
			' the connection, binding, executing or converting failed.
			Throw New ApplicationException("clsinventoryinventory_transactions.Insert: Error inserting record into table ""inventory_transactions"": " & ex.Message, ex)

		End Try

	End Function

End Class
