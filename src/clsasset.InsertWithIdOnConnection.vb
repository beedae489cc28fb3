' Inserts one asset row on a connection the caller supplies and keeps open, with every column
' value, including the row's id, taken from the caller. The shared Insert method builds a single
' parameterized INSERT and binds each argument as a typed SqlParameter. For nullable and most
' string arguments, it maps Nothing to DBNull so the column gets NULL. A few arguments skip that
' mapping and are bound exactly as given. Any failure, from binding a value through running the
' statement, reaches the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsasset

    ''
    ' Insert a row into the "asset" table in the database.
    ' 
    ' @param scConnection    SqlConnection object connected to the database
    ' @param intasset_id    Value for the "asset_id" column
    ' @param strasset_tag    Value for the "asset_tag" column
    ' @param strserial_number    Value for the "serial_number" column
    ' @param intitem_id    Value for the "item_id" column
    ' @param intdepartment_id    Value for the "department_id" column
    ' @param dtpurchase_date    Value for the "purchase_date" column
    ' @param decpurchase_cost    Value for the "purchase_cost" column
    ' @param decsalvage_value    Value for the "salvage_value" column
    ' @param intcondition_id    Value for the "condition_id" column
    ' @param intlocation_id    Value for the "location_id" column
    ' @param dtdepreciation_begin_date    Value for the "depreciation_begin_date" column
    ' @param dtdepreciation_end_date    Value for the "depreciation_end_date" column
    ' @param dtlast_depreciation_date    Value for the "last_depreciation_date" column
    ' @param dectotal_depreciation    Value for the "total_depreciation" column
    ' @param deccurrent_depreciation    Value for the "current_depreciation" column
    ' @param decdepreciated_value    Value for the "depreciated_value" column
    ' @param strshould_depreciate    Value for the "should_depreciate" column
    ' @param strpo    Value for the "po" column
    ' @param dtwarranty_begin_date    Value for the "warranty_begin_date" column
    ' @param dtwarranty_end_date    Value for the "warranty_end_date" column
    ' @param strwarranty_provider    Value for the "warranty_provider" column
    ' @param stris_disposed    Value for the "is_disposed" column
    ' @param stris_checked_out    Value for the "is_checked_out" column
    ' @param dtlast_audit_date    Value for the "last_audit_date" column
    ' @param intparent_id    Value for the "parent_id" column
    ' @param strtransact_as_whole    Value for the "transact_as_whole" column
    ' @param intlinking_indicator    Value for the "linking_indicator" column
    ' @param strlinking_is_child_checked_out    Value for the "linking_is_child_checked_out" column
    ' @param dtusrdefdate1    Value for the "usrdefdate1" column
    ' @param dtusrdefdate2    Value for the "usrdefdate2" column
    ' @param dtusrdefdate3    Value for the "usrdefdate3" column
    ' @param dtusrdefdate4    Value for the "usrdefdate4" column
    ' @param dtusrdefdate5    Value for the "usrdefdate5" column
    ' @param decusrdefnumber1    Value for the "usrdefnumber1" column
    ' @param decusrdefnumber2    Value for the "usrdefnumber2" column
    ' @param decusrdefnumber3    Value for the "usrdefnumber3" column
    ' @param decusrdefnumber4    Value for the "usrdefnumber4" column
    ' @param decusrdefnumber5    Value for the "usrdefnumber5" column
    ' @param strusrdeftext1    Value for the "usrdeftext1" column
    ' @param strusrdeftext2    Value for the "usrdeftext2" column
    ' @param strusrdeftext3    Value for the "usrdeftext3" column
    ' @param strusrdeftext4    Value for the "usrdeftext4" column
    ' @param strusrdeftext5    Value for the "usrdeftext5" column
    ' @param strusrdeftext6    Value for the "usrdeftext6" column
    ' @param strusrdeftext7    Value for the "usrdeftext7" column
    ' @param strusrdeftext8    Value for the "usrdeftext8" column
    ' @param strusrdeftext9    Value for the "usrdeftext9" column
    ' @param strusrdeftext10    Value for the "usrdeftext10" column
    ' @param shtrecord_status    Value for the "record_status" column
    ' @param intcompany_id    Value for the "company_id" column
    ' @param dtdate_updated    Value for the "date_updated" column
    '
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                ByVal intasset_id As Integer, _
                ByVal strasset_tag As String, _
                ByVal strserial_number As String, _
                ByVal intitem_id As Integer, _
                ByVal intdepartment_id As Integer, _
                ByVal dtpurchase_date As DateTime?, _
                ByVal decpurchase_cost As Decimal?, _
                ByVal decsalvage_value As Decimal?, _
                ByVal intcondition_id As Integer, _
                ByVal intlocation_id As Integer?, _
                ByVal dtdepreciation_begin_date As DateTime?, _
                ByVal dtdepreciation_end_date As DateTime?, _
                ByVal dtlast_depreciation_date As DateTime?, _
                ByVal dectotal_depreciation As Decimal?, _
                ByVal deccurrent_depreciation As Decimal?, _
                ByVal decdepreciated_value As Decimal?, _
                ByVal strshould_depreciate As String, _
                ByVal strpo As String, _
                ByVal dtwarranty_begin_date As DateTime?, _
                ByVal dtwarranty_end_date As DateTime?, _
                ByVal strwarranty_provider As String, _
                ByVal stris_disposed As String, _
                ByVal stris_checked_out As String, _
                ByVal dtlast_audit_date As DateTime, _
                ByVal intparent_id As Integer, _
                ByVal strtransact_as_whole As String, _
                ByVal intlinking_indicator As Integer, _
                ByVal strlinking_is_child_checked_out As String, _
                ByVal dtusrdefdate1 As DateTime?, _
                ByVal dtusrdefdate2 As DateTime?, _
                ByVal dtusrdefdate3 As DateTime?, _
                ByVal dtusrdefdate4 As DateTime?, _
                ByVal dtusrdefdate5 As DateTime?, _
                ByVal decusrdefnumber1 As Decimal?, _
                ByVal decusrdefnumber2 As Decimal?, _
                ByVal decusrdefnumber3 As Decimal?, _
                ByVal decusrdefnumber4 As Decimal?, _
                ByVal decusrdefnumber5 As Decimal?, _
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
                ByVal shtrecord_status As Short, _
                ByVal intcompany_id As Integer?, _
                ByVal dtdate_updated As DateTime?)
        ' The column list and the VALUES list pair up by position, and each @name is matched by
        ' name to a parameter added below. Adding a column means editing both lists here and
        ' adding a parameter with the same name; otherwise the server reports an unsupplied
        ' parameter. Values travel as parameters rather than being spliced into the text, so
        ' quotes or other characters in the strings are stored literally.
        Const strSQL As String = "INSERT INTO [asset] ([asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated]) VALUES (@asset_id, @asset_tag, @serial_number, @item_id, @department_id, @purchase_date, @purchase_cost, @salvage_value, @condition_id, @location_id, @depreciation_begin_date, @depreciation_end_date, @last_depreciation_date, @total_depreciation, @current_depreciation, @depreciated_value, @should_depreciate, @po, @warranty_begin_date, @warranty_end_date, @warranty_provider, @is_disposed, @is_checked_out, @last_audit_date, @parent_id, @transact_as_whole, @linking_indicator, @linking_is_child_checked_out, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @date_updated)"
        ' Everything inside is covered, including creating the command, binding parameters and
        ' running it. Conversion errors raised while assigning values and server errors alike end
        ' in the Catch below.
        Try
            ' The command is disposed at End Using, but the caller's connection is left open for
            ' the caller. No SqlTransaction is assigned, so the connection must already be open
            ' and must not have a pending local transaction, or ExecuteNonQuery throws.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The id comes from the caller, not from the database, so the caller must meet any
                ' uniqueness the table enforces on it before calling.
                scCommand.Parameters.Add("@asset_id", SqlDbType.Int).Value = intasset_id
                ' asset_tag is bound without a Nothing check, so it is never converted to DBNull.
                ' A Nothing here leaves the parameter without a value, which SqlClient treats as
                ' not supplied. VarChar with no size set lets the provider size the parameter from
                ' the value's length.
                scCommand.Parameters.Add("@asset_tag", SqlDbType.VarChar).Value = strasset_tag
                ' Every optional argument follows this pattern: Nothing becomes DBNull.Value so
                ' the column stores SQL NULL. An empty string is not Nothing and is stored as an
                ' empty string, not NULL.
                If strserial_number Is Nothing Then
                    scCommand.Parameters.Add("@serial_number", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@serial_number", SqlDbType.VarChar).Value = strserial_number
                End If
                ' item_id and department_id are plain Integer, so they are always sent with a
                ' value. A caller cannot request NULL for them, and an unset Integer arrives as 0.
                scCommand.Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                scCommand.Parameters.Add("@department_id", SqlDbType.Int).Value = intdepartment_id
                ' For a Nullable argument, Is Nothing is true when HasValue is false; otherwise
                ' the underlying DateTime is boxed and assigned. A DateTime outside the SQL Server
                ' datetime range fails when the command runs, and stored values keep only
                ' datetime's precision of roughly three milliseconds.
                If dtpurchase_date Is Nothing Then
                    scCommand.Parameters.Add("@purchase_date", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@purchase_date", SqlDbType.DateTime).Value = dtpurchase_date
                End If
                ' Money parameters carry four decimal places, so further fractional digits do not
                ' survive. A value outside money's range fails when sent and is wrapped by the
                ' Catch below.
                If decpurchase_cost Is Nothing Then
                    scCommand.Parameters.Add("@purchase_cost", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@purchase_cost", SqlDbType.Money).Value = decpurchase_cost
                End If
                If decsalvage_value Is Nothing Then
                    scCommand.Parameters.Add("@salvage_value", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@salvage_value", SqlDbType.Money).Value = decsalvage_value
                End If
                ' condition_id is a non-nullable Integer, unlike location_id just below, so this
                ' column always receives a value.
                scCommand.Parameters.Add("@condition_id", SqlDbType.Int).Value = intcondition_id
                ' location_id is Integer?, so a caller can leave it unset. A present value such as
                ' 7 is sent as Int 7, and Nothing is sent as NULL.
                If intlocation_id Is Nothing Then
                    scCommand.Parameters.Add("@location_id", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@location_id", SqlDbType.Int).Value = intlocation_id
                End If
                ' The three depreciation dates are bound independently. Nothing here checks that
                ' the end date follows the begin date or that the last depreciation date falls
                ' between them, so any such rule must be enforced before calling.
                If dtdepreciation_begin_date Is Nothing Then
                    scCommand.Parameters.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = dtdepreciation_begin_date
                End If
                If dtdepreciation_end_date Is Nothing Then
                    scCommand.Parameters.Add("@depreciation_end_date", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@depreciation_end_date", SqlDbType.DateTime).Value = dtdepreciation_end_date
                End If
                If dtlast_depreciation_date Is Nothing Then
                    scCommand.Parameters.Add("@last_depreciation_date", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@last_depreciation_date", SqlDbType.DateTime).Value = dtlast_depreciation_date
                End If
                ' The three depreciation amounts are stored exactly as given; this method neither
                ' computes nor checks any relation among total, current and depreciated value.
                If dectotal_depreciation Is Nothing Then
                    scCommand.Parameters.Add("@total_depreciation", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@total_depreciation", SqlDbType.Money).Value = dectotal_depreciation
                End If
                If deccurrent_depreciation Is Nothing Then
                    scCommand.Parameters.Add("@current_depreciation", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@current_depreciation", SqlDbType.Money).Value = deccurrent_depreciation
                End If
                If decdepreciated_value Is Nothing Then
                    scCommand.Parameters.Add("@depreciated_value", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@depreciated_value", SqlDbType.Money).Value = decdepreciated_value
                End If
                ' A Char parameter with no size set takes its length from the value, so a
                ' one-character string is sent as char(1). A longer string is sent whole, and the
                ' server decides whether it fits the column.
                If strshould_depreciate Is Nothing Then
                    scCommand.Parameters.Add("@should_depreciate", SqlDbType.Char).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@should_depreciate", SqlDbType.Char).Value = strshould_depreciate
                End If
                ' po, like the other nullable strings, maps only Nothing to NULL; whitespace or
                ' empty text is kept.
                If strpo Is Nothing Then
                    scCommand.Parameters.Add("@po", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@po", SqlDbType.VarChar).Value = strpo
                End If
                ' The warranty begin and end dates are not compared with each other; either may be
                ' NULL while the other has a value.
                If dtwarranty_begin_date Is Nothing Then
                    scCommand.Parameters.Add("@warranty_begin_date", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@warranty_begin_date", SqlDbType.DateTime).Value = dtwarranty_begin_date
                End If
                If dtwarranty_end_date Is Nothing Then
                    scCommand.Parameters.Add("@warranty_end_date", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@warranty_end_date", SqlDbType.DateTime).Value = dtwarranty_end_date
                End If
                If strwarranty_provider Is Nothing Then
                    scCommand.Parameters.Add("@warranty_provider", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@warranty_provider", SqlDbType.VarChar).Value = strwarranty_provider
                End If
                ' is_disposed and is_checked_out accept Nothing as NULL, whereas transact_as_whole
                ' and linking_is_child_checked_out below are bound as given.
                If stris_disposed Is Nothing Then
                    scCommand.Parameters.Add("@is_disposed", SqlDbType.Char).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@is_disposed", SqlDbType.Char).Value = stris_disposed
                End If
                If stris_checked_out Is Nothing Then
                    scCommand.Parameters.Add("@is_checked_out", SqlDbType.Char).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@is_checked_out", SqlDbType.Char).Value = stris_checked_out
                End If
                ' last_audit_date is a non-nullable DateTime, so it is always sent. An unset
                ' DateTime value lies before the start of the SQL Server datetime range and makes
                ' the command fail when it runs.
                scCommand.Parameters.Add("@last_audit_date", SqlDbType.DateTime).Value = dtlast_audit_date
                ' parent_id has no NULL path, so an unset value is stored as 0.
                scCommand.Parameters.Add("@parent_id", SqlDbType.Int).Value = intparent_id
                ' transact_as_whole skips the Nothing check. A Nothing here leaves the parameter
                ' without a value, which SqlClient treats as not supplied, and the server then
                ' rejects the statement.
                scCommand.Parameters.Add("@transact_as_whole", SqlDbType.Char).Value = strtransact_as_whole
                ' linking_indicator, like parent_id, is a plain Integer and is always sent with a
                ' value.
                scCommand.Parameters.Add("@linking_indicator", SqlDbType.Int).Value = intlinking_indicator
                ' linking_is_child_checked_out has the same rule as transact_as_whole: the caller
                ' must pass a string, since Nothing is not turned into NULL.
                scCommand.Parameters.Add("@linking_is_child_checked_out", SqlDbType.Char).Value = strlinking_is_child_checked_out
                ' The five user-defined dates, five numbers and ten texts all follow the
                ' Nothing-to-DBNull rule, each bound to its own numbered parameter. Renumbering
                ' one also requires changing the matching placeholder in the SQL text.
                If dtusrdefdate1 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                End If
                If dtusrdefdate2 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                End If
                If dtusrdefdate3 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                End If
                If dtusrdefdate4 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                End If
                If dtusrdefdate5 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                End If
                ' Decimal parameters have no precision or scale set, so both are inferred from
                ' each value. For example, 123.45 is sent with scale 2, and the server converts it
                ' to the column's declared type.
                If decusrdefnumber1 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                End If
                If decusrdefnumber2 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                End If
                If decusrdefnumber3 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                End If
                If decusrdefnumber4 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                End If
                If decusrdefnumber5 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                End If
                ' The user-defined text parameters are VarChar with no size, so each is sized from
                ' its own value's length.
                If strusrdeftext1 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                End If
                If strusrdeftext2 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                End If
                If strusrdeftext3 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                End If
                If strusrdeftext4 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                End If
                If strusrdeftext5 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                End If
                If strusrdeftext6 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                End If
                If strusrdeftext7 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                End If
                If strusrdeftext8 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                End If
                If strusrdeftext9 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                End If
                If strusrdeftext10 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                End If
                ' record_status is a Short bound as SmallInt, so the two share the same range, and
                ' it is always sent with a value.
                scCommand.Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                ' company_id is Integer?, so Nothing stores NULL and a present value is sent as
                ' Int.
                If intcompany_id Is Nothing Then
                    scCommand.Parameters.Add("@company_id", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                End If
                ' date_updated comes from the caller and is not set by this method. Nothing stores
                ' NULL, and this code fills in no current time.
                If dtdate_updated Is Nothing Then
                    scCommand.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                End If
                ' Runs the single INSERT. The affected-row count it returns is discarded, so
                ' success is shown only by returning without an exception.
                scCommand.ExecuteNonQuery()
            End Using
        Catch excError As Exception
            ' Every exception is rethrown as ApplicationException, whether a SqlException, a
            ' conversion error or a wrong connection state. The message names the method and
            ' table, and the original is kept as InnerException. Callers that need the SQL error
            ' number must read InnerException rather than catch SqlException.
            Throw New ApplicationException("clsasset.Insert: Error inserting record to table ""asset"": " & excError.Message, excError)
        End Try
    End Sub

End Class
