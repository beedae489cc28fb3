' Adds one row to the asset table through a caller-supplied SqlConnection and returns the identity
' value the database generated for that row. Insert builds one parameterized INSERT with a column
' for each argument after the connection and binds each argument under a matching @name. Nothing
' in a nullable or string argument becomes DBNull, so that column stores NULL. Right after the
' insert, a second command on the same connection runs SELECT @@Identity to read the new key. The
' two commands share only the connection, which the method neither opens nor closes, and any
' failure reaches the caller as an ApplicationException wrapping the original error.
Partial Friend NotInheritable Class clsasset

#Region "Insert method"

    ''' <summary>
    ''' Arguments follow the order of the INSERT column list. Date?, Decimal?, Integer? and most
    ''' String arguments may be Nothing to store NULL. The plain Integer, Short and Date arguments,
    ''' and strasset_tag, strtransact_as_whole and strlinking_is_child_checked_out, are bound
    ''' exactly as given. The connection must already be open, because neither command opens it, and
    ''' the caller keeps ownership of it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal strasset_tag As String, _
                                            ByVal strserial_number As String, _
                                            ByVal intitem_id As Integer, _
                                            ByVal intdepartment_id As Integer, _
                                            ByVal dtpurchase_date As Date?, _
                                            ByVal decpurchase_cost As Decimal?, _
                                            ByVal decsalvage_value As Decimal?, _
                                            ByVal intcondition_id As Integer, _
                                            ByVal intlocation_id As Integer?, _
                                            ByVal dtdepreciation_begin_date As Date?, _
                                            ByVal dtdepreciation_end_date As Date?, _
                                            ByVal dtlast_depreciation_date As Date?, _
                                            ByVal dectotal_depreciation As Decimal?, _
                                            ByVal deccurrent_depreciation As Decimal?, _
                                            ByVal decdepreciated_value As Decimal?, _
                                            ByVal strshould_depreciate As String, _
                                            ByVal strpo As String, _
                                            ByVal dtwarranty_begin_date As Date?, _
                                            ByVal dtwarranty_end_date As Date?, _
                                            ByVal strwarranty_provider As String, _
                                            ByVal stris_disposed As String, _
                                            ByVal stris_checked_out As String, _
                                            ByVal dtlast_audit_date As Date, _
                                            ByVal intparent_id As Integer, _
                                            ByVal strtransact_as_whole As String, _
                                            ByVal intlinking_indicator As Integer, _
                                            ByVal strlinking_is_child_checked_out As String, _
                                            ByVal dtusrdefdate1 As Date?, _
                                            ByVal dtusrdefdate2 As Date?, _
                                            ByVal dtusrdefdate3 As Date?, _
                                            ByVal dtusrdefdate4 As Date?, _
                                            ByVal dtusrdefdate5 As Date?, _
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
                                            ByVal dtdate_updated As Date?) As Integer

        ' Declared outside the inner Try so that its Finally block can still reach the command and
        ' dispose it.
        Dim cmdToExecute As SqlClient.SqlCommand
        Dim strSQL As String
        ' Receives the identity read back after the insert, and this is the value the function
        ' returns.
        Dim intAssetId As Integer

        ' The outer Try covers both the insert and the identity lookup, so an error in either one
        ' is wrapped by the single Catch at the end.
        Try

            'Setup insert statement
            strSQL = "INSERT INTO [asset] ([asset_tag], [serial_number], [item_id], [department_id], " & _
                     "[purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], " & _
                     "[depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], " & _
                     "[total_depreciation], [current_depreciation], [depreciated_value], " & _
                     "[should_depreciate], [po], [warranty_begin_date], [warranty_end_date], " & _
                     "[warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], " & _
                     "[parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], " & _
                     "[usrdefdate1], [usrdefdate2], " & _
                     "[usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], " & _
                     "[usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], " & _
                     "[usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], " & _
                     "[usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], " & _
                     "[company_id], [date_updated]) " & _
                     "VALUES (@asset_tag, @serial_number, @item_id, @department_id, @purchase_date, " & _
                     "@purchase_cost, @salvage_value, @condition_id, @location_id, " & _
                     "@depreciation_begin_date, @depreciation_end_date, @last_depreciation_date, " & _
                     "@total_depreciation, @current_depreciation, @depreciated_value, " & _
                     "@should_depreciate, @po, @warranty_begin_date, @warranty_end_date, " & _
                     "@warranty_provider, @is_disposed, @is_checked_out, @last_audit_date, " & _
                     "@parent_id, @transact_as_whole, @linking_indicator, @linking_is_child_checked_out, " & _
                     "@usrdefdate1, @usrdefdate2, " & _
                     "@usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, " & _
                     "@usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, " & _
                     "@usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, " & _
                     "@usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, " & _
                     "@company_id, @date_updated)"

            ' The SQL text is fixed and every value travels as a parameter, so argument contents
            ' are never spliced into the statement. The command runs on the caller's connection.
            cmdToExecute = New SqlClient.SqlCommand(strSQL, scConnection)

            ' The inner Try makes sure the insert command is disposed even when binding or
            ' execution throws; the exception then carries on to the outer Catch.
            Try

                ' SqlClient matches parameters to the SQL text by name, not by position. Each name
                ' added here must match an @placeholder above exactly; a placeholder with no
                ' parameter makes the server reject the statement.
                With cmdToExecute.Parameters
                    ' Bound without a Nothing check. A Nothing string leaves the parameter with no
                    ' value, SqlClient does not send it, and the statement fails, so callers must
                    ' always supply an asset tag.
                    .Add("@asset_tag", SqlDbType.VarChar).Value = strasset_tag
                    ' Only DBNull.Value is sent as SQL NULL, which is why Nothing is swapped for
                    ' it. The same test-then-bind pattern repeats for every optional column below.
                    If strserial_number Is Nothing Then
                        .Add("@serial_number", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@serial_number", SqlDbType.VarChar).Value = strserial_number
                    End If
                    ' A plain Integer cannot be Nothing, so 0 is stored as 0, not NULL. The same
                    ' holds for the department and condition arguments.
                    .Add("@item_id", SqlDbType.Int).Value = intitem_id
                    .Add("@department_id", SqlDbType.Int).Value = intdepartment_id
                    ' For a Date? argument, Is Nothing is true when it holds no value; otherwise
                    ' the underlying Date is boxed and sent.
                    If dtpurchase_date Is Nothing Then
                        .Add("@purchase_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@purchase_date", SqlDbType.DateTime).Value = dtpurchase_date
                    End If
                    ' Money parameters take Decimal values. For example, a decpurchase_cost of
                    ' 250.75 goes out as money 250.75, while Nothing becomes NULL.
                    If decpurchase_cost Is Nothing Then
                        .Add("@purchase_cost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@purchase_cost", SqlDbType.Money).Value = decpurchase_cost
                    End If
                    If decsalvage_value Is Nothing Then
                        .Add("@salvage_value", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@salvage_value", SqlDbType.Money).Value = decsalvage_value
                    End If
                    .Add("@condition_id", SqlDbType.Int).Value = intcondition_id
                    ' Unlike intitem_id and intdepartment_id, intlocation_id is Integer?, so it is
                    ' the only one of these identifiers that can be stored as NULL.
                    If intlocation_id Is Nothing Then
                        .Add("@location_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@location_id", SqlDbType.Int).Value = intlocation_id
                    End If
                    ' The three depreciation dates are bound independently and are not compared
                    ' with each other here, so any rule about their order rests with the caller or
                    ' the database.
                    If dtdepreciation_begin_date Is Nothing Then
                        .Add("@depreciation_begin_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@depreciation_begin_date", SqlDbType.DateTime).Value = dtdepreciation_begin_date
                    End If
                    If dtdepreciation_end_date Is Nothing Then
                        .Add("@depreciation_end_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@depreciation_end_date", SqlDbType.DateTime).Value = dtdepreciation_end_date
                    End If
                    If dtlast_depreciation_date Is Nothing Then
                        .Add("@last_depreciation_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@last_depreciation_date", SqlDbType.DateTime).Value = dtlast_depreciation_date
                    End If
                    ' The total, current and depreciated amounts are stored exactly as supplied;
                    ' this method does not derive any one of them from the others.
                    If dectotal_depreciation Is Nothing Then
                        .Add("@total_depreciation", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@total_depreciation", SqlDbType.Money).Value = dectotal_depreciation
                    End If
                    If deccurrent_depreciation Is Nothing Then
                        .Add("@current_depreciation", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@current_depreciation", SqlDbType.Money).Value = deccurrent_depreciation
                    End If
                    If decdepreciated_value Is Nothing Then
                        .Add("@depreciated_value", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@depreciated_value", SqlDbType.Money).Value = decdepreciated_value
                    End If
                    ' Flag columns like this one use SqlDbType.Char with no explicit size, so
                    ' SqlClient takes the size from the length of the string passed.
                    If strshould_depreciate Is Nothing Then
                        .Add("@should_depreciate", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Add("@should_depreciate", SqlDbType.Char).Value = strshould_depreciate
                    End If
                    If strpo Is Nothing Then
                        .Add("@po", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@po", SqlDbType.VarChar).Value = strpo
                    End If
                    If dtwarranty_begin_date Is Nothing Then
                        .Add("@warranty_begin_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@warranty_begin_date", SqlDbType.DateTime).Value = dtwarranty_begin_date
                    End If
                    If dtwarranty_end_date Is Nothing Then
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
                    ' last_audit_date is a non-nullable Date. An unassigned Date holds the type's
                    ' default value, which is below the lowest value SqlDbType.DateTime accepts,
                    ' so such a call fails when the command executes.
                    .Add("@last_audit_date", SqlDbType.DateTime).Value = dtlast_audit_date
                    ' intparent_id and intlinking_indicator are always sent as numbers; this
                    ' method has no way to store NULL in those columns.
                    .Add("@parent_id", SqlDbType.Int).Value = intparent_id
                    ' Like the asset tag, these two Char values are bound without a Nothing check
                    ' and must be supplied by the caller.
                    .Add("@transact_as_whole", SqlDbType.Char).Value = strtransact_as_whole
                    .Add("@linking_indicator", SqlDbType.Int).Value = intlinking_indicator
                    .Add("@linking_is_child_checked_out", SqlDbType.Char).Value = strlinking_is_child_checked_out
                    ' The five user-defined date columns follow the same pattern: a missing value
                    ' becomes NULL, a present one is sent as DateTime.
                    If dtusrdefdate1 Is Nothing Then
                        .Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                    End If
                    If dtusrdefdate2 Is Nothing Then
                        .Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                    End If
                    If dtusrdefdate3 Is Nothing Then
                        .Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                    End If
                    If dtusrdefdate4 Is Nothing Then
                        .Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                    End If
                    If dtusrdefdate5 Is Nothing Then
                        .Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                    End If
                    ' SqlDbType.Decimal is used without a precision or scale, so SqlClient infers
                    ' both from each value. For example, 12.5 is sent with scale 1, and 100 with
                    ' scale 0.
                    If decusrdefnumber1 Is Nothing Then
                        .Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                    End If
                    If decusrdefnumber2 Is Nothing Then
                        .Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                    End If
                    If decusrdefnumber3 Is Nothing Then
                        .Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                    End If
                    If decusrdefnumber4 Is Nothing Then
                        .Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                    End If
                    If decusrdefnumber5 Is Nothing Then
                        .Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                    End If
                    ' The ten user-defined text columns are sent as VarChar, which is non-Unicode
                    ' text; a Nothing stores NULL, but an empty string is sent as an empty string.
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
                    ' record_status is a Short bound as SmallInt, and it has no NULL path.
                    .Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                    ' company_id is Integer?, so a row can be inserted without a company and that
                    ' column is left NULL.
                    If intcompany_id Is Nothing Then
                        .Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@company_id", SqlDbType.Int).Value = intcompany_id
                    End If
                    ' date_updated is not generated here; the caller supplies it, and Nothing
                    ' stores NULL.
                    If dtdate_updated Is Nothing Then
                        .Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                    End If
                End With

                ' Runs the insert and ignores the returned row count. An error such as a
                ' constraint violation is thrown here, before any identity is read.
                cmdToExecute.ExecuteNonQuery()

            Finally
                ' Disposing releases only this command; the connection stays open for the identity
                ' query that follows.
                If Not cmdToExecute Is Nothing Then
                    cmdToExecute.Dispose()
                End If

            End Try

            'Get the newly added record back in order to get the unique id
            Using cmdGetIdentity As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' @@Identity returns the last identity value generated in this connection's
                ' session, so it must run on the same connection right after the insert. The
                ' server returns a numeric value that CInt converts: Decimal 1042 becomes Integer
                ' 1042. If no identity was produced, the result is DBNull and CInt throws, and the
                ' Catch below wraps that error.
                intAssetId = CInt(cmdGetIdentity.ExecuteScalar)
            End Using

        Catch ex As Exception
            ' Every exception from binding, execution, the identity read or the conversion is
            ' rethrown as an ApplicationException. Its message names the method and table and
            ' appends the original message, and the original stays available as InnerException.
            Throw New ApplicationException("clsasset.Insert: Error inserting record to table ""asset"": " & ex.Message, ex)
        End Try

        ' Reached only when both commands succeeded, so the value returned is the identity just
        ' read back.
        Return intAssetId

    End Function

#End Region

End Class
