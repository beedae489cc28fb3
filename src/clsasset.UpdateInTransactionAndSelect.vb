' Reads and writes rows of the asset table through ADO.NET, using a fixed SELECT that lists every
' column. The two Update overloads run inside a connection and transaction supplied by the caller.
' They load the single row matched by asset_id, overwrite columns on it in memory, and let a
' SqlCommandBuilder generate the UPDATE statement that daAdapter.Update sends. The GetDataRow and
' GetDataTable overloads open their own connection from gConnectionString, can build an AND-joined
' WHERE clause from SqlParameter names, and return either the first row or the whole result. Every
' method wraps any failure in an ApplicationException whose message names the method and keeps the
' original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsasset

#Region " Update "

	''' <summary>
	''' Writes every column of one existing asset row from the arguments. The caller owns
	''' scConnection and stTransaction, so commit or rollback is the caller's decision, and the
	''' transaction must belong to that connection. Nullable arguments and most strings turn Nothing
	''' into DBNull. The plain Integer, Short and Date arguments, and the strings asset_tag,
	''' transact_as_whole and linking_is_child_checked_out, have no such branch and are written as
	''' given.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal intasset_id As Integer, _
	 ByVal strasset_tag As String, ByVal strserial_number As String, _
	 ByVal intitem_id As Integer, ByVal intdepartment_id As Integer, _
	 ByVal dtpurchase_date As Nullable(Of Date), _
	 ByVal decpurchase_cost As Nullable(Of Decimal), _
	 ByVal decsalvage_value As Nullable(Of Decimal), _
	 ByVal intcondition_id As Integer, _
	 ByVal intlocation_id As Nullable(Of Integer), _
	 ByVal dtdepreciation_begin_date As Nullable(Of Date), _
	 ByVal dtdepreciation_end_date As Nullable(Of Date), _
	 ByVal dtlast_depreciation_date As Nullable(Of Date), _
	 ByVal dectotal_depreciation As Nullable(Of Decimal), _
	 ByVal deccurrent_depreciation As Nullable(Of Decimal), _
	 ByVal decdepreciated_value As Nullable(Of Decimal), _
	 ByVal strshould_depreciate As String, ByVal strpo As String, _
	 ByVal dtwarranty_begin_date As Nullable(Of Date), _
	 ByVal dtwarranty_end_date As Nullable(Of Date), _
	 ByVal strwarranty_provider As String, ByVal stris_disposed As String, _
	 ByVal stris_checked_out As String, _
	 ByVal dtlast_audit_date As Date, ByVal intparent_id As Integer, _
	 ByVal strtransact_as_whole As String, _
	 ByVal intlinking_indicator As Integer, _
	 ByVal strlinking_is_child_checked_out As String, _
	 ByVal dtusrdefdate1 As Nullable(Of Date), _
	 ByVal dtusrdefdate2 As Nullable(Of Date), _
	 ByVal dtusrdefdate3 As Nullable(Of Date), _
	 ByVal dtusrdefdate4 As Nullable(Of Date), _
	 ByVal dtusrdefdate5 As Nullable(Of Date), _
	 ByVal decusrdefnumber1 As Nullable(Of Decimal), _
	 ByVal decusrdefnumber2 As Nullable(Of Decimal), _
	 ByVal decusrdefnumber3 As Nullable(Of Decimal), _
	 ByVal decusrdefnumber4 As Nullable(Of Decimal), _
	 ByVal decusrdefnumber5 As Nullable(Of Decimal), _
	 ByVal strusrdeftext1 As String, ByVal strusrdeftext2 As String, _
	 ByVal strusrdeftext3 As String, ByVal strusrdeftext4 As String, _
	 ByVal strusrdeftext5 As String, ByVal strusrdeftext6 As String, _
	 ByVal strusrdeftext7 As String, ByVal strusrdeftext8 As String, _
	 ByVal strusrdeftext9 As String, ByVal strusrdeftext10 As String, _
	 ByVal shtrecord_status As Short, ByVal intcompany_id As Nullable(Of Integer), _
	 ByVal dtdate_updated As Nullable(Of Date))

		Try

			Dim strSQL As String

			' The select lists each column the method assigns below. A Rows(0)(name) lookup for a
			' column missing from this list would throw before any write reaches the database.
			strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"

			' Giving the command stTransaction makes the read run inside the caller's transaction.
			' SqlCommand rejects a command on a connection with a pending transaction unless it is
			' given that transaction.
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.Parameters.AddWithValue("@asset_id", intasset_id)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					' The builder derives the UPDATE from this select's metadata, which requires
					' the result to include a primary key or unique column. It must still be alive
					' when daAdapter.Update runs, which is why the update happens inside this
					' Using block.
					Using cmdBuilder As New SqlCommandBuilder(daAdapter)

						Dim dtData As New DataTable("asset")

						' Only Rows(0) is edited. If asset_id identifies one row, Fill returns
						' zero or one row here.
						daAdapter.Fill(dtData)

						If dtData.Rows.Count > 0 Then

							' The key is reassigned the same value it was selected by, so the
							' row's identity never changes in this method.
							dtData.Rows(0)("asset_id") = intasset_id
							dtData.Rows(0)("asset_tag") = strasset_tag
							' Each optional column follows the same rule: Nothing stores
							' DBNull.Value, and any other value is stored unchanged.
							If strserial_number Is Nothing Then
								dtData.Rows(0)("serial_number") = DBNull.Value
							Else
								dtData.Rows(0)("serial_number") = strserial_number
							End If
							dtData.Rows(0)("item_id") = intitem_id
							dtData.Rows(0)("department_id") = intdepartment_id
							' A Nullable(Of Date) with no value compares as Nothing, so an unset
							' purchase date clears the column instead of writing a default date.
							If dtpurchase_date Is Nothing Then
								dtData.Rows(0)("purchase_date") = DBNull.Value
							Else
								dtData.Rows(0)("purchase_date") = dtpurchase_date
							End If
							' For example, decpurchase_cost = Nothing stores NULL in
							' purchase_cost, while 1250.50D stores 1250.50.
							If decpurchase_cost Is Nothing Then
								dtData.Rows(0)("purchase_cost") = DBNull.Value
							Else
								dtData.Rows(0)("purchase_cost") = decpurchase_cost
							End If
							If decsalvage_value Is Nothing Then
								dtData.Rows(0)("salvage_value") = DBNull.Value
							Else
								dtData.Rows(0)("salvage_value") = decsalvage_value
							End If
							dtData.Rows(0)("condition_id") = intcondition_id
							If intlocation_id Is Nothing Then
								dtData.Rows(0)("location_id") = DBNull.Value
							Else
								dtData.Rows(0)("location_id") = intlocation_id
							End If
							If dtdepreciation_begin_date Is Nothing Then
								dtData.Rows(0)("depreciation_begin_date") = DBNull.Value
							Else
								dtData.Rows(0)("depreciation_begin_date") = dtdepreciation_begin_date
							End If
							If dtdepreciation_end_date Is Nothing Then
								dtData.Rows(0)("depreciation_end_date") = DBNull.Value
							Else
								dtData.Rows(0)("depreciation_end_date") = dtdepreciation_end_date
							End If
							If dtlast_depreciation_date Is Nothing Then
								dtData.Rows(0)("last_depreciation_date") = DBNull.Value
							Else
								dtData.Rows(0)("last_depreciation_date") = dtlast_depreciation_date
							End If
							If dectotal_depreciation Is Nothing Then
								dtData.Rows(0)("total_depreciation") = DBNull.Value
							Else
								dtData.Rows(0)("total_depreciation") = dectotal_depreciation
							End If
							If deccurrent_depreciation Is Nothing Then
								dtData.Rows(0)("current_depreciation") = DBNull.Value
							Else
								dtData.Rows(0)("current_depreciation") = deccurrent_depreciation
							End If
							If decdepreciated_value Is Nothing Then
								dtData.Rows(0)("depreciated_value") = DBNull.Value
							Else
								dtData.Rows(0)("depreciated_value") = decdepreciated_value
							End If
							If strshould_depreciate Is Nothing Then
								dtData.Rows(0)("should_depreciate") = DBNull.Value
							Else
								dtData.Rows(0)("should_depreciate") = strshould_depreciate
							End If
							If strpo Is Nothing Then
								dtData.Rows(0)("po") = DBNull.Value
							Else
								dtData.Rows(0)("po") = strpo
							End If
							If dtwarranty_begin_date Is Nothing Then
								dtData.Rows(0)("warranty_begin_date") = DBNull.Value
							Else
								dtData.Rows(0)("warranty_begin_date") = dtwarranty_begin_date
							End If
							If dtwarranty_end_date Is Nothing Then
								dtData.Rows(0)("warranty_end_date") = DBNull.Value
							Else
								dtData.Rows(0)("warranty_end_date") = dtwarranty_end_date
							End If
							If strwarranty_provider Is Nothing Then
								dtData.Rows(0)("warranty_provider") = DBNull.Value
							Else
								dtData.Rows(0)("warranty_provider") = strwarranty_provider
							End If
							If stris_disposed Is Nothing Then
								dtData.Rows(0)("is_disposed") = DBNull.Value
							Else
								dtData.Rows(0)("is_disposed") = stris_disposed
							End If
							If stris_checked_out Is Nothing Then
								dtData.Rows(0)("is_checked_out") = DBNull.Value
							Else
								dtData.Rows(0)("is_checked_out") = stris_checked_out
							End If
							' These five values are written with no Nothing check, so this
							' overload has no way to store NULL in last_audit_date, parent_id,
							' transact_as_whole, linking_indicator or
							' linking_is_child_checked_out.
							dtData.Rows(0)("last_audit_date") = dtlast_audit_date
							dtData.Rows(0)("parent_id") = intparent_id
							dtData.Rows(0)("transact_as_whole") = strtransact_as_whole
							dtData.Rows(0)("linking_indicator") = intlinking_indicator
							dtData.Rows(0)("linking_is_child_checked_out") = strlinking_is_child_checked_out
							' The five user-defined dates, five numbers and ten texts all follow
							' the same Nothing-to-DBNull rule as the fields above.
							If dtusrdefdate1 Is Nothing Then
								dtData.Rows(0)("usrdefdate1") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefdate1") = dtusrdefdate1
							End If
							If dtusrdefdate2 Is Nothing Then
								dtData.Rows(0)("usrdefdate2") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefdate2") = dtusrdefdate2
							End If
							If dtusrdefdate3 Is Nothing Then
								dtData.Rows(0)("usrdefdate3") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefdate3") = dtusrdefdate3
							End If
							If dtusrdefdate4 Is Nothing Then
								dtData.Rows(0)("usrdefdate4") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefdate4") = dtusrdefdate4
							End If
							If dtusrdefdate5 Is Nothing Then
								dtData.Rows(0)("usrdefdate5") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefdate5") = dtusrdefdate5
							End If
							If decusrdefnumber1 Is Nothing Then
								dtData.Rows(0)("usrdefnumber1") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefnumber1") = decusrdefnumber1
							End If
							If decusrdefnumber2 Is Nothing Then
								dtData.Rows(0)("usrdefnumber2") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefnumber2") = decusrdefnumber2
							End If
							If decusrdefnumber3 Is Nothing Then
								dtData.Rows(0)("usrdefnumber3") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefnumber3") = decusrdefnumber3
							End If
							If decusrdefnumber4 Is Nothing Then
								dtData.Rows(0)("usrdefnumber4") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefnumber4") = decusrdefnumber4
							End If
							If decusrdefnumber5 Is Nothing Then
								dtData.Rows(0)("usrdefnumber5") = DBNull.Value
							Else
								dtData.Rows(0)("usrdefnumber5") = decusrdefnumber5
							End If
							If strusrdeftext1 Is Nothing Then
								dtData.Rows(0)("usrdeftext1") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext1") = strusrdeftext1
							End If
							If strusrdeftext2 Is Nothing Then
								dtData.Rows(0)("usrdeftext2") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext2") = strusrdeftext2
							End If
							If strusrdeftext3 Is Nothing Then
								dtData.Rows(0)("usrdeftext3") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext3") = strusrdeftext3
							End If
							If strusrdeftext4 Is Nothing Then
								dtData.Rows(0)("usrdeftext4") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext4") = strusrdeftext4
							End If
							If strusrdeftext5 Is Nothing Then
								dtData.Rows(0)("usrdeftext5") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext5") = strusrdeftext5
							End If
							If strusrdeftext6 Is Nothing Then
								dtData.Rows(0)("usrdeftext6") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext6") = strusrdeftext6
							End If
							If strusrdeftext7 Is Nothing Then
								dtData.Rows(0)("usrdeftext7") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext7") = strusrdeftext7
							End If
							If strusrdeftext8 Is Nothing Then
								dtData.Rows(0)("usrdeftext8") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext8") = strusrdeftext8
							End If
							If strusrdeftext9 Is Nothing Then
								dtData.Rows(0)("usrdeftext9") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext9") = strusrdeftext9
							End If
							If strusrdeftext10 Is Nothing Then
								dtData.Rows(0)("usrdeftext10") = DBNull.Value
							Else
								dtData.Rows(0)("usrdeftext10") = strusrdeftext10
							End If
							' record_status is a Short and is always written as given.
							dtData.Rows(0)("record_status") = shtrecord_status
							If intcompany_id Is Nothing Then
								dtData.Rows(0)("company_id") = DBNull.Value
							Else
								dtData.Rows(0)("company_id") = intcompany_id
							End If
							If dtdate_updated Is Nothing Then
								dtData.Rows(0)("date_updated") = DBNull.Value
							Else
								dtData.Rows(0)("date_updated") = dtdate_updated
							End If

							' Update sends only rows whose RowState changed, so this issues at
							' most one UPDATE. The builder's default conflict option puts the
							' original column values in the WHERE clause. If the row changed in
							' the database after Fill, no row is affected and a
							' DBConcurrencyException is raised, which the Catch below wraps.
							daAdapter.Update(dtData)

						Else

							' This is thrown inside the Try, so the caller receives it wrapped,
							' with the message "clsasset.Update: Error updating record in table
							' "asset": Record not found in table "asset".".
							Throw New ApplicationException("Record not found in table ""asset"".")

						End If

					End Using

				End Using

			End Using

		Catch ex As Exception

			' Every failure is wrapped, including the not-found case, and the original exception
			' is kept as InnerException. Nothing is rolled back here, so the caller's transaction
			' decides whether earlier work survives.
			Throw New ApplicationException("clsasset.Update: Error updating record in table ""asset"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Partial update: only the columns named by aspParams change, and every other column keeps the
	''' value just read. Each parameter name must be a column name, with or without '@'. Its value
	''' is written into the row, not sent as a command parameter. The connection and transaction
	''' rules are the same as in the full overload.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal intasset_id As Integer, _
	 ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String

			strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.Parameters.AddWithValue("@asset_id", intasset_id)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					Using cmdBuilder As New SqlCommandBuilder(daAdapter)

						Dim dtData As New DataTable("asset")

						daAdapter.Fill(dtData)

						If dtData.Rows.Count > 0 Then

							Dim parameter As SqlParameter

							' For example, New SqlParameter("@po", "PO-17") sets column po to
							' PO-17, because Trim("@"c) strips leading and trailing '@'
							' characters. A name that is not a selected column makes the row
							' lookup throw, and that error is wrapped below.
							For Each parameter In aspParams

								' A parameter with no value becomes DBNull. A value already set to
								' DBNull.Value passes through the Else branch unchanged, so both
								' cases clear the column.
								If parameter.Value Is Nothing Then
									dtData.Rows(0)(parameter.ParameterName.Trim("@"c)) = DBNull.Value
								Else
									dtData.Rows(0)(parameter.ParameterName.Trim("@"c)) = parameter.Value
								End If

							Next

							' If aspParams is empty, no column is assigned, the row stays
							' Unchanged and no statement is sent.
							daAdapter.Update(dtData)

						Else

							' Wrapped by the Catch just like the not-found case in the full
							' overload, so the caller sees the Update prefix before this text.
							Throw New ApplicationException("Record not found in table ""asset"".")

						End If

					End Using

				End Using

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsasset.Update: Error updating record in table ""asset"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region " GetDataRow "

	''' <summary>
	''' Returns the first row of the whole asset table, or Nothing when the table is empty. There is
	''' no ORDER BY, so the database decides which row comes first. The method opens and closes its
	''' own connection, so it runs outside any transaction a caller holds.
	''' </summary>
	Friend Shared Function GetDataRow() As DataRow

		GetDataRow = Nothing

		Try

			Dim strSQL As String

			strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

			' A new connection is made from gConnectionString on each call and closed before
			' returning.
			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, scConnection)

					Using daAdapter As New SqlDataAdapter(cmdSelect)

						Using dtData As New DataTable("asset")

							daAdapter.Fill(dtData)

							' On an empty table the Nothing set at the top is what the caller
							' receives.
							If dtData.Rows.Count > 0 Then

								GetDataRow = dtData.Rows(0)

							End If

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsasset.GetDataRow: Error retrieving data from table ""asset"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As DataRow

		GetDataRow = Nothing

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

			Dim parameter As SqlParameter

			' For example, "@item_id" = 5 and "@department_id" = 3 produce "WHERE [item_id] =
			' @item_id AND [department_id] = @department_id". Equality is the only comparison. A
			' DBNull value yields "= NULL", which matches no row under standard SQL null
			' semantics.
			For Each parameter In aspParams

				lstrFilters.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)

			Next

			' With no parameters no WHERE clause is added, and the result equals that of the
			' parameterless overload.
			If lstrFilters.Count > 0 Then

				strSQL &= " WHERE " & String.Join(" AND ", lstrFilters.ToArray)

			End If

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, scConnection)

					' The caller's SqlParameter objects themselves are attached to this command.
					' SqlParameterCollection lets a parameter belong to only one collection at a
					' time, so a parameter already attached to another command cannot be passed
					' here.
					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)

						Using dtData As New DataTable("asset")

							daAdapter.Fill(dtData)

							' When several rows match, only the first is returned. With no ORDER
							' BY, which one that is stays up to the database.
							If dtData.Rows.Count > 0 Then

								GetDataRow = dtData.Rows(0)

							End If

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsasset.GetDataRow: Error retrieving data from table ""asset"": " & ex.Message, ex)

		End Try

	End Function

#End Region

#Region " GetDataTable "

	''' <summary>
	''' Returns every asset row in a new DataTable named asset, or an empty table, never Nothing,
	''' when there are no rows. The table is not disposed here, so the caller owns it.
	''' </summary>
	Friend Shared Function GetDataTable() As DataTable

		Try

			Dim strSQL As String

			strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, scConnection)

					Using daAdapter As New SqlDataAdapter(cmdSelect)

						Dim dtData As New DataTable("asset")

						daAdapter.Fill(dtData)

						' The adapter and command are disposed on the way out, but the filled
						' table stays usable because a DataTable holds its data disconnected from
						' the database.
						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			Throw New ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Uses the same filter building as the filtered GetDataRow, but returns all matching rows in a
	''' DataTable, which is empty when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

		Try

			Dim lstrFilters As New List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

			Dim parameter As SqlParameter

			For Each parameter In aspParams

				' Both the bracketed column name and the placeholder come from the same
				' ParameterName, so the placeholder text always matches a parameter added below.
				lstrFilters.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)

			Next

			If lstrFilters.Count > 0 Then

				strSQL &= " WHERE " & String.Join(" AND ", lstrFilters.ToArray)

			End If

			Using scConnection As New SqlConnection(gConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, scConnection)

					' A parameter whose name does not appear in the WHERE text is never added,
					' because each parameter contributes exactly one filter.
					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)

						Dim dtData As New DataTable("asset")

						daAdapter.Fill(dtData)

						GetDataTable = dtData

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Exception

			' Errors from opening the connection, from a parameter naming a column that does not
			' exist, or from Fill all reach the caller as this ApplicationException, with the
			' original exception inside.
			Throw New ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & ex.Message, ex)

		End Try

	End Function

#End Region

End Class
