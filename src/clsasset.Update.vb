' Updates one row of the asset table, found by asset_id, by reading it, changing it in memory and
' writing it back. Both Update overloads run the same SELECT into a DataTable and change fields of
' the fetched row. They then let a SqlCommandBuilder attached to the SqlDataAdapter generate the
' UPDATE statement that dad.Update sends. The first overload overwrites every selected column from
' typed arguments, while the second changes only the columns named by the SqlParameter objects it
' receives. Each call opens and disposes its own connection from gConnectionString, and every
' failure, including a missing row, reaches the caller as an ApplicationException.
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsasset


#Region "UPDATE FUNCTION: Update a record in table ""asset"" using explicit parameters (the SQL command is auto-generated)."
    ' ******************************************************************************************************
    ' Function "Update". Updates a record in a table named asset using explicit parameters 
    ' (the SQL command is auto-generated).
    ' (Auto-generated).
    ' ******************************************************************************************************
    Friend Shared Sub Update(ByVal intasset_id As Integer, _
            ByVal strasset_tag As String, _
            ByVal strserial_number As String, _
            ByVal intitem_id As Integer, _
            ByVal intdepartment_id As Integer, _
            ByVal dtpurchase_date As Nullable(Of DateTime), _
            ByVal decpurchase_cost As Nullable(Of Decimal), _
            ByVal decsalvage_value As Nullable(Of Decimal), _
            ByVal intcondition_id As Integer, _
            ByVal intlocation_id As Nullable(Of Integer), _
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
            ByVal dtlast_audit_date As Date, _
            ByVal intparent_id As Integer, _
            ByVal strtransact_as_whole As String, _
            ByVal intlinking_indicator As Integer, _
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
            ByVal shtrecord_status As Short, _
            ByVal intcompany_id As Nullable(Of Integer), _
            ByVal dtdate_updated As Nullable(Of DateTime))
        ' Holds the fetched row. Only Rows(0) is edited, and dad.Update sends only rows whose
        ' RowState has become Modified.
        Dim dtb As DataTable
        ' The same query text serves as the SELECT command and as the source from which the
        ' builder derives the UPDATE.
        Dim strSQL As String

        ' Everything from building the query to dad.Update sits inside this Try, so the Catch
        ' below wraps any exception raised on the way.
        Try
            ' The column list sets what is read and which columns the generated UPDATE can write,
            ' so a table column left out here cannot be set by either overload. The builder also
            ' needs a primary key or unique column among these to build the UPDATE's WHERE clause.
            strSQL = _
                "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], " & _
                        "[salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], " & _
                        "[last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], " & _
                        "[should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], " & _
                        "[is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], " & _
                        "[linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], " & _
                        "[usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], " & _
                        "[usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], " & _
                        "[usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], " & _
                        "[company_id], [date_updated] " & _
                    "FROM [asset] " & _
                    "WHERE [asset_id] = @asset_id"
            ' Using disposes the connection even when an exception leaves the block, so a failed
            ' update does not leave it open.
            Using cnn As New SqlConnection(gConnectionString)
                ' The connection is opened before Fill, so Fill and dad.Update reuse it as it
                ' stands instead of opening and closing it around each call.
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' The id is bound as a parameter rather than concatenated into strSQL.
                    ' AddWithValue infers an int parameter from the Integer argument.
                    cmd.Parameters.AddWithValue("@asset_id", intasset_id)
                    Using dad As New SqlDataAdapter(cmd)
                        ' Constructing the builder hooks it to dad, and dad.Update uses it to
                        ' generate the UPDATE command. cmb is never read, but it must stay alive
                        ' until dad.Update has run, which this nesting guarantees.
                        Using cmb As New SqlCommandBuilder(dad)
                            ' The table is created fresh on each call, so no row state carries
                            ' over between calls.
                            dtb = New DataTable("asset")
                            ' Fill loads the matching row with RowState Unchanged and keeps its
                            ' original values. The generated UPDATE uses those original values in
                            ' its WHERE clause.
                            dad.Fill(dtb)
                            ' With no matching row, the ApplicationException below is caught by
                            ' this method's own Catch and wrapped again. The caller then sees:
                            ' clsasset.Update: Error updating record in table "asset": Record not
                            ' found in table "asset".
                            If dtb.Rows.Count > 0 Then
                                ' The row was found by this id, so this writes back an equal
                                ' value. Assigning an item still marks the row Modified, which is
                                ' what makes dad.Update send it.
                                dtb.Rows(0).Item("asset_id") = intasset_id
                                dtb.Rows(0).Item("asset_tag") = strasset_tag
                                ' A string argument of Nothing is stored as DBNull, so the column
                                ' becomes SQL NULL instead of the assignment receiving a null
                                ' reference.
                                If strserial_number Is Nothing Then
                                    dtb.Rows(0).Item("serial_number") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("serial_number") = strserial_number
                                End If
                                ' item_id and department_id are plain Integers with no Nothing
                                ' branch, so this overload always writes a number to them and
                                ' cannot set them to NULL.
                                dtb.Rows(0).Item("item_id") = intitem_id
                                dtb.Rows(0).Item("department_id") = intdepartment_id
                                ' For a Nullable(Of T) argument, Is Nothing is true when HasValue
                                ' is False; otherwise the underlying DateTime or Decimal is boxed
                                ' and stored. Every optional date and number column below repeats
                                ' this pattern.
                                If dtpurchase_date Is Nothing Then
                                    dtb.Rows(0).Item("purchase_date") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("purchase_date") = dtpurchase_date
                                End If
                                If decpurchase_cost Is Nothing Then
                                    dtb.Rows(0).Item("purchase_cost") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("purchase_cost") = decpurchase_cost
                                End If
                                If decsalvage_value Is Nothing Then
                                    dtb.Rows(0).Item("salvage_value") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("salvage_value") = decsalvage_value
                                End If
                                ' condition_id has no Nothing branch, unlike location_id just
                                ' below, so this overload always writes a value to it.
                                dtb.Rows(0).Item("condition_id") = intcondition_id
                                If intlocation_id Is Nothing Then
                                    dtb.Rows(0).Item("location_id") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("location_id") = intlocation_id
                                End If
                                If dtdepreciation_begin_date Is Nothing Then
                                    dtb.Rows(0).Item("depreciation_begin_date") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("depreciation_begin_date") = dtdepreciation_begin_date
                                End If
                                If dtdepreciation_end_date Is Nothing Then
                                    dtb.Rows(0).Item("depreciation_end_date") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("depreciation_end_date") = dtdepreciation_end_date
                                End If
                                If dtlast_depreciation_date Is Nothing Then
                                    dtb.Rows(0).Item("last_depreciation_date") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("last_depreciation_date") = dtlast_depreciation_date
                                End If
                                If dectotal_depreciation Is Nothing Then
                                    dtb.Rows(0).Item("total_depreciation") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("total_depreciation") = dectotal_depreciation
                                End If
                                If deccurrent_depreciation Is Nothing Then
                                    dtb.Rows(0).Item("current_depreciation") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("current_depreciation") = deccurrent_depreciation
                                End If
                                If decdepreciated_value Is Nothing Then
                                    dtb.Rows(0).Item("depreciated_value") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("depreciated_value") = decdepreciated_value
                                End If
                                If strshould_depreciate Is Nothing Then
                                    dtb.Rows(0).Item("should_depreciate") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("should_depreciate") = strshould_depreciate
                                End If
                                If strpo Is Nothing Then
                                    dtb.Rows(0).Item("po") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("po") = strpo
                                End If
                                If dtwarranty_begin_date Is Nothing Then
                                    dtb.Rows(0).Item("warranty_begin_date") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("warranty_begin_date") = dtwarranty_begin_date
                                End If
                                If dtwarranty_end_date Is Nothing Then
                                    dtb.Rows(0).Item("warranty_end_date") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("warranty_end_date") = dtwarranty_end_date
                                End If
                                If strwarranty_provider Is Nothing Then
                                    dtb.Rows(0).Item("warranty_provider") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("warranty_provider") = strwarranty_provider
                                End If
                                If stris_disposed Is Nothing Then
                                    dtb.Rows(0).Item("is_disposed") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("is_disposed") = stris_disposed
                                End If
                                If stris_checked_out Is Nothing Then
                                    dtb.Rows(0).Item("is_checked_out") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("is_checked_out") = stris_checked_out
                                End If
                                ' dtlast_audit_date is a non-nullable Date, so this column is
                                ' always written. A caller without a real audit date still passes
                                ' some Date, for example Date.MinValue, and that value is stored.
                                dtb.Rows(0).Item("last_audit_date") = dtlast_audit_date
                                ' parent_id and linking_indicator are plain Integers and are
                                ' always written, so 0 is stored as 0, not as NULL.
                                dtb.Rows(0).Item("parent_id") = intparent_id
                                dtb.Rows(0).Item("transact_as_whole") = strtransact_as_whole
                                dtb.Rows(0).Item("linking_indicator") = intlinking_indicator
                                dtb.Rows(0).Item("linking_is_child_checked_out") = strlinking_is_child_checked_out
                                If dtusrdefdate1 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefdate1") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefdate1") = dtusrdefdate1
                                End If
                                If dtusrdefdate2 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefdate2") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefdate2") = dtusrdefdate2
                                End If
                                If dtusrdefdate3 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefdate3") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefdate3") = dtusrdefdate3
                                End If
                                If dtusrdefdate4 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefdate4") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefdate4") = dtusrdefdate4
                                End If
                                If dtusrdefdate5 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefdate5") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefdate5") = dtusrdefdate5
                                End If
                                If decusrdefnumber1 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefnumber1") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefnumber1") = decusrdefnumber1
                                End If
                                If decusrdefnumber2 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefnumber2") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefnumber2") = decusrdefnumber2
                                End If
                                If decusrdefnumber3 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefnumber3") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefnumber3") = decusrdefnumber3
                                End If
                                If decusrdefnumber4 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefnumber4") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefnumber4") = decusrdefnumber4
                                End If
                                If decusrdefnumber5 Is Nothing Then
                                    dtb.Rows(0).Item("usrdefnumber5") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdefnumber5") = decusrdefnumber5
                                End If
                                If strusrdeftext1 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext1") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext1") = strusrdeftext1
                                End If
                                If strusrdeftext2 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext2") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext2") = strusrdeftext2
                                End If
                                If strusrdeftext3 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext3") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext3") = strusrdeftext3
                                End If
                                If strusrdeftext4 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext4") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext4") = strusrdeftext4
                                End If
                                If strusrdeftext5 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext5") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext5") = strusrdeftext5
                                End If
                                If strusrdeftext6 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext6") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext6") = strusrdeftext6
                                End If
                                If strusrdeftext7 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext7") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext7") = strusrdeftext7
                                End If
                                If strusrdeftext8 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext8") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext8") = strusrdeftext8
                                End If
                                If strusrdeftext9 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext9") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext9") = strusrdeftext9
                                End If
                                If strusrdeftext10 Is Nothing Then
                                    dtb.Rows(0).Item("usrdeftext10") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("usrdeftext10") = strusrdeftext10
                                End If
                                ' record_status is a Short and is always written. To leave it
                                ' untouched, use the ParamArray overload and omit it.
                                dtb.Rows(0).Item("record_status") = shtrecord_status
                                If intcompany_id Is Nothing Then
                                    dtb.Rows(0).Item("company_id") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("company_id") = intcompany_id
                                End If
                                ' date_updated comes only from the argument. Nothing here stamps
                                ' the current time, so a caller passing Nothing clears the column.
                                If dtdate_updated Is Nothing Then
                                    dtb.Rows(0).Item("date_updated") = DBNull.Value
                                Else
                                    dtb.Rows(0).Item("date_updated") = dtdate_updated
                                End If
                                ' Sends the generated UPDATE for the modified row. Under the
                                ' builder's default conflict option, the WHERE clause compares the
                                ' values fetched by Fill. If another writer changed the row in
                                ' between, no row is affected, and the resulting
                                ' DBConcurrencyException is wrapped by the Catch.
                                dad.Update(dtb)
                            Else
                                ' Thrown inside the Try, so it never reaches the caller in this
                                ' form; only its message survives, appended to the method prefix.
                                Throw New ApplicationException("Record not found in table ""asset"".")
                            End If
                        End Using
                    End Using
                End Using
                ' Disposal at End Using also closes the connection, which covers the paths where
                ' an exception skips this line.
                cnn.Close()
            End Using
        Catch ex As Exception
            ' Every exception, including the not-found case and conversion, concurrency or
            ' connection errors, is wrapped once. The original is kept as InnerException, and its
            ' message follows the method prefix.
            Throw New ApplicationException("clsasset.Update: Error updating record in table ""asset"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "UPDATE FUNCTION: Update a record in table ""asset"" using the array of SqlParameter objects passed as a paramter (the SQL command is auto-generated)."
    ' ******************************************************************************************************
    ' Function "Update". Updates a record in a table named asset using the array of SqlParameter objects passed 
    ' as a paramter (the SQL command is auto-generated).
    ' (Auto-generated).
    ' ******************************************************************************************************
    Friend Shared Sub Update(ByVal intasset_id As Integer, ParamArray aspParams() As SqlParameter)
        ' Runs the same read-modify-write cycle as the typed overload, but only columns named in
        ' aspParams change. All other columns keep the values just read.
        Dim dtb As DataTable
        Dim spParam As SqlParameter
        Dim strSQL As String

        Try
            strSQL = _
            "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], " & _
                        "[salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], " & _
                        "[last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], " & _
                        "[should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], " & _
                        "[is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], " & _
                        "[linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], " & _
                        "[usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], " & _
                        "[usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], " & _
                        "[usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], " & _
                        "[company_id], [date_updated] " & _
                    "FROM [asset] " & _
                    "WHERE [asset_id] = @asset_id"
            Using cnn As New SqlConnection(gConnectionString)
                ' As in the typed overload, the open connection is shared by Fill and dad.Update.
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@asset_id", intasset_id)
                    Using dad As New SqlDataAdapter(cmd)
                        ' The builder must exist while dad.Update runs, or the adapter has no
                        ' UPDATE command to execute.
                        Using cmb As New SqlCommandBuilder(dad)
                            dtb = New DataTable("asset")
                            dad.Fill(dtb)
                            ' The not-found check runs before any parameter is examined, so a
                            ' missing row is reported even when aspParams is empty.
                            If dtb.Rows.Count > 0 Then
                                ' Example: Update(7, New SqlParameter("@po", "A1")) sets po to A1
                                ' on asset 7 and leaves every other column as read. With no
                                ' parameters, the loop does nothing, the row stays Unchanged and
                                ' dad.Update sends no command. Parameters are applied in order, so
                                ' a repeated name takes the last value.
                                For Each spParam In aspParams
                                    ' Only Value is used. SqlDbType, Size and Direction set on the
                                    ' parameter have no effect, and the column's own DataType
                                    ' governs conversion.
                                    If spParam.Value Is Nothing Then
                                        ' Trim removes '@' from both ends, so "@po" and "po" both
                                        ' address column po. A name matching no selected column
                                        ' makes the Item setter throw ArgumentException, and a
                                        ' Nothing element in aspParams throws
                                        ' NullReferenceException; the Catch wraps both.
                                        dtb.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                    Else
                                        ' The value is converted to the column's DataType on
                                        ' assignment, so a value that cannot convert, such as text
                                        ' for a Decimal column, fails here before reaching the
                                        ' database. A Value already set to DBNull.Value is stored
                                        ' as NULL as well.
                                        dtb.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                    End If
                                Next
                                ' As in the typed overload, the UPDATE matches the row by its
                                ' fetched values. A change made by another writer since Fill ends
                                ' in a DBConcurrencyException.
                                dad.Update(dtb)
                            Else
                                ' Caught by this method's Catch, just like the typed overload's
                                ' not-found case.
                                Throw New ApplicationException("Record not found in table ""asset"".")
                            End If
                        End Using
                    End Using
                End Using
                ' Closing here is for the normal path; disposal at End Using closes the connection
                ' when an exception skips this line.
                cnn.Close()
            End Using
        Catch ex As Exception
            ' The exception type is the same as in the typed overload. Callers can tell a missing
            ' row from a database or conversion error only by the message text or by
            ' InnerException.
            Throw New ApplicationException("clsasset.Update: Error updating record in table ""asset"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
