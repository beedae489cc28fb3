' Inserts one asset row through a parameterized SQL INSERT and returns the identity value the
' database generated for it. The statement text names each column and a matching @parameter. Each
' method argument is bound to the parameter of the same name on a connection opened from
' mdlVariables.gConnectionString. After the insert runs, a second command on the same open
' connection reads @@Identity, and that value is returned. Nullable and reference arguments that
' are Nothing are stored as NULL, while plain value-type arguments are always sent as given. Any
' failure, from opening the connection to reading the identity, is rethrown as an
' ApplicationException that wraps the original exception.
Partial Friend NotInheritable Class clsasset
    ''' <summary>
    ''' Insert a row into the asset table
    ''' </summary>
    ''' <returns>
    ''' Returns the primary key of the inserted row
    ''' </returns>
    Friend Shared Function Insert( _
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
            ByVal dtdate_updated As Date? _
        ) As Integer

        ' The statement is built once as a single string with no argument values in it. Values
        ' reach the server only through the named parameters added later. SqlClient matches
        ' parameters by name, so the order of the Add calls does not matter. However, every @name
        ' in the VALUES list needs exactly one Add with the same spelling, or execution fails. The
        ' column list and the VALUES list must also stay in the same order, because the INSERT
        ' pairs them by position.
        Dim strSql As String
        ' Starts at the Integer default of 0 and is only assigned once the identity query
        ' succeeds. Every failure path throws out of the Catch, so a value that reaches the Return
        ' always comes from that query.
        Dim intInsertedIdentity As Integer

        'append insert sql statement
        strSql = "INSERT INTO [asset] (" &
                     "[asset_tag], " &
                     "[serial_number], " &
                     "[item_id], " &
                     "[department_id], " &
                     "[purchase_date], " &
                     "[purchase_cost], " &
                     "[salvage_value], " &
                     "[condition_id], " &
                     "[location_id], " &
                     "[depreciation_begin_date], " &
                     "[depreciation_end_date], " &
                     "[last_depreciation_date], " &
                     "[total_depreciation], " &
                     "[current_depreciation], " &
                     "[depreciated_value], " &
                     "[should_depreciate], " &
                     "[po], " &
                     "[warranty_begin_date], " &
                     "[warranty_end_date], " &
                     "[warranty_provider], " &
                     "[is_disposed], " &
                     "[is_checked_out], " &
                     "[last_audit_date], " &
                     "[parent_id], " &
                     "[transact_as_whole], " &
                     "[linking_indicator], " &
                     "[linking_is_child_checked_out], " &
                     "[usrdefdate1], " &
                     "[usrdefdate2], " &
                     "[usrdefdate3], " &
                     "[usrdefdate4], " &
                     "[usrdefdate5], " &
                     "[usrdefnumber1], " &
                     "[usrdefnumber2], " &
                     "[usrdefnumber3], " &
                     "[usrdefnumber4], " &
                     "[usrdefnumber5], " &
                     "[usrdeftext1], " &
                     "[usrdeftext2], " &
                     "[usrdeftext3], " &
                     "[usrdeftext4], " &
                     "[usrdeftext5], " &
                     "[usrdeftext6], " &
                     "[usrdeftext7], " &
                     "[usrdeftext8], " &
                     "[usrdeftext9], " &
                     "[usrdeftext10], " &
                     "[record_status], " &
                     "[company_id], " &
                     "[date_updated]" &
                ") VALUES (" &
                     "@asset_tag, " &
                     "@serial_number, " &
                     "@item_id, " &
                     "@department_id, " &
                     "@purchase_date, " &
                     "@purchase_cost, " &
                     "@salvage_value, " &
                     "@condition_id, " &
                     "@location_id, " &
                     "@depreciation_begin_date, " &
                     "@depreciation_end_date, " &
                     "@last_depreciation_date, " &
                     "@total_depreciation, " &
                     "@current_depreciation, " &
                     "@depreciated_value, " &
                     "@should_depreciate, " &
                     "@po, " &
                     "@warranty_begin_date, " &
                     "@warranty_end_date, " &
                     "@warranty_provider, " &
                     "@is_disposed, " &
                     "@is_checked_out, " &
                     "@last_audit_date, " &
                     "@parent_id, " &
                     "@transact_as_whole, " &
                     "@linking_indicator, " &
                     "@linking_is_child_checked_out, " &
                     "@usrdefdate1, " &
                     "@usrdefdate2, " &
                     "@usrdefdate3, " &
                     "@usrdefdate4, " &
                     "@usrdefdate5, " &
                     "@usrdefnumber1, " &
                     "@usrdefnumber2, " &
                     "@usrdefnumber3, " &
                     "@usrdefnumber4, " &
                     "@usrdefnumber5, " &
                     "@usrdeftext1, " &
                     "@usrdeftext2, " &
                     "@usrdeftext3, " &
                     "@usrdeftext4, " &
                     "@usrdeftext5, " &
                     "@usrdeftext6, " &
                     "@usrdeftext7, " &
                     "@usrdeftext8, " &
                     "@usrdeftext9, " &
                     "@usrdeftext10, " &
                     "@record_status, " &
                     "@company_id, " &
                     "@date_updated" &
                ")"

        ' The Using blocks dispose the command and the connection even when an exception leaves
        ' them early. The Catch then sees every failure from Open, parameter binding,
        ' ExecuteNonQuery and ExecuteScalar alike.
        Try
            'instantiate connection to database
            Using cn As New SqlClient.SqlConnection(mdlVariables.gConnectionString)
                'open connection
                cn.Open()
                'instantiate new SqlCommand (ExecuteNonQuery)
                Using cmd As New SqlClient.SqlCommand(strSql, cn)
                    'define values of parameters from this class' properties
                    cmd.Parameters.Add("@asset_tag", SqlDbType.VarChar).Value = strasset_tag
                    ' The @asset_tag parameter just above is bound straight from its argument with
                    ' no Nothing check, so the caller must supply it. From here on, a
                    ' reference-type or nullable argument that is Nothing is swapped for
                    ' DBNull.Value. The swap is needed because ADO.NET treats a parameter whose
                    ' Value is Nothing as not supplied, and the command would fail instead of
                    ' storing NULL. An empty string is not Nothing, so "" is stored as an empty
                    ' string, not as NULL.
                    If strserial_number Is Nothing Then
                        cmd.Parameters.Add("@serial_number", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@serial_number", SqlDbType.VarChar).Value = strserial_number
                    End If
                    ' The item and department ids are plain Integers, so they are always bound and
                    ' can never be NULL. A caller that leaves them unset sends 0, which is stored
                    ' as 0.
                    cmd.Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                    cmd.Parameters.Add("@department_id", SqlDbType.Int).Value = intdepartment_id
                    ' For a nullable Date, "Is Nothing" is true when it has no value. The Else
                    ' branch assigns the nullable itself, which boxes to the underlying Date. For
                    ' example, a purchase date with no value stores NULL, while one with a value
                    ' stores that date as DateTime.
                    If dtpurchase_date Is Nothing Then
                        cmd.Parameters.Add("@purchase_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@purchase_date", SqlDbType.DateTime).Value = dtpurchase_date
                    End If
                    ' Monetary columns are bound as SqlDbType.Money. The same Nothing-to-DBNull
                    ' rule applies, so a missing purchase cost stores NULL rather than zero. The
                    ' same holds for salvage value and the three depreciation amounts below.
                    If decpurchase_cost Is Nothing Then
                        cmd.Parameters.Add("@purchase_cost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@purchase_cost", SqlDbType.Money).Value = decpurchase_cost
                    End If
                    If decsalvage_value Is Nothing Then
                        cmd.Parameters.Add("@salvage_value", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@salvage_value", SqlDbType.Money).Value = decsalvage_value
                    End If
                    ' The condition id is a plain Integer like item and department, so it is
                    ' always bound. The location id that follows is Integer? and may be stored as
                    ' NULL.
                    cmd.Parameters.Add("@condition_id", SqlDbType.Int).Value = intcondition_id
                    If intlocation_id Is Nothing Then
                        cmd.Parameters.Add("@location_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@location_id", SqlDbType.Int).Value = intlocation_id
                    End If
                    ' The three depreciation dates are independent. Each one is NULL or a value on
                    ' its own, and nothing here checks that the begin date comes before the end
                    ' date or the last depreciation date.
                    If dtdepreciation_begin_date Is Nothing Then
                        cmd.Parameters.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@depreciation_begin_date", SqlDbType.DateTime).Value = dtdepreciation_begin_date
                    End If
                    If dtdepreciation_end_date Is Nothing Then
                        cmd.Parameters.Add("@depreciation_end_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@depreciation_end_date", SqlDbType.DateTime).Value = dtdepreciation_end_date
                    End If
                    If dtlast_depreciation_date Is Nothing Then
                        cmd.Parameters.Add("@last_depreciation_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@last_depreciation_date", SqlDbType.DateTime).Value = dtlast_depreciation_date
                    End If
                    ' The total, current and depreciated amounts are taken as given and are not
                    ' computed here. Nothing here checks that they agree with each other or with
                    ' the purchase cost and salvage value.
                    If dectotal_depreciation Is Nothing Then
                        cmd.Parameters.Add("@total_depreciation", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@total_depreciation", SqlDbType.Money).Value = dectotal_depreciation
                    End If
                    If deccurrent_depreciation Is Nothing Then
                        cmd.Parameters.Add("@current_depreciation", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@current_depreciation", SqlDbType.Money).Value = deccurrent_depreciation
                    End If
                    If decdepreciated_value Is Nothing Then
                        cmd.Parameters.Add("@depreciated_value", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@depreciated_value", SqlDbType.Money).Value = decdepreciated_value
                    End If
                    ' The flag columns are bound as SqlDbType.Char without an explicit Size, so
                    ' SqlClient infers the length from the string passed in. Here a Nothing flag
                    ' becomes NULL. The transact-as-whole and child-checked-out flags further down
                    ' get no such check.
                    If strshould_depreciate Is Nothing Then
                        cmd.Parameters.Add("@should_depreciate", SqlDbType.Char).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@should_depreciate", SqlDbType.Char).Value = strshould_depreciate
                    End If
                    ' The purchase order number and the warranty provider below follow the same
                    ' VarChar rule: Nothing stores NULL, and any other string, including "", is
                    ' stored as is.
                    If strpo Is Nothing Then
                        cmd.Parameters.Add("@po", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@po", SqlDbType.VarChar).Value = strpo
                    End If
                    ' The warranty begin and end dates are optional and are bound independently.
                    ' The code does not compare them.
                    If dtwarranty_begin_date Is Nothing Then
                        cmd.Parameters.Add("@warranty_begin_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@warranty_begin_date", SqlDbType.DateTime).Value = dtwarranty_begin_date
                    End If
                    If dtwarranty_end_date Is Nothing Then
                        cmd.Parameters.Add("@warranty_end_date", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@warranty_end_date", SqlDbType.DateTime).Value = dtwarranty_end_date
                    End If
                    If strwarranty_provider Is Nothing Then
                        cmd.Parameters.Add("@warranty_provider", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@warranty_provider", SqlDbType.VarChar).Value = strwarranty_provider
                    End If
                    ' The disposed and checked-out flags are nullable Char values. A Nothing
                    ' argument stores NULL here, not a default flag value.
                    If stris_disposed Is Nothing Then
                        cmd.Parameters.Add("@is_disposed", SqlDbType.Char).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@is_disposed", SqlDbType.Char).Value = stris_disposed
                    End If
                    If stris_checked_out Is Nothing Then
                        cmd.Parameters.Add("@is_checked_out", SqlDbType.Char).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@is_checked_out", SqlDbType.Char).Value = stris_checked_out
                    End If
                    ' The last audit date is a non-nullable Date, so it is always sent. An unset
                    ' Date is Date.MinValue, which lies outside the range SqlDbType.DateTime
                    ' accepts, so execution fails and the error surfaces as the wrapped
                    ' ApplicationException. Callers must pass a real date.
                    cmd.Parameters.Add("@last_audit_date", SqlDbType.DateTime).Value = dtlast_audit_date
                    ' The parent id and linking indicator are plain Integers and are always bound.
                    ' A value of 0 is stored as 0, not as NULL.
                    cmd.Parameters.Add("@parent_id", SqlDbType.Int).Value = intparent_id
                    ' These two Char flags are bound with no Nothing check. If either argument is
                    ' Nothing, the parameter counts as not supplied, and the insert fails through
                    ' the Catch below rather than storing NULL.
                    cmd.Parameters.Add("@transact_as_whole", SqlDbType.Char).Value = strtransact_as_whole
                    cmd.Parameters.Add("@linking_indicator", SqlDbType.Int).Value = intlinking_indicator
                    cmd.Parameters.Add("@linking_is_child_checked_out", SqlDbType.Char).Value = strlinking_is_child_checked_out
                    ' The five user-defined date slots share one rule. Each is bound as DateTime
                    ' and becomes NULL when its argument has no value.
                    If dtusrdefdate1 Is Nothing Then
                        cmd.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                    End If
                    If dtusrdefdate2 Is Nothing Then
                        cmd.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                    End If
                    If dtusrdefdate3 Is Nothing Then
                        cmd.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                    End If
                    If dtusrdefdate4 Is Nothing Then
                        cmd.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                    End If
                    If dtusrdefdate5 Is Nothing Then
                        cmd.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                    End If
                    ' The user-defined numbers are bound as SqlDbType.Decimal, not Money, with no
                    ' Precision or Scale set. SqlClient derives those from each value passed. As
                    ' with the other nullable arguments, one with no value stores NULL.
                    If decusrdefnumber1 Is Nothing Then
                        cmd.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                    End If
                    If decusrdefnumber2 Is Nothing Then
                        cmd.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                    End If
                    If decusrdefnumber3 Is Nothing Then
                        cmd.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                    End If
                    If decusrdefnumber4 Is Nothing Then
                        cmd.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                    End If
                    If decusrdefnumber5 Is Nothing Then
                        cmd.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                    End If
                    ' The ten user-defined text slots are VarChar with no Size set, so the length
                    ' sent follows the string. Each maps Nothing to NULL and stores any other
                    ' string, including "", unchanged.
                    If strusrdeftext1 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                    End If
                    If strusrdeftext2 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                    End If
                    If strusrdeftext3 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                    End If
                    If strusrdeftext4 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                    End If
                    If strusrdeftext5 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                    End If
                    If strusrdeftext6 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                    End If
                    If strusrdeftext7 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                    End If
                    If strusrdeftext8 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                    End If
                    If strusrdeftext9 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                    End If
                    If strusrdeftext10 Is Nothing Then
                        cmd.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                    End If
                    ' The record status is a Short bound as SmallInt and is always sent, so 0 is
                    ' stored as 0. The method gives it no default of its own.
                    cmd.Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                    ' The company id is nullable here even though the other ids above are
                    ' required. A Nothing value stores NULL.
                    If intcompany_id Is Nothing Then
                        cmd.Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                    End If
                    ' The date_updated value is taken from the caller and is not stamped with the
                    ' current time by this method. Passing Nothing leaves the column NULL as far
                    ' as this INSERT is concerned.
                    If dtdate_updated Is Nothing Then
                        cmd.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                    End If

                    'execute query
                    cmd.ExecuteNonQuery()
                End Using

                'get the primary key value of the inserted row
                Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cn)
                    ' This query must run on the same open connection as the insert, because
                    ' @@IDENTITY is scoped to the session. A fresh connection would not see the
                    ' new value. @@IDENTITY returns the last identity generated in the session in
                    ' any scope, so if an insert trigger adds a row to another table that has an
                    ' identity column, the value returned here comes from that later insert.
                    ' ExecuteScalar returns a numeric value that CInt converts. If it is NULL,
                    ' CInt throws InvalidCastException, and if it is beyond the Integer range,
                    ' CInt throws OverflowException. Both are wrapped below.
                    intInsertedIdentity = CInt(cmd.ExecuteScalar())
                End Using

                'close connection
                cn.Close()
            End Using
        Catch ex As Exception
            ' The new message names the method and the table and then appends the original
            ' message. The original exception is kept as InnerException, so its type and stack
            ' trace survive. Callers see ApplicationException here, not SqlException, and must
            ' inspect InnerException to tell a constraint violation from a connection failure.
            Throw New ApplicationException("clsasset.Insert: Error inserting record to table ""asset"": " & ex.Message, ex)
        End Try

        'return primary key value
        Return intInsertedIdentity
    End Function
End Class
