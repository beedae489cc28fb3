Imports System.Data.SqlClient

''' <summary>
''' Reads and writes rows of the [asset_transactions] table, opening a new SqlConnection from
''' gConnectionString on each call and sharing no other state. GetDataTable hands its SQL to the
''' shared helpers FilterSQL and FillTable, and Update hands its SQL to UpdateColumns. The three
''' lookup queries also go through FillTable, while Insert and ChangeAssetTransactionStatus build
''' and run their own commands. A record_status of 1 marks a row as open.
''' ChangeAssetTransactionStatus sets an asset's open rows of one type to 0, which removes them from
''' what GetItemsOutList and GetItemsOutListForCustomer return afterwards, whereas GetRecordDetail
''' does not test record_status.
''' </summary>
Friend NotInheritable Class clsasset_transactions

	''' <summary>
	''' Returns the rows of [asset_transactions] where every named column equals its parameter's value, or every row
	''' when no parameters are given. Returns an empty table when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		' The base SELECT names 23 columns. aspParams is passed twice as the same array: first to
		' FilterSQL along with that text, then to FillTable along with the SQL that FilterSQL
		' returns.
		Return FillTable("clsasset_transactions.GetDataTable", "asset_transactions", FilterSQL("SELECT [transaction_id], [trans_type], [asset_id], [location_id], [other_location_id], [user_id], [department_id], [reason_id], [action_type], [entry_date], [trans_date], [date_acquired], [maint_date], [maint_complete], [condition_id], [cost], [customer_id], [employee_id], [supplier_id], [serial_number], [record_status], [record_source], [company_id] FROM [asset_transactions]", aspParams), aspParams)

	End Function

	''' <summary>
	''' Changes only the columns named in aspParams of the [asset_transactions] row with this transaction_id; the others keep
	''' the values read. A Value of Nothing is stored as NULL.
	''' </summary>
	Friend Shared Sub Update(ByVal inttransaction_id As Integer, ByVal ParamArray aspParams() As SqlParameter)

		' Passes the same 23-column SELECT text as GetDataTable, with "transaction_id" as the key
		' column and inttransaction_id as its value. The two SELECT strings are separate literals,
		' so a column added to one is not seen by the other.
		UpdateColumns("clsasset_transactions.Update", "asset_transactions", "SELECT [transaction_id], [trans_type], [asset_id], [location_id], [other_location_id], [user_id], [department_id], [reason_id], [action_type], [entry_date], [trans_date], [date_acquired], [maint_date], [maint_complete], [condition_id], [cost], [customer_id], [employee_id], [supplier_id], [serial_number], [record_status], [record_source], [company_id] FROM [asset_transactions]", "transaction_id", inttransaction_id, aspParams)

	End Sub

	''' <summary>
	''' Inserts one [asset_transactions] row; arguments left as Nothing are stored as NULL.
	''' </summary>
	''' <returns>The transaction_id of the new row.</returns>
	Friend Shared Function Insert(
	 ByVal inttrans_type As Nullable(Of Integer),
	 ByVal intasset_id As Nullable(Of Integer),
	 ByVal intlocation_id As Nullable(Of Integer),
	 ByVal intother_location_id As Nullable(Of Integer),
	 ByVal intuser_id As Nullable(Of Integer),
	 ByVal intdepartment_id As Nullable(Of Integer),
	 ByVal intreason_id As Nullable(Of Integer),
	 ByVal intaction_type As Nullable(Of Integer),
	 ByVal dtentry_date As Nullable(Of Date),
	 ByVal dttrans_date As Nullable(Of Date),
	 ByVal dtdate_acquired As Nullable(Of Date),
	 ByVal dtmaint_date As Nullable(Of Date),
	 ByVal strmaint_complete As String,
	 ByVal intcondition_id As Nullable(Of Integer),
	 ByVal deccost As Nullable(Of Decimal),
	 ByVal intcustomer_id As Nullable(Of Integer),
	 ByVal intemployee_id As Nullable(Of Integer),
	 ByVal intsupplier_id As Nullable(Of Integer),
	 ByVal strserial_number As String,
	 ByVal shtrecord_status As Nullable(Of Short),
	 ByVal strrecord_source As String,
	 ByVal intcompany_id As Nullable(Of Integer)) As Integer

		' Names 22 columns, leaving out transaction_id, and the VALUES placeholders follow the
		' order of the Insert arguments. The INSERT and SELECT @@IDENTITY run as one batch on one
		' connection, so the single result set is the session's latest identity value, which
		' Insert returns as the new transaction_id.
		Dim strSQL As String = "INSERT INTO [asset_transactions] ([trans_type], [asset_id], [location_id], [other_location_id], [user_id], [department_id], [reason_id], [action_type], [entry_date], [trans_date], [date_acquired], [maint_date], [maint_complete], [condition_id], [cost], [customer_id], [employee_id], [supplier_id], [serial_number], [record_status], [record_source], [company_id]) " &
			"VALUES (@trans_type, @asset_id, @location_id, @other_location_id, @user_id, @department_id, @reason_id, @action_type, @entry_date, @trans_date, @date_acquired, @maint_date, @maint_complete, @condition_id, @cost, @customer_id, @employee_id, @supplier_id, @serial_number, @record_status, @record_source, @company_id); SELECT @@IDENTITY"

		Try

			Using cn As New SqlConnection(gConnectionString)

				cn.Open()

				Using cmd As New SqlCommand(strSQL, cn)

					' CObj boxes a Nullable(Of T). With no value it gives Nothing, so If falls
					' through to DBNull.Value and the column gets NULL. With a value it gives the
					' plain T, from which AddWithValue infers the SQL type. For example,
					' intasset_id = 7 binds an int 7, while intasset_id = Nothing stores NULL.
					' String arguments follow the same rule, with Nothing giving NULL.
					cmd.Parameters.AddWithValue("@trans_type", If(CObj(inttrans_type), DBNull.Value))
					cmd.Parameters.AddWithValue("@asset_id", If(CObj(intasset_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@location_id", If(CObj(intlocation_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@other_location_id", If(CObj(intother_location_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@user_id", If(CObj(intuser_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@department_id", If(CObj(intdepartment_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@reason_id", If(CObj(intreason_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@action_type", If(CObj(intaction_type), DBNull.Value))
					cmd.Parameters.AddWithValue("@entry_date", If(CObj(dtentry_date), DBNull.Value))
					cmd.Parameters.AddWithValue("@trans_date", If(CObj(dttrans_date), DBNull.Value))
					cmd.Parameters.AddWithValue("@date_acquired", If(CObj(dtdate_acquired), DBNull.Value))
					cmd.Parameters.AddWithValue("@maint_date", If(CObj(dtmaint_date), DBNull.Value))
					cmd.Parameters.AddWithValue("@maint_complete", If(CObj(strmaint_complete), DBNull.Value))
					cmd.Parameters.AddWithValue("@condition_id", If(CObj(intcondition_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@cost", If(CObj(deccost), DBNull.Value))
					cmd.Parameters.AddWithValue("@customer_id", If(CObj(intcustomer_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@employee_id", If(CObj(intemployee_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@supplier_id", If(CObj(intsupplier_id), DBNull.Value))
					cmd.Parameters.AddWithValue("@serial_number", If(CObj(strserial_number), DBNull.Value))
					' A Short is inferred as SQL smallint. A record_status of 1 is what the other
					' methods in this class treat as open.
					cmd.Parameters.AddWithValue("@record_status", If(CObj(shtrecord_status), DBNull.Value))
					cmd.Parameters.AddWithValue("@record_source", If(CObj(strrecord_source), DBNull.Value))
					cmd.Parameters.AddWithValue("@company_id", If(CObj(intcompany_id), DBNull.Value))

					' ExecuteScalar returns the first column of the first row of the first result
					' set, which here comes from SELECT @@IDENTITY because the INSERT produces no
					' result set. @@IDENTITY is numeric, so the value arrives as a Decimal and
					' CInt converts it. An identity above 2147483647 would raise OverflowException
					' here, which the Catch wraps.
					Return CInt(cmd.ExecuteScalar())

				End Using

			End Using

		Catch ex As Exception

			' Any failure inside the Try, from opening the connection to the conversion above, is
			' rethrown as an ApplicationException. Its message starts with the method and table
			' names, and its InnerException is the original. By that point both Using blocks have
			' already disposed their objects.
			Throw New ApplicationException("clsasset_transactions.Insert: Error inserting record into table ""asset_transactions"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Closes the asset's open rows of this type (record_status 1) by setting record_status 0.
	''' </summary>
	Friend Shared Sub ChangeAssetTransactionStatus(ByVal intasset_id As Integer, ByVal inttrans_type As Integer)

		Try

			Using cn As New SqlConnection(gConnectionString)

				cn.Open()

				' Only rows with record_status 1 change, so a repeat call for the same asset and
				' type matches nothing. Rows of other types, other assets or another status are
				' untouched. For example, rows for asset 5 and type 2 with statuses 1, 1 and 0 end
				' as 0, 0 and 0, with two rows updated.
				Using cmd As New SqlCommand("UPDATE [asset_transactions] SET [record_status] = 0 WHERE [asset_id] = @asset_id AND [trans_type] = @trans_type AND [record_status] = 1", cn)

					cmd.Parameters.AddWithValue("@asset_id", intasset_id)
					cmd.Parameters.AddWithValue("@trans_type", inttrans_type)
					' The affected-row count is discarded, so finding no open row is not reported
					' as an error.
					cmd.ExecuteNonQuery()

				End Using

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsasset_transactions.ChangeAssetTransactionStatus: Error updating table ""asset_transactions"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The asset_id of each asset with an open row of this type whose customer_id or employee_id is
	''' the given id.
	''' </summary>
	Friend Shared Function GetItemsOutListForCustomer(ByVal intperson_id As Integer, ByVal inttrans_type As Integer) As DataTable

		' @person_id appears twice in the text but is bound once. The same number is compared with
		' both customer_id and employee_id, so id 4 matches customer 4 and employee 4 alike.
		' DISTINCT collapses repeats: if asset 9 has two open rows for this id, it comes back as
		' one row.
		Return FillTable("clsasset_transactions.GetItemsOutListForCustomer", "asset_transactions", "SELECT DISTINCT [asset_id] FROM [asset_transactions] WHERE [trans_type] = @trans_type AND [record_status] = 1 AND ([customer_id] = @person_id OR [employee_id] = @person_id)",
		               New SqlParameter("@person_id", intperson_id), New SqlParameter("@trans_type", inttrans_type))

	End Function

	''' <summary>
	''' The employee's open rows of this type.
	''' </summary>
	Friend Shared Function GetItemsOutList(ByVal intemployee_id As Integer, ByVal inttrans_type As Integer) As DataTable

		' Only employee_id is compared here and there is no DISTINCT. An asset with two open rows
		' for the employee therefore appears twice, once per transaction_id.
		Return FillTable("clsasset_transactions.GetItemsOutList", "asset_transactions", "SELECT [transaction_id], [asset_id], [trans_date], [date_acquired] FROM [asset_transactions] WHERE [employee_id] = @employee_id AND [trans_type] = @trans_type AND [record_status] = 1",
		               New SqlParameter("@employee_id", intemployee_id), New SqlParameter("@trans_type", inttrans_type))

	End Function

	''' <summary>
	''' The person's rows of this type for the asset, matched on employee_id or customer_id as
	''' blnEmployee says, with the asset's tag and its item's description, oldest first.
	''' </summary>
	Friend Shared Function GetRecordDetail(ByVal intperson_id As Integer, ByVal blnEmployee As Boolean, ByVal inttrans_type As Integer, ByVal intasset_id As Integer) As DataTable

		' The If picks one of two fixed column names to splice into the WHERE text, and the ids go
		' in as parameters. The INNER JOIN drops transactions whose asset_id has no [asset] row.
		' The LEFT JOIN keeps rows whose asset has no matching [item], giving a DBNull
		' description. Open and closed rows both appear, and in ascending order SQL Server puts a
		' NULL trans_date first.
		Return FillTable("clsasset_transactions.GetRecordDetail", "asset_transactions", "SELECT [asset_transactions].[transaction_id], [asset_transactions].[entry_date], [asset_transactions].[date_acquired], [asset_transactions].[trans_date], [asset].[asset_tag], [item].[description] " &
		               "FROM [asset_transactions] INNER JOIN [asset] ON [asset].[asset_id] = [asset_transactions].[asset_id] LEFT JOIN [item] ON [item].[item_id] = [asset].[item_id] " &
		               "WHERE [asset_transactions].[" & If(blnEmployee, "employee_id", "customer_id") & "] = @person_id AND [asset_transactions].[trans_type] = @trans_type AND [asset_transactions].[asset_id] = @asset_id " &
		               "ORDER BY [asset_transactions].[trans_date]",
		               New SqlParameter("@person_id", intperson_id), New SqlParameter("@trans_type", inttrans_type), New SqlParameter("@asset_id", intasset_id))

	End Function

End Class
