' Inserts one row into the asset table under a caller-supplied asset_id, inside a connection and
' transaction that the caller already owns. A parameterized INSERT names every column explicitly,
' and each argument is bound to a typed parameter. Optional arguments (Nothing strings and empty
' Nullable values) become database NULLs, while required ones are bound as given. The method never
' opens the connection, commits, or rolls back; the caller must open the connection, begin the
' transaction on it, and finish that transaction afterwards. Any failure comes back as an
' ApplicationException that wraps the original error.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsasset

#Region " Class Member Declarations "
	''' <summary>
	''' Takes one argument per asset column, in the same order as the column list below. Arguments
	''' typed as Nullable, plus most strings, may be empty and are stored as NULL. Plain Int32,
	''' Int16 and DateTime arguments, and asset_tag, transact_as_whole and
	''' linking_is_child_checked_out, skip that check and are sent exactly as passed. The
	''' transaction must belong to scConnection, because SqlClient rejects a command whose
	''' transaction is on another connection.
	''' </summary>
	Friend Shared Sub Insert(	scConnection As System.Data.SqlClient.SQLConnection, _
								stTransaction As System.Data.SqlClient.SQLTransaction, _
								intasset_id As Int32, _
								strasset_tag As String, _
								strserial_number As String, _
								intitem_id As Int32, _
								intdepartment_id As Int32, _
								dtpurchase_date As Nullable(Of DateTime), _
								decpurchase_cost As Nullable(Of Decimal), _
								decsalvage_value As Nullable(Of Decimal), _
								intcondition_id As Int32, _
								intlocation_id As Nullable(Of Int32), _
								dtdepreciation_begin_date As Nullable(Of DateTime), _
								dtdepreciation_end_date As Nullable(Of DateTime), _
								dtlast_depreciation_date As Nullable(Of DateTime), _
								dectotal_depreciation As Nullable(Of Decimal), _
								deccurrent_depreciation As Nullable(Of Decimal), _
								decdepreciated_value As Nullable(Of Decimal), _
								strshould_depreciate As String, _
								strpo As String, _
								dtwarranty_begin_date As Nullable(Of DateTime), _
								dtwarranty_end_date As Nullable(Of DateTime), _
								strwarranty_provider As String, _
								stris_disposed As String, _
								stris_checked_out As String, _
								dtlast_audit_date As DateTime, _
								intparent_id As Int32, _
								strtransact_as_whole As String, _
								intlinking_indicator As Int32, _
								strlinking_is_child_checked_out As String, _
								dtusrdefdate1 As Nullable(Of DateTime), _
								dtusrdefdate2 As Nullable(Of DateTime), _
								dtusrdefdate3 As Nullable(Of DateTime), _
								dtusrdefdate4 As Nullable(Of DateTime), _
								dtusrdefdate5 As Nullable(Of DateTime), _
								decusrdefnumber1 As Nullable(Of Decimal), _
								decusrdefnumber2 As Nullable(Of Decimal), _
								decusrdefnumber3 As Nullable(Of Decimal), _
								decusrdefnumber4 As Nullable(Of Decimal), _
								decusrdefnumber5 As Nullable(Of Decimal), _
								strusrdeftext1 As String, _
								strusrdeftext2 As String, _
								strusrdeftext3 As String, _
								strusrdeftext4 As String, _
								strusrdeftext5 As String, _
								strusrdeftext6 As String, _
								strusrdeftext7 As String, _
								strusrdeftext8 As String, _
								strusrdeftext9 As String, _
								strusrdeftext10 As String, _
								shtrecord_status As Int16, _
								intcompany_id As Nullable(Of Int32), _
								dtdate_updated As Nullable(Of DateTime))
		' Columns and VALUES placeholders match by position: the nth column takes the nth @name.
		' To add a column, extend both lists, add a method argument, and add a binding below with
		' the same @name. SqlClient matches parameters by name, not by the order of the Add calls.
		Dim strInsert As String = "INSERT INTO [asset] ([asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated]) VALUES (@asset_id, @asset_tag, @serial_number, @item_id, @department_id, @purchase_date, @purchase_cost, @salvage_value, @condition_id, @location_id, @depreciation_begin_date, @depreciation_end_date, @last_depreciation_date, @total_depreciation, @current_depreciation, @depreciated_value, @should_depreciate, @po, @warranty_begin_date, @warranty_end_date, @warranty_provider, @is_disposed, @is_checked_out, @last_audit_date, @parent_id, @transact_as_whole, @linking_indicator, @linking_is_child_checked_out, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @date_updated)"
		
		' Covers building the command, binding parameters and executing it. A binding problem or a
		' server error, such as a constraint violation on the supplied asset_id, ends up in the
		' single Catch below.
		Try
			' Passing stTransaction makes the insert part of the caller's unit of work, so a later
			' rollback by the caller removes this row too. Using disposes only the command; the
			' connection and transaction stay open for the caller.
			Using cmdInsert As New SqlCommand(strInsert, scConnection, stTransaction)
				With cmdInsert.Parameters
					' asset_id comes from the caller rather than being generated here. The caller
					' must choose a value no other row uses if the table requires uniqueness.
					.Add("@asset_id", SqlDbType.Int).Value 	= intasset_id
					.Add("@asset_tag", SqlDbType.VarChar).Value 	= strasset_tag
					' Only Nothing maps to NULL. An empty string "" is not Nothing, so it is
					' stored as an empty value, not NULL. Every optional string below follows this
					' rule.
					If strserial_number Is Nothing Then
						.Add("@serial_number", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@serial_number", SqlDbType.VarChar).Value = strserial_number
					End If
					.Add("@item_id", SqlDbType.Int).Value 	= intitem_id
					.Add("@department_id", SqlDbType.Int).Value 	= intdepartment_id
					' Nullable pattern: HasValue False gives DBNull. Otherwise the Nullable itself
					' is assigned, and boxing it yields the underlying DateTime, so the parameter
					' receives a plain value. The money, int and decimal columns below repeat this
					' pattern.
					If Not dtpurchase_date.HasValue Then
						.Add("@purchase_date", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@purchase_date", SqlDbType.DateTime).Value = dtpurchase_date
					End If
					If Not decpurchase_cost.HasValue Then
						' The money type keeps four decimal places, so a cost such as 12.34567
						' reaches the table rounded to four places.
						.Add("@purchase_cost", SqlDbType.Money).Value = DBNull.Value
					Else
						.Add("@purchase_cost", SqlDbType.Money).Value = decpurchase_cost
					End If
					If Not decsalvage_value.HasValue Then
						.Add("@salvage_value", SqlDbType.Money).Value = DBNull.Value
					Else
						.Add("@salvage_value", SqlDbType.Money).Value = decsalvage_value
					End If
					.Add("@condition_id", SqlDbType.Int).Value 	= intcondition_id
					' location_id is optional, unlike item_id, department_id and condition_id
					' above, which are always sent.
					If Not intlocation_id.HasValue Then
						.Add("@location_id", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@location_id", SqlDbType.Int).Value = intlocation_id
					End If
					If Not dtdepreciation_begin_date.HasValue Then
						.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = dtdepreciation_begin_date
					End If
					If Not dtdepreciation_end_date.HasValue Then
						.Add("@depreciation_end_date", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@depreciation_end_date", SqlDbType.DateTime).Value = dtdepreciation_end_date
					End If
					If Not dtlast_depreciation_date.HasValue Then
						.Add("@last_depreciation_date", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@last_depreciation_date", SqlDbType.DateTime).Value = dtlast_depreciation_date
					End If
					If Not dectotal_depreciation.HasValue Then
						.Add("@total_depreciation", SqlDbType.Money).Value = DBNull.Value
					Else
						.Add("@total_depreciation", SqlDbType.Money).Value = dectotal_depreciation
					End If
					If Not deccurrent_depreciation.HasValue Then
						.Add("@current_depreciation", SqlDbType.Money).Value = DBNull.Value
					Else
						.Add("@current_depreciation", SqlDbType.Money).Value = deccurrent_depreciation
					End If
					If Not decdepreciated_value.HasValue Then
						.Add("@depreciated_value", SqlDbType.Money).Value = DBNull.Value
					Else
						.Add("@depreciated_value", SqlDbType.Money).Value = decdepreciated_value
					End If
					If strshould_depreciate Is Nothing Then
						' Flag columns are bound as Char with no Size set, so the length comes
						' from the string passed. Their content is not checked here.
						.Add("@should_depreciate", SqlDbType.Char).Value = DBNull.Value
					Else
						.Add("@should_depreciate", SqlDbType.Char).Value = strshould_depreciate
					End If
					If strpo Is Nothing Then
						.Add("@po", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@po", SqlDbType.VarChar).Value = strpo
					End If
					If Not dtwarranty_begin_date.HasValue Then
						.Add("@warranty_begin_date", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@warranty_begin_date", SqlDbType.DateTime).Value = dtwarranty_begin_date
					End If
					If Not dtwarranty_end_date.HasValue Then
						.Add("@warranty_end_date", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@warranty_end_date", SqlDbType.DateTime).Value = dtwarranty_end_date
					End If
					If strwarranty_provider Is Nothing Then
						.Add("@warranty_provider", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@warranty_provider", SqlDbType.VarChar).Value = strwarranty_provider
					End If
					If stris_disposed Is Nothing Then
						.Add("@is_disposed", SqlDbType.Char).Value = DBNull.Value
					Else
						.Add("@is_disposed", SqlDbType.Char).Value = stris_disposed
					End If
					If stris_checked_out Is Nothing Then
						.Add("@is_checked_out", SqlDbType.Char).Value = DBNull.Value
					Else
						.Add("@is_checked_out", SqlDbType.Char).Value = stris_checked_out
					End If
					' last_audit_date is a non-nullable DateTime with no NULL path. An unset value
					' of DateTime.MinValue (year 1) lies before the earliest date SQL datetime
					' accepts, so the insert fails at execution and surfaces through the Catch.
					.Add("@last_audit_date", SqlDbType.DateTime).Value 	= dtlast_audit_date
					.Add("@parent_id", SqlDbType.Int).Value 	= intparent_id
					' Unlike is_disposed and is_checked_out above, these two Char flags have no
					' Nothing check. A Nothing here does not become DBNull, so a value must be
					' supplied.
					.Add("@transact_as_whole", SqlDbType.Char).Value 	= strtransact_as_whole
					.Add("@linking_indicator", SqlDbType.Int).Value 	= intlinking_indicator
					.Add("@linking_is_child_checked_out", SqlDbType.Char).Value 	= strlinking_is_child_checked_out
					If Not dtusrdefdate1.HasValue Then
						.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
					End If
					If Not dtusrdefdate2.HasValue Then
						.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
					End If
					If Not dtusrdefdate3.HasValue Then
						.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
					End If
					If Not dtusrdefdate4.HasValue Then
						.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
					End If
					If Not dtusrdefdate5.HasValue Then
						.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
					End If
					If Not decusrdefnumber1.HasValue Then
						' User-defined numbers are bound as Decimal with no Precision or Scale
						' set, so both come from the value sent. The column's own definition still
						' limits what is stored.
						.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
					End If
					If Not decusrdefnumber2.HasValue Then
						.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
					End If
					If Not decusrdefnumber3.HasValue Then
						.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
					End If
					If Not decusrdefnumber4.HasValue Then
						.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
					End If
					If Not decusrdefnumber5.HasValue Then
						.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
					End If
					' The ten user-defined text fields share one rule: Nothing becomes NULL, and
					' any other string, including "", is stored as given.
					If strusrdeftext1 Is Nothing Then
						.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
					End If
					If strusrdeftext2 Is Nothing Then
						.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
					End If
					If strusrdeftext3 Is Nothing Then
						.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
					End If
					If strusrdeftext4 Is Nothing Then
						.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
					End If
					If strusrdeftext5 Is Nothing Then
						.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
					End If
					If strusrdeftext6 Is Nothing Then
						.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
					End If
					If strusrdeftext7 Is Nothing Then
						.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
					End If
					If strusrdeftext8 Is Nothing Then
						.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
					End If
					If strusrdeftext9 Is Nothing Then
						.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
					End If
					If strusrdeftext10 Is Nothing Then
						.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
					End If
					' record_status is required, and its Int16 argument matches the SmallInt
					' parameter type.
					.Add("@record_status", SqlDbType.SmallInt).Value 	= shtrecord_status
					' company_id may be NULL, so rows can be inserted without a company.
					If Not intcompany_id.HasValue Then
						.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@company_id", SqlDbType.Int).Value = intcompany_id
					End If
					' date_updated is not filled with the current time here. The caller decides
					' it, and when it is empty the column receives NULL.
					If Not dtdate_updated.HasValue Then
						.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
					Else
						.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
					End If
				End With ' cmdInsert.Parameters

				'execute query
				cmdInsert.ExecuteNonQuery()

			End Using ' cmdInsert

		Catch Excep As Exception

			' The message names the method and the table, and the original exception is kept as
			' InnerException for its details and stack trace. No rollback happens here, so after
			' this exception the caller must roll back or otherwise end stTransaction.
			Throw New System.ApplicationException("clsasset.Insert: Error inserting record to table ""asset"": " & Excep.Message, Excep)

		End Try ' Try

	End Sub 'Insert

#End Region

End Class 'clsasset
