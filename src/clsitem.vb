' Writes one new row into the item table from a long list of field values passed by the caller.
' The single Insert routine builds a fixed INSERT statement with named placeholders, opens a fresh
' connection from the shared connection string in mdlVariables, binds one parameter per column,
' and runs the statement once. Each Nullable argument without a value, and each String argument
' that is Nothing, is sent as a database NULL; every other argument is sent as given. The class
' holds no fields, so nothing carries over between calls, and any failure reaches the caller as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsitem

    ''' <summary>
    ''' Takes one argument per item column, in the same order as the column list below, and returns
    ''' nothing; returning without an exception is the only sign of success. Plain Integer and Short
    ''' arguments cannot be missing, so they are always written as values, while Nullable and String
    ''' arguments may become NULL. The routine does no validation of its own: any length, range or
    ''' key rules are enforced, if at all, by the database, and its errors arrive through the Catch
    ''' block.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intitem_id As Integer, _
        ByVal stritem_number As String, _
        ByVal strdescription As String, _
        ByVal intclass_id As Integer, _
        ByVal intdefault_location_id As Integer, _
        ByVal deccost As Nullable(Of Decimal), _
        ByVal decavgcost As Nullable(Of Decimal), _
        ByVal intmanufacturer_id As Integer, _
        ByVal intcategory_id As Integer, _
        ByVal strmodel As String, _
        ByVal strunit_of_measure As String, _
        ByVal decreorder_qty As Nullable(Of Decimal), _
        ByVal stralt_item_number As String, _
        ByVal strlinked_file As String, _
        ByVal declist_price As Nullable(Of Decimal), _
        ByVal decsale_price As Nullable(Of Decimal), _
        ByVal intsupplier_id As Integer, _
        ByVal strmanager As String, _
        ByVal intcheckout_duration As Nullable(Of Integer), _
        ByVal strwidth As String, _
        ByVal strheight As String, _
        ByVal strlength As String, _
        ByVal strdimension_unit As String, _
        ByVal strweight As String, _
        ByVal strweight_unit As String, _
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

        Dim strSQL As String
        Dim myConnection As SqlConnection
        Dim myCommand As SqlCommand
        ' Declared up front so the Catch clause below assigns to this existing local instead of
        ' introducing a new one; it holds whatever exception escaped the Try block.
        Dim myException As Exception

        Try
            ' Column names and @ placeholders sit in matching positions, but values are bound by
            ' name, so each placeholder must match the name in its Parameters.Add call, while the
            ' order of the Add calls does not matter. Adding a column takes three edits: the
            ' bracketed column name, its placeholder in VALUES, and a parameter with that same
            ' name. Caller values never enter this string; they travel only as parameters.
            strSQL = "INSERT INTO [item] ([item_id], " & _
                                        "[item_number], " & _
                                        "[description], " & _
                                        "[class_id], " & _
                                        "[default_location_id], " & _
                                        "[cost], " & _
                                        "[avgcost], " & _
                                        "[manufacturer_id], " & _
                                        "[category_id], " & _
                                        "[model], " & _
                                        "[unit_of_measure], " & _
                                        "[reorder_qty], " & _
                                        "[alt_item_number], " & _
                                        "[linked_file], " & _
                                        "[list_price], " & _
                                        "[sale_price], " & _
                                        "[supplier_id], " & _
                                        "[manager], " & _
                                        "[checkout_duration], " & _
                                        "[width], " & _
                                        "[height], " & _
                                        "[length], " & _
                                        "[dimension_unit], " & _
                                        "[weight], " & _
                                        "[weight_unit], " & _
                                        "[usrdefdate1], " & _
                                        "[usrdefdate2], " & _
                                        "[usrdefdate3], " & _
                                        "[usrdefdate4], " & _
                                        "[usrdefdate5], " & _
                                        "[usrdefnumber1], " & _
                                        "[usrdefnumber2], " & _
                                        "[usrdefnumber3], " & _
                                        "[usrdefnumber4], " & _
                                        "[usrdefnumber5], " & _
                                        "[usrdeftext1], " & _
                                        "[usrdeftext2], " & _
                                        "[usrdeftext3], " & _
                                        "[usrdeftext4], " & _
                                        "[usrdeftext5], " & _
                                        "[usrdeftext6], " & _
                                        "[usrdeftext7], " & _
                                        "[usrdeftext8], " & _
                                        "[usrdeftext9], " & _
                                        "[usrdeftext10], " & _
                                        "[record_status], " & _
                                        "[company_id], " & _
                                        "[date_updated]) " & _
                            "VALUES (@item_id, " & _
                                    "@item_number, " & _
                                    "@description, " & _
                                    "@class_id, " & _
                                    "@default_location_id, " & _
                                    "@cost, " & _
                                    "@avgcost, " & _
                                    "@manufacturer_id, " & _
                                    "@category_id, " & _
                                    "@model, " & _
                                    "@unit_of_measure, " & _
                                    "@reorder_qty, " & _
                                    "@alt_item_number, " & _
                                    "@linked_file, " & _
                                    "@list_price, " & _
                                    "@sale_price, " & _
                                    "@supplier_id, " & _
                                    "@manager, " & _
                                    "@checkout_duration, " & _
                                    "@width, " & _
                                    "@height, " & _
                                    "@length, " & _
                                    "@dimension_unit, " & _
                                    "@weight, " & _
                                    "@weight_unit, " & _
                                    "@usrdefdate1, " & _
                                    "@usrdefdate2, " & _
                                    "@usrdefdate3, " & _
                                    "@usrdefdate4, " & _
                                    "@usrdefdate5, " & _
                                    "@usrdefnumber1, " & _
                                    "@usrdefnumber2, " & _
                                    "@usrdefnumber3, " & _
                                    "@usrdefnumber4, " & _
                                    "@usrdefnumber5, " & _
                                    "@usrdeftext1, " & _
                                    "@usrdeftext2, " & _
                                    "@usrdeftext3, " & _
                                    "@usrdeftext4, " & _
                                    "@usrdeftext5, " & _
                                    "@usrdeftext6, " & _
                                    "@usrdeftext7, " & _
                                    "@usrdeftext8, " & _
                                    "@usrdeftext9, " & _
                                    "@usrdeftext10, " & _
                                    "@record_status, " & _
                                    "@company_id, " & _
                                    "@date_updated)"

            ' A new connection is created on every call rather than kept in a shared field, so
            ' concurrent callers never share one; the connection string is read from mdlVariables
            ' at the moment of the call.
            myConnection = New SqlConnection(mdlVariables.gConnectionString)
            Using myConnection
                ' The connection is opened before the command is built; if opening fails, for
                ' example because the server cannot be reached, control goes straight to the Catch
                ' block and no command is created.
                myConnection.Open()
                myCommand = New SqlCommand(strSQL, myConnection)
                ' The nested Using blocks dispose the command and then the connection, in reverse
                ' order of creation, even when ExecuteNonQuery throws.
                Using myCommand
                    With myCommand
                        ' The key comes from the caller and is written as given, so this routine
                        ' never generates an id; choosing a unique value is up to the caller, and
                        ' if the table rejects a duplicate, that error arrives through the Catch
                        ' block.
                        .Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                        ' Every String argument follows one rule: Nothing becomes DBNull.Value,
                        ' and anything else is sent as is. So Nothing stores NULL, while a
                        ' zero-length string is not Nothing and is stored as an empty value. These
                        ' VarChar parameters carry no explicit Size, so SqlClient sizes each one
                        ' from the value it holds.
                        If stritem_number Is Nothing Then
                            .Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                        End If
                        If strdescription Is Nothing Then
                            .Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
                        End If
                        ' Class and location ids are plain Integers, so a caller cannot send NULL
                        ' for them; an unset id of 0 is stored as 0.
                        .Parameters.Add("@class_id", SqlDbType.Int).Value = intclass_id
                        .Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
                        ' Nullable decimals are tested with HasValue: with deccost = Nothing the
                        ' parameter gets DBNull.Value, and with deccost = 12.50 it gets 12.50 as
                        ' Money. Assigning the Nullable itself works because boxing a Nullable
                        ' that has a value yields the plain Decimal.
                        If Not deccost.HasValue Then
                            .Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@cost", SqlDbType.Money).Value = deccost
                        End If
                        If Not decavgcost.HasValue Then
                            .Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
                        End If
                        ' Manufacturer and category ids, like the supplier id further down, are
                        ' plain Integers, so they are always written as numbers and never as NULL.
                        .Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id
                        .Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id
                        If strmodel Is Nothing Then
                            .Parameters.Add("@model", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@model", SqlDbType.VarChar).Value = strmodel
                        End If
                        If strunit_of_measure Is Nothing Then
                            .Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                        End If
                        ' The reorder quantity is bound as Decimal rather than Money like the
                        ' price fields, so a change to either column type must be matched by
                        ' changing the SqlDbType here.
                        If Not decreorder_qty.HasValue Then
                            .Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
                        End If
                        If stralt_item_number Is Nothing Then
                            .Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
                        End If
                        If strlinked_file Is Nothing Then
                            .Parameters.Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
                        End If
                        ' List and sale prices follow the same HasValue rule as cost; no relation
                        ' between them, such as sale below list, is checked here.
                        If Not declist_price.HasValue Then
                            .Parameters.Add("@list_price", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@list_price", SqlDbType.Money).Value = declist_price
                        End If
                        If Not decsale_price.HasValue Then
                            .Parameters.Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@sale_price", SqlDbType.Money).Value = decsale_price
                        End If
                        .Parameters.Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id
                        If strmanager Is Nothing Then
                            .Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
                        End If
                        ' Unlike the id arguments, checkout duration is a Nullable Integer, so it
                        ' and company_id are the only whole-number fields that can be stored as
                        ' NULL.
                        If Not intcheckout_duration.HasValue Then
                            .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                        Else
                            .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                        End If
                        ' Width, height, length and weight are Strings, not numbers, so whatever
                        ' text the caller passes is stored without any numeric check, with the
                        ' units kept in separate text columns.
                        If strwidth Is Nothing Then
                            .Parameters.Add("@width", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@width", SqlDbType.VarChar).Value = strwidth
                        End If
                        If strheight Is Nothing Then
                            .Parameters.Add("@height", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@height", SqlDbType.VarChar).Value = strheight
                        End If
                        If strlength Is Nothing Then
                            .Parameters.Add("@length", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@length", SqlDbType.VarChar).Value = strlength
                        End If
                        If strdimension_unit Is Nothing Then
                            .Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
                        End If
                        If strweight Is Nothing Then
                            .Parameters.Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@weight", SqlDbType.VarChar).Value = strweight
                        End If
                        If strweight_unit Is Nothing Then
                            .Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
                        End If
                        ' The five user-defined date slots are bound as DateTime; each missing one
                        ' becomes NULL, and a present value earlier than the year 1753, the lower
                        ' bound of SqlDbType.DateTime, fails and surfaces through the Catch block.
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
                        ' The five user-defined numbers use Decimal with the same HasValue rule,
                        ' so a slot left as Nothing stores NULL rather than zero.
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
                        ' The ten user-defined text slots repeat the Nothing-to-NULL rule used for
                        ' the other strings.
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
                        ' Record status is a Short bound as SmallInt and is always written, so the
                        ' caller must choose a value; this routine gives it no default.
                        .Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                        ' Company id may be left unset, in which case the row gets NULL for it.
                        If Not intcompany_id.HasValue Then
                            .Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                        Else
                            .Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                        End If
                        ' The update timestamp comes from the caller and is not generated here, so
                        ' a caller passing Nothing stores NULL instead of the current time.
                        If Not dtdate_updated.HasValue Then
                            .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                        End If
                        ' Runs the INSERT once; the affected-row count it returns is discarded, so
                        ' returning normally is the only sign that the row was written.
                        .ExecuteNonQuery()
                    End With
                End Using
                ' Reached only when ExecuteNonQuery returned; if anything threw, this line is
                ' skipped, but End Using still disposes, and so closes, the connection.
                myConnection.Close()
            End Using

        Catch myException
            ' Every exception from connecting, binding or executing is rewrapped with a fixed
            ' prefix and kept as InnerException, so callers catch ApplicationException and look in
            ' InnerException for the SqlException details. If the server reports message M, the
            ' new message reads clsitem.Insert: Error inserting record to table "item": M.
            Throw New ApplicationException("clsitem.Insert: Error inserting record to table ""item"": " & myException.Message, myException)
        End Try
    End Sub

End Class
