' Inserts one row into the asset table as part of a transaction the caller already owns, and
' returns the identity value the database generated for it. The single method builds a
' parameterized INSERT naming 50 columns and binds each argument under a fixed SqlDbType, turning
' Nothing strings and empty Nullable values into database NULL. It runs the statement, then asks
' the same connection and transaction for @@Identity. The caller must open the connection and
' begin the transaction first, and it decides whether to commit or roll back. Every failure
' reaches the caller as one ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsasset

    ''' <summary>
    ''' Takes the connection and transaction first, then one argument per column in the same order
    ''' as the INSERT column list. String and Nullable arguments may be Nothing or empty and become
    ''' NULL, except the few noted below that are bound as given. Plain Int32, Int16 and DateTime
    ''' arguments always send a value, so 0 or a default date is stored as that value rather than
    ''' NULL. The return value is the new row's identity, converted to Int32.
    ''' </summary>
    Friend Shared Function Insert( _
                                ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal strasset_tag As String, _
                                ByVal strserial_number As String, _
                                ByVal intitem_id As Int32, _
                                ByVal intdepartment_id As Int32, _
                                ByVal dtpurchase_date As Nullable(Of DateTime), _
                                ByVal decpurchase_cost As Nullable(Of Decimal), _
                                ByVal decsalvage_value As Nullable(Of Decimal), _
                                ByVal intcondition_id As Int32, _
                                ByVal intlocation_id As Nullable(Of Int32), _
                                ByVal dtdepreciation_begin_date As Nullable(Of DateTime), _
                                ByVal dtdepreciation_end_date As Nullable(Of DateTime), _
                                ByVal dtlast_depreciation_date As Nullable(Of DateTime), _
                                ByVal dectotal_depreciation As Nullable(Of Decimal), _
                                ByVal deccurrent_depreciation As Nullable(Of Decimal), _
                                ByVal decdepreciated_value As Nullable(Of Decimal), _
                                ByVal strshould_depreciate As String, _
                                ByVal strpo As String, _
                                ByVal dtwarranty_begin_date As Nullable(Of DateTime), _
                                ByVal dtwarranty_end_date As Nullable(Of DateTime), _
                                ByVal strwarranty_provider As String, _
                                ByVal stris_disposed As String, _
                                ByVal stris_checked_out As String, _
                                ByVal dtlast_audit_date As DateTime, _
                                ByVal intparent_id As Int32, _
                                ByVal strtransact_as_whole As String, _
                                ByVal intlinking_indicator As Int32, _
                                ByVal strlinking_is_child_checked_out As String, _
                                ByVal dtusrdefdate1 As Nullable(Of DateTime), _
                                ByVal dtusrdefdate2 As Nullable(Of DateTime), _
                                ByVal dtusrdefdate3 As Nullable(Of DateTime), _
                                ByVal dtusrdefdate4 As Nullable(Of DateTime), _
                                ByVal dtusrdefdate5 As Nullable(Of DateTime), _
                                ByVal decusrdefnumber1 As Nullable(Of Decimal), _
                                ByVal decusrdefnumber2 As Nullable(Of Decimal), _
                                ByVal decusrdefnumber3 As Nullable(Of Decimal), _
                                ByVal decusrdefnumber4 As Nullable(Of Decimal), _
                                ByVal decusrdefnumber5 As Nullable(Of Decimal), _
                                ByVal strusrdeftext1 As String, _
                                ByVal strusrdeftext2 As String, _
                                ByVal strusrdeftext3 As String, _
                                ByVal strusrdeftext4 As String, _
                                ByVal strusrdeftext5 As String, _
                                ByVal strusrdeftext6 As String, _
                                ByVal strusrdeftext7 As String, _
                                ByVal strusrdeftext8 As String, _
                                ByVal strusrdeftext9 As String, _
                                ByVal strusrdeftext10 As String, _
                                ByVal shtrecord_status As Int16, _
                                ByVal intcompany_id As Nullable(Of Int32), _
                                ByVal dtdate_updated As Nullable(Of DateTime) _
                                ) As Int32

        ' Everything from building the command to reading the identity sits in this block. A SQL
        ' error, a type conversion failure or a bad identity value therefore all end up in the
        ' single Catch below.
        Try

            Dim strSQL As String
            ' The column list and the VALUES placeholders are paired by position, so adding or
            ' removing a column means editing both lists at the same spot. SqlClient matches
            ' parameters to placeholders by name, not by the order of the Add calls. Every @name
            ' here still needs a matching Add below, or execution fails with an
            ' undeclared-variable error.
            strSQL = "INSERT INTO [asset] ([asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated]) " & _
                    "VALUES (@asset_tag, @serial_number, @item_id, @department_id, @purchase_date, @purchase_cost, @salvage_value, @condition_id, @location_id, @depreciation_begin_date, @depreciation_end_date, @last_depreciation_date, @total_depreciation, @current_depreciation, @depreciated_value, @should_depreciate, @po, @warranty_begin_date, @warranty_end_date, @warranty_provider, @is_disposed, @is_checked_out, @last_audit_date, @parent_id, @transact_as_whole, @linking_indicator, @linking_is_child_checked_out, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @date_updated)"

            ' Passing stTransaction is required. SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command is enlisted in that
            ' transaction. The Using block disposes the command once the insert has run, before
            ' the identity query is built.
            Using objSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                With objSqlCommand
                    ' The tag is bound as given, with no Nothing-to-DBNull check like the optional
                    ' strings below, so callers are expected to supply a real tag.
                    .Parameters.Add("@asset_tag", SqlDbType.VarChar).Value = strasset_tag
                    
                    ' Only Nothing becomes NULL. An empty string is not Nothing, so passing ""
                    ' stores an empty serial number, not NULL. This Nothing-versus-"" rule holds
                    ' for every optional string column below.
                    If strserial_number Is Nothing Then
                        .Parameters.Add("@serial_number", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@serial_number", SqlDbType.VarChar).Value = strserial_number
                    End If
                    
                    ' Item and department are plain Int32 arguments and cannot be NULL. A caller
                    ' that passes 0 stores 0, and any foreign key check on that value happens only
                    ' on the server at execution.
                    .Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                    .Parameters.Add("@department_id", SqlDbType.Int).Value = intdepartment_id
                    
                    ' An empty Nullable becomes DBNull. A filled one is boxed as its underlying
                    ' DateTime when assigned to Value. SqlDbType.DateTime accepts only dates from
                    ' 1753-01-01 onward, so an earlier date fails at ExecuteNonQuery and is
                    ' wrapped by the Catch.
                    If Not dtpurchase_date.HasValue Then
                        .Parameters.Add("@purchase_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@purchase_date", SqlDbType.DateTime).Value = dtpurchase_date
                    End If
                    
                    ' Money parameters carry at most four decimal places, so purchase cost,
                    ' salvage value and the depreciation amounts are limited to that scale however
                    ' many digits the Decimal holds. An empty Nullable becomes NULL, not zero.
                    If Not decpurchase_cost.HasValue Then
                        .Parameters.Add("@purchase_cost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@purchase_cost", SqlDbType.Money).Value = decpurchase_cost
                    End If
                    
                    If Not decsalvage_value.HasValue Then
                        .Parameters.Add("@salvage_value", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@salvage_value", SqlDbType.Money).Value = decsalvage_value
                    End If
                    
                    ' Condition is required like item and department. It is always sent as the
                    ' given integer, including 0.
                    .Parameters.Add("@condition_id", SqlDbType.Int).Value = intcondition_id
                    
                    ' Location is optional, so an asset can be inserted with a NULL location_id. A
                    ' value of 0 is not treated as absent and is stored as 0.
                    If Not intlocation_id.HasValue Then
                        .Parameters.Add("@location_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@location_id", SqlDbType.Int).Value = intlocation_id
                    End If
                    
                    ' The three depreciation dates are bound independently. Nothing here checks
                    ' that the begin date precedes the end date or that the last depreciation date
                    ' falls between them.
                    If Not dtdepreciation_begin_date.HasValue Then
                        .Parameters.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = dtdepreciation_begin_date
                    End If
                    
                    If Not dtdepreciation_end_date.HasValue Then
                        .Parameters.Add("@depreciation_end_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@depreciation_end_date", SqlDbType.DateTime).Value = dtdepreciation_end_date
                    End If
                    
                    If Not dtlast_depreciation_date.HasValue Then
                        .Parameters.Add("@last_depreciation_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@last_depreciation_date", SqlDbType.DateTime).Value = dtlast_depreciation_date
                    End If
                    
                    ' Total, current and depreciated value are each stored exactly as passed. This
                    ' method does not derive any of them from cost, salvage value or dates, so the
                    ' caller must keep them consistent, e.g. cost 1000 with total depreciation 200
                    ' expects a depreciated value of 800 only if the caller computes it.
                    If Not dectotal_depreciation.HasValue Then
                        .Parameters.Add("@total_depreciation", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@total_depreciation", SqlDbType.Money).Value = dectotal_depreciation
                    End If
                    
                    If Not deccurrent_depreciation.HasValue Then
                        .Parameters.Add("@current_depreciation", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@current_depreciation", SqlDbType.Money).Value = deccurrent_depreciation
                    End If
                    
                    If Not decdepreciated_value.HasValue Then
                        .Parameters.Add("@depreciated_value", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@depreciated_value", SqlDbType.Money).Value = decdepreciated_value
                    End If
                    
                    ' The flag is sent as a Char parameter containing whatever string the caller
                    ' passes. No length or allowed-value check is made before the server sees it.
                    If strshould_depreciate Is Nothing Then
                        .Parameters.Add("@should_depreciate", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@should_depreciate", SqlDbType.Char).Value = strshould_depreciate
                    End If
                    
                    ' The purchase order text follows the same rule as the serial number: Nothing
                    ' gives NULL and "" gives an empty string.
                    If strpo Is Nothing Then
                        .Parameters.Add("@po", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@po", SqlDbType.VarChar).Value = strpo
                    End If
                    
                    ' Warranty begin and end dates are optional and unrelated in this code. Either
                    ' may be NULL while the other is set, and their order is not checked.
                    If Not dtwarranty_begin_date.HasValue Then
                        .Parameters.Add("@warranty_begin_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@warranty_begin_date", SqlDbType.DateTime).Value = dtwarranty_begin_date
                    End If
                    
                    If Not dtwarranty_end_date.HasValue Then
                        .Parameters.Add("@warranty_end_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@warranty_end_date", SqlDbType.DateTime).Value = dtwarranty_end_date
                    End If
                    
                    ' The provider is optional text with the usual Nothing-to-NULL mapping.
                    If strwarranty_provider Is Nothing Then
                        .Parameters.Add("@warranty_provider", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@warranty_provider", SqlDbType.VarChar).Value = strwarranty_provider
                    End If
                    
                    ' The disposed and checked-out flags are optional Char values passed through
                    ' unchanged. A caller wanting a definite state must pass a non-Nothing string.
                    If stris_disposed Is Nothing Then
                        .Parameters.Add("@is_disposed", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@is_disposed", SqlDbType.Char).Value = stris_disposed
                    End If
                    
                    If stris_checked_out Is Nothing Then
                        .Parameters.Add("@is_checked_out", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@is_checked_out", SqlDbType.Char).Value = stris_checked_out
                    End If
                    
                    ' These five values are required and bound directly. last_audit_date is a
                    ' plain DateTime, so an uninitialized value (0001-01-01) falls below the
                    ' datetime minimum and makes the insert fail. parent_id and linking_indicator
                    ' store 0 when the caller passes 0.
                    .Parameters.Add("@last_audit_date", SqlDbType.DateTime).Value = dtlast_audit_date
                    .Parameters.Add("@parent_id", SqlDbType.Int).Value = intparent_id
                    ' Both linking-related Char values are bound with no Nothing check, unlike the
                    ' optional flags above, so callers are expected to pass strings here.
                    .Parameters.Add("@transact_as_whole", SqlDbType.Char).Value = strtransact_as_whole
                    .Parameters.Add("@linking_indicator", SqlDbType.Int).Value = intlinking_indicator
                    .Parameters.Add("@linking_is_child_checked_out", SqlDbType.Char).Value = strlinking_is_child_checked_out
                    
                    ' Each of the five user-defined dates maps independently: an empty Nullable
                    ' gives NULL, otherwise the date is sent with the same 1753 lower bound as the
                    ' other datetime parameters.
                    If Not dtusrdefdate1.HasValue Then
                        .Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                    End If
                    
                    If Not dtusrdefdate2.HasValue Then
                        .Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                    End If
                    
                    If Not dtusrdefdate3.HasValue Then
                        .Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                    End If
                    
                    If Not dtusrdefdate4.HasValue Then
                        .Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                    End If
                    
                    If Not dtusrdefdate5.HasValue Then
                        .Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                    End If
                    
                    ' The user-defined numbers use SqlDbType.Decimal rather than Money. No
                    ' Precision or Scale is set on these parameters, so any fit against the
                    ' column's declared precision is checked by the server at execution.
                    If Not decusrdefnumber1.HasValue Then
                        .Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                    End If
                    
                    If Not decusrdefnumber2.HasValue Then
                        .Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                    End If
                    
                    If Not decusrdefnumber3.HasValue Then
                        .Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                    End If
                    
                    If Not decusrdefnumber4.HasValue Then
                        .Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                    End If
                    
                    If Not decusrdefnumber5.HasValue Then
                        .Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                    End If
                    
                    ' All ten user-defined texts share one rule: Nothing becomes NULL, and any
                    ' other string, including "", is stored as given. No length is set on these
                    ' VarChar parameters, so a value longer than the column surfaces as an error
                    ' at execution.
                    If strusrdeftext1 Is Nothing Then
                        .Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                    End If
                    
                    If strusrdeftext2 Is Nothing Then
                        .Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                    End If
                    
                    If strusrdeftext3 Is Nothing Then
                        .Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                    End If
                    
                    If strusrdeftext4 Is Nothing Then
                        .Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                    End If
                    
                    If strusrdeftext5 Is Nothing Then
                        .Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                    End If
                    
                    If strusrdeftext6 Is Nothing Then
                        .Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                    End If
                    
                    If strusrdeftext7 Is Nothing Then
                        .Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                    End If
                    
                    If strusrdeftext8 Is Nothing Then
                        .Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                    End If
                    
                    If strusrdeftext9 Is Nothing Then
                        .Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                    End If
                    
                    If strusrdeftext10 Is Nothing Then
                        .Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                    End If
                    
                    ' Record status is a required Int16 sent as SmallInt. Its meaning is not
                    ' interpreted here; whatever number the caller passes is stored.
                    .Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                    
                    ' Company is optional. Leaving it empty stores NULL rather than 0.
                    If Not intcompany_id.HasValue Then
                        .Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                    End If
                    
                    ' The update timestamp is not filled in automatically. It is NULL unless the
                    ' caller supplies one, so a caller that wants it set must pass a value, e.g.
                    ' the current time.
                    If Not dtdate_updated.HasValue Then
                        .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                    End If
                    
                    ' The returned affected-row count is ignored. Success is judged only by the
                    ' absence of an exception, which sends any failure to the Catch before the
                    ' identity query runs.
                    .ExecuteNonQuery()
                End With
            End Using
            
            ' The identity query must use the same connection and transaction. @@Identity is
            ' scoped to the session, and a separate command without the transaction would be
            ' refused while it is pending. @@Identity reports the last identity value produced in
            ' the session in any scope, so an identity insert done by a trigger on asset would be
            ' what this returns.
            Dim obcCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            ' Using on an already-declared variable still disposes the command when the block
            ' ends.
            Using obcCommand
                ' @@Identity arrives as a numeric value, which CInt narrows to Int32. A value
                ' above Int32.MaxValue raises an overflow, and a NULL result raises an invalid
                ' cast. Both are caught below. Assigning to the function name sets the return
                ' value.
                Insert = CInt(obcCommand.ExecuteScalar)
            End Using
            
        Catch Exp As Exception
            ' Every exception, including SqlException, is rethrown as ApplicationException whose
            ' message adds the method and table to the original text, with the original kept as
            ' InnerException. Nothing is rolled back here, so the caller must decide what happens
            ' to the transaction after a failure.
            Throw New ApplicationException("clsasset.Insert: Error inserting record to table ""asset"": " & Exp.Message, Exp)
        End Try

    End Function

End Class
