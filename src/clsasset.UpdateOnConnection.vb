' Both overloads of Update change one existing row of the asset table by reading it, editing it in
' memory and writing it back. A parameterised SELECT fetches the row by asset_id into a DataTable,
' and a SqlCommandBuilder attached to the adapter derives the UPDATE from that SELECT's schema.
' The adapter's Update then pushes the edited row to the server. The first overload overwrites
' every selected column from typed arguments, turning Nothing or valueless nullables into SQL
' NULL. The second changes only the columns named by the SqlParameters it is given. A missing row
' and any other failure both reach the caller as an ApplicationException that keeps the original
' error as its InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsasset

    ''' <summary>Updates a record in the "asset" table.</summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal intasset_id As Integer, _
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
        ByVal dtdate_updated As Date?)

        ' dtb holds the single fetched row, and the edits to it are what the adapter later writes
        ' back.
        Dim dtb As DataTable
        Dim strSQL As String
        Dim scmdUpdate As SqlCommand
        Dim sdaUpdate As SqlDataAdapter
        Dim scbUpdate As SqlCommandBuilder

        ' The Try also covers the "not found" throw below, so that exception is wrapped too. The
        ' caller then sees the message "clsasset.Update: Error updating record in table "asset":
        ' Record not found in table "asset".".
        Try

            ' SqlCommandBuilder can only generate an UPDATE if this SELECT returns a key column,
            ' here asset_id, for the WHERE clause. A column left out of this list can never be
            ' written by this overload.
            strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"
            ' The command runs on the caller's connection. If that connection is closed, the
            ' adapter's Fill and Update open it and close it again for each call.
            scmdUpdate = New SqlCommand(strSQL, scConnection)
            Using scmdUpdate
                ' The same @asset_id value filters the SELECT and is written back unchanged to the
                ' asset_id column further down.
                scmdUpdate.Parameters.AddWithValue("@asset_id", intasset_id)
                sdaUpdate = New SqlDataAdapter(scmdUpdate)
                Using sdaUpdate
                    ' The builder makes its UPDATE command lazily when sdaUpdate.Update runs. For
                    ' that reason it stays undisposed until after the Update call inside this
                    ' Using block.
                    scbUpdate = New SqlCommandBuilder(sdaUpdate)
                    Using scbUpdate
                        dtb = New DataTable("asset")
                        ' Fill loads the schema and the matching rows. Only Rows(0) is edited, so
                        ' if more than one row shares the id, the extra rows are left as read.
                        sdaUpdate.Fill(dtb)
                        ' A row count of zero means the id does not exist, and nothing is sent to
                        ' the server in that case.
                        If dtb.Rows.Count > 0 Then
                            dtb.Rows(0)("asset_id") = intasset_id
                            ' asset_tag is assigned with no Nothing-to-DBNull check, unlike
                            ' serial_number just below.
                            dtb.Rows(0)("asset_tag") = strasset_tag
                            ' A Nothing string becomes DBNull, which is stored as SQL NULL, while
                            ' an empty string "" is not Nothing and is stored as an empty value.
                            ' For example, strserial_number = Nothing gives NULL and
                            ' strserial_number = "" gives ''.
                            If strserial_number Is Nothing Then
                                dtb.Rows(0)("serial_number") = DBNull.Value
                            Else
                                dtb.Rows(0)("serial_number") = strserial_number
                            End If
                            dtb.Rows(0)("item_id") = intitem_id
                            dtb.Rows(0)("department_id") = intdepartment_id
                            ' Nullable arguments follow one rule. HasValue False writes NULL, and
                            ' otherwise the wrapped value is stored. For example, dtpurchase_date
                            ' = Nothing gives NULL, while a date argument stores that date.
                            If Not dtpurchase_date.HasValue Then
                                dtb.Rows(0)("purchase_date") = DBNull.Value
                            Else
                                dtb.Rows(0)("purchase_date") = dtpurchase_date
                            End If
                            If Not decpurchase_cost.HasValue Then
                                dtb.Rows(0)("purchase_cost") = DBNull.Value
                            Else
                                dtb.Rows(0)("purchase_cost") = decpurchase_cost
                            End If
                            If Not decsalvage_value.HasValue Then
                                dtb.Rows(0)("salvage_value") = DBNull.Value
                            Else
                                dtb.Rows(0)("salvage_value") = decsalvage_value
                            End If
                            ' condition_id, like item_id and department_id, is a plain Integer, so
                            ' this overload always writes a number and can never set it to NULL.
                            dtb.Rows(0)("condition_id") = intcondition_id
                            If Not intlocation_id.HasValue Then
                                dtb.Rows(0)("location_id") = DBNull.Value
                            Else
                                dtb.Rows(0)("location_id") = intlocation_id
                            End If
                            If Not dtdepreciation_begin_date.HasValue Then
                                dtb.Rows(0)("depreciation_begin_date") = DBNull.Value
                            Else
                                dtb.Rows(0)("depreciation_begin_date") = dtdepreciation_begin_date
                            End If
                            If Not dtdepreciation_end_date.HasValue Then
                                dtb.Rows(0)("depreciation_end_date") = DBNull.Value
                            Else
                                dtb.Rows(0)("depreciation_end_date") = dtdepreciation_end_date
                            End If
                            If Not dtlast_depreciation_date.HasValue Then
                                dtb.Rows(0)("last_depreciation_date") = DBNull.Value
                            Else
                                dtb.Rows(0)("last_depreciation_date") = dtlast_depreciation_date
                            End If
                            If Not dectotal_depreciation.HasValue Then
                                dtb.Rows(0)("total_depreciation") = DBNull.Value
                            Else
                                dtb.Rows(0)("total_depreciation") = dectotal_depreciation
                            End If
                            If Not deccurrent_depreciation.HasValue Then
                                dtb.Rows(0)("current_depreciation") = DBNull.Value
                            Else
                                dtb.Rows(0)("current_depreciation") = deccurrent_depreciation
                            End If
                            If Not decdepreciated_value.HasValue Then
                                dtb.Rows(0)("depreciated_value") = DBNull.Value
                            Else
                                dtb.Rows(0)("depreciated_value") = decdepreciated_value
                            End If
                            ' should_depreciate is a string column, and Nothing maps to NULL
                            ' exactly as for serial_number.
                            If strshould_depreciate Is Nothing Then
                                dtb.Rows(0)("should_depreciate") = DBNull.Value
                            Else
                                dtb.Rows(0)("should_depreciate") = strshould_depreciate
                            End If
                            If strpo Is Nothing Then
                                dtb.Rows(0)("po") = DBNull.Value
                            Else
                                dtb.Rows(0)("po") = strpo
                            End If
                            If Not dtwarranty_begin_date.HasValue Then
                                dtb.Rows(0)("warranty_begin_date") = DBNull.Value
                            Else
                                dtb.Rows(0)("warranty_begin_date") = dtwarranty_begin_date
                            End If
                            If Not dtwarranty_end_date.HasValue Then
                                dtb.Rows(0)("warranty_end_date") = DBNull.Value
                            Else
                                dtb.Rows(0)("warranty_end_date") = dtwarranty_end_date
                            End If
                            If strwarranty_provider Is Nothing Then
                                dtb.Rows(0)("warranty_provider") = DBNull.Value
                            Else
                                dtb.Rows(0)("warranty_provider") = strwarranty_provider
                            End If
                            ' The is_disposed and is_checked_out flags are strings, so any
                            ' non-Nothing text, including "", is written as given.
                            If stris_disposed Is Nothing Then
                                dtb.Rows(0)("is_disposed") = DBNull.Value
                            Else
                                dtb.Rows(0)("is_disposed") = stris_disposed
                            End If
                            If stris_checked_out Is Nothing Then
                                dtb.Rows(0)("is_checked_out") = DBNull.Value
                            Else
                                dtb.Rows(0)("is_checked_out") = stris_checked_out
                            End If
                            ' last_audit_date is a non-nullable Date parameter, so this overload
                            ' cannot clear it. A caller passing Nothing actually passes Date's
                            ' default value, 1/1/0001.
                            dtb.Rows(0)("last_audit_date") = dtlast_audit_date
                            ' parent_id, transact_as_whole, linking_indicator and
                            ' linking_is_child_checked_out are copied straight from the arguments
                            ' with no null handling.
                            dtb.Rows(0)("parent_id") = intparent_id
                            dtb.Rows(0)("transact_as_whole") = strtransact_as_whole
                            dtb.Rows(0)("linking_indicator") = intlinking_indicator
                            dtb.Rows(0)("linking_is_child_checked_out") = strlinking_is_child_checked_out
                            ' The five user-defined date columns, then the numbers and texts,
                            ' repeat the same null rule column by column.
                            If Not dtusrdefdate1.HasValue Then
                                dtb.Rows(0)("usrdefdate1") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefdate1") = dtusrdefdate1
                            End If
                            If Not dtusrdefdate2.HasValue Then
                                dtb.Rows(0)("usrdefdate2") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefdate2") = dtusrdefdate2
                            End If
                            If Not dtusrdefdate3.HasValue Then
                                dtb.Rows(0)("usrdefdate3") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefdate3") = dtusrdefdate3
                            End If
                            If Not dtusrdefdate4.HasValue Then
                                dtb.Rows(0)("usrdefdate4") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefdate4") = dtusrdefdate4
                            End If
                            If Not dtusrdefdate5.HasValue Then
                                dtb.Rows(0)("usrdefdate5") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefdate5") = dtusrdefdate5
                            End If
                            If Not decusrdefnumber1.HasValue Then
                                dtb.Rows(0)("usrdefnumber1") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefnumber1") = decusrdefnumber1
                            End If
                            If Not decusrdefnumber2.HasValue Then
                                dtb.Rows(0)("usrdefnumber2") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefnumber2") = decusrdefnumber2
                            End If
                            If Not decusrdefnumber3.HasValue Then
                                dtb.Rows(0)("usrdefnumber3") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefnumber3") = decusrdefnumber3
                            End If
                            If Not decusrdefnumber4.HasValue Then
                                dtb.Rows(0)("usrdefnumber4") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefnumber4") = decusrdefnumber4
                            End If
                            If Not decusrdefnumber5.HasValue Then
                                dtb.Rows(0)("usrdefnumber5") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdefnumber5") = decusrdefnumber5
                            End If
                            If strusrdeftext1 Is Nothing Then
                                dtb.Rows(0)("usrdeftext1") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext1") = strusrdeftext1
                            End If
                            If strusrdeftext2 Is Nothing Then
                                dtb.Rows(0)("usrdeftext2") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext2") = strusrdeftext2
                            End If
                            If strusrdeftext3 Is Nothing Then
                                dtb.Rows(0)("usrdeftext3") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext3") = strusrdeftext3
                            End If
                            If strusrdeftext4 Is Nothing Then
                                dtb.Rows(0)("usrdeftext4") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext4") = strusrdeftext4
                            End If
                            If strusrdeftext5 Is Nothing Then
                                dtb.Rows(0)("usrdeftext5") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext5") = strusrdeftext5
                            End If
                            If strusrdeftext6 Is Nothing Then
                                dtb.Rows(0)("usrdeftext6") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext6") = strusrdeftext6
                            End If
                            If strusrdeftext7 Is Nothing Then
                                dtb.Rows(0)("usrdeftext7") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext7") = strusrdeftext7
                            End If
                            If strusrdeftext8 Is Nothing Then
                                dtb.Rows(0)("usrdeftext8") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext8") = strusrdeftext8
                            End If
                            If strusrdeftext9 Is Nothing Then
                                dtb.Rows(0)("usrdeftext9") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext9") = strusrdeftext9
                            End If
                            If strusrdeftext10 Is Nothing Then
                                dtb.Rows(0)("usrdeftext10") = DBNull.Value
                            Else
                                dtb.Rows(0)("usrdeftext10") = strusrdeftext10
                            End If
                            ' record_status takes a Short, so the DataTable column must accept a
                            ' 16-bit value; a value of the wrong type fails at the assignment and
                            ' is wrapped below.
                            dtb.Rows(0)("record_status") = shtrecord_status
                            If Not intcompany_id.HasValue Then
                                dtb.Rows(0)("company_id") = DBNull.Value
                            Else
                                dtb.Rows(0)("company_id") = intcompany_id
                            End If
                            If Not dtdate_updated.HasValue Then
                                dtb.Rows(0)("date_updated") = DBNull.Value
                            Else
                                dtb.Rows(0)("date_updated") = dtdate_updated
                            End If
                            ' Update sends an UPDATE for the modified row. Under the builder's
                            ' default conflict option, the WHERE clause compares the original
                            ' values read by Fill. If another writer changed the row in between,
                            ' no row matches, and the resulting concurrency exception is wrapped
                            ' below.
                            sdaUpdate.Update(dtb)
                        Else
                            ' This throw lands in the Catch of the same method, so callers never
                            ' receive it unwrapped.
                            Throw New ApplicationException("Record not found in table ""asset"".")
                        End If
                    End Using
                End Using
            End Using

        Catch exError As Exception

            ' The original exception is passed as InnerException, so its type and stack trace stay
            ' available; only the message text is prefixed.
            Throw New ApplicationException("clsasset.Update: Error updating record in table ""asset"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>Updates a record in the "asset" table.</summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal intasset_id As Integer, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' spParam is reused for each entry of aspParams, and only its ParameterName and Value are
        ' read.
        Dim dtb As DataTable
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim scmdUpdate As SqlCommand
        Dim sdaUpdate As SqlDataAdapter
        Dim scbUpdate As SqlCommandBuilder

        Try

            ' This SELECT matches the one in the first overload, so both overloads can write the
            ' same set of columns.
            strSQL = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"
            scmdUpdate = New SqlCommand(strSQL, scConnection)
            Using scmdUpdate
                ' As above, @asset_id selects the row. Unlike the first overload, asset_id is
                ' written only if the caller passes it among aspParams.
                scmdUpdate.Parameters.AddWithValue("@asset_id", intasset_id)
                sdaUpdate = New SqlDataAdapter(scmdUpdate)
                Using sdaUpdate
                    scbUpdate = New SqlCommandBuilder(sdaUpdate)
                    Using scbUpdate
                        dtb = New DataTable("asset")
                        ' The columns the caller does not name keep the values Fill read, so a
                        ' partial update leaves the rest of the row as it is.
                        sdaUpdate.Fill(dtb)
                        If dtb.Rows.Count > 0 Then
                            ' Each parameter names one column by its ParameterName with "@"
                            ' trimmed from both ends. For example, "@po" and "po" both address the
                            ' po column. If two parameters name the same column, the later one
                            ' wins. With an empty array nothing is changed, and Update then sends
                            ' no command.
                            For Each spParam In aspParams
                                ' A Value of Nothing becomes DBNull. A Value that already is
                                ' DBNull.Value takes the Else branch and is stored as NULL too.
                                If spParam.Value Is Nothing Then
                                    ' A name that matches no column makes the DataRow indexer
                                    ' throw before Update runs, so none of the listed changes
                                    ' reaches the server.
                                    dtb.Rows(0)(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    ' The DataColumn converts the value to its own type. For
                                    ' example, passing "abc" for item_id throws here, and that
                                    ' error is wrapped below. SqlDbType, Size and Direction on the
                                    ' parameter play no part.
                                    dtb.Rows(0)(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                End If
                            Next
                            ' Only the row's in-memory changes are written, using the same
                            ' builder-generated UPDATE and the same concurrency check as the first
                            ' overload.
                            sdaUpdate.Update(dtb)
                        Else
                            ' As in the first overload, a missing id is reported through the
                            ' wrapping Catch rather than directly.
                            Throw New ApplicationException("Record not found in table ""asset"".")
                        End If
                    End Using
                End Using
            End Using

        Catch exError As Exception

            ' The wrapper message has the same prefix in both overloads, so a caller cannot tell
            ' from the text alone which overload failed.
            Throw New ApplicationException("clsasset.Update: Error updating record in table ""asset"": " & exError.Message, exError)

        End Try

    End Sub

End Class
