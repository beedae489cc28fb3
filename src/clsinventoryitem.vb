' Inserts one row into the SQL Server table "item" from a caller-supplied set of field values, one
' argument per column. Insert builds a fixed parameterised INSERT statement and opens a fresh
' connection from the global connection string gConnectionString. It binds every argument to its
' matching named parameter, turning absent values into database NULL, and runs the statement once.
' The method keeps no state between calls and returns nothing, so success is only signalled by the
' absence of an exception. Any failure reaches the caller wrapped in an ApplicationException.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand
Imports System.Data.SqlClient.SqlDataAdapter
Imports System.Data.SqlClient.SqlParameter
Imports TelnoRia.mdlVariables

Partial Friend NotInheritable Class clsinventoryitem

#Region "CRUD Methods"

    ''' <summary>
    ''' Shared and Friend, so code in the same assembly calls it as clsinventoryitem.Insert without
    ''' creating an instance. The caller supplies every column value, including intitem_id, so the
    ''' method never generates a key itself. Int32 and Int16 arguments cannot be absent and are
    ''' always written as numbers: passing 0 for intsupplier_id stores 0, not NULL. Only String
    ''' arguments that are Nothing and Nullable arguments without a value become NULL. Arguments are
    ''' positional and many share a type, so swapping two of them at a call site compiles but stores
    ''' values in the wrong columns.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal intitem_id As Int32, _
        ByVal stritem_number As String, _
        ByVal strdescription As String, _
        ByVal intdefault_location_id As Int32, _
        ByVal deccost As Nullable(Of Decimal), _
        ByVal decavgcost As Nullable(Of Decimal), _
        ByVal intmanufacturer_id As Int32, _
        ByVal intcategory_id As Int32, _
        ByVal strunit_of_measure As String, _
        ByVal decreorder_qty As Nullable(Of Decimal), _
        ByVal stralt_item_number As String, _
        ByVal strlinked_file As String, _
        ByVal declist_price As Nullable(Of Decimal), _
        ByVal decsale_price As Nullable(Of Decimal), _
        ByVal intsupplier_id As Int32, _
        ByVal decmin_stock_level As Nullable(Of Decimal), _
        ByVal decmax_stock_level As Nullable(Of Decimal), _
        ByVal decqty_available As Nullable(Of Decimal), _
        ByVal decqty_checked_out As Nullable(Of Decimal), _
        ByVal decqty_in_house As Nullable(Of Decimal), _
        ByVal strtrack_serial_numbers As String, _
        ByVal strtrack_lots As String, _
        ByVal strtrack_date_codes As String, _
        ByVal strtrack_pallets As String, _
        ByVal strtrack_pos As String, _
        ByVal strtrack_suppliers As String, _
        ByVal strtrack_customers As String, _
        ByVal strallow_fraction_qty As String, _
        ByVal strmanager As String, _
        ByVal intcheckout_duration As Nullable(Of Int32), _
        ByVal strwidth As String, _
        ByVal strheight As String, _
        ByVal strlength As String, _
        ByVal strdimension_unit As String, _
        ByVal strweight As String, _
        ByVal strweight_unit As String, _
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
        ByVal strlist_id As String, _
        ByVal dtdate_updated As Nullable(Of Date), _
        ByVal strauto_sn As String, _
        ByVal decauto_sn_value As Nullable(Of Decimal), _
        ByVal intitem_type As Int32)

        ' The column list and the VALUES list follow the same order as the argument list, and each
        ' placeholder name is the column name with an @ prefix. Adding, removing or renaming a
        ' column means changing this string, the method signature and the matching .Add call
        ' together. A placeholder with no matching parameter makes execution fail. The statement
        ' is a constant: caller text reaches the server only as parameter values, never by
        ' concatenation into the SQL.
        Dim strSQL As String = "INSERT INTO [item] ([item_id], [item_number], [description], [default_location_id], [cost], " & _
            "[avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], " & _
            "[sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], " & _
            "[track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], " & _
            "[checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], " & _
            "[usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], " & _
            "[usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], " & _
            "[company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type]) " & _
            "VALUES (@item_id, @item_number, @description, @default_location_id, @cost, @avgcost, @manufacturer_id, @category_id, @unit_of_measure, @reorder_qty, " & _
            "@alt_item_number, @linked_file, @list_price, @sale_price, @supplier_id, @min_stock_level, @max_stock_level, @qty_available, @qty_checked_out, " & _
            "@qty_in_house, @track_serial_numbers, @track_lots, @track_date_codes, @track_pallets, @track_pos, @track_suppliers, @track_customers, " & _
            "@allow_fraction_qty, @manager, @checkout_duration, @width, @height, @length, @dimension_unit, @weight, @weight_unit, @usrdefdate1, @usrdefdate2, " & _
            "@usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, " & _
            "@usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, " & _
            "@list_id, @date_updated, @auto_sn, @auto_sn_value, @item_type)"

        ' Everything that can fail, from opening the connection through executing the statement,
        ' runs inside this block so that the Catch below reports it in one uniform way.
        Try
            ' A new connection is created for each call. The Using block disposes it on every exit
            ' path, including when an exception leaves the block early.
            Using cnDB As New SqlClient.SqlConnection(gConnectionString)
                ' The connection must be open before ExecuteNonQuery. A bad connection string or
                ' an unreachable server fails here, before any parameter is built.
                cnDB.Open()

                ' The command is tied to the open connection and disposed when its Using block
                ' ends. Its parameters live only for this one call.
                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)

                    ' SqlClient binds parameters by name, so the order of the .Add calls does not
                    ' have to match the placeholders. Each name must still match one placeholder
                    ' in strSQL exactly, and each must be added only once.
                    With cmdDB.Parameters
                        ' A plain Int32 is bound directly. It has no null case, so it is always
                        ' sent as a number.
                        .Add("@item_id", SqlDbType.Int).Value = intitem_id
                        ' String columns follow one pattern: Nothing becomes DBNull.Value, so the
                        ' column gets NULL. Any other string, including an empty one, is stored as
                        ' given. For example, stritem_number = "" stores an empty string, not
                        ' NULL. No size is set, so SqlClient sizes each string parameter from the
                        ' length of its value.
                        If stritem_number Is Nothing Then
                            .Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                        End If
                        If strdescription Is Nothing Then
                            .Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@description", SqlDbType.VarChar).Value = strdescription
                        End If
                        ' Like the other non-nullable Int32 arguments, intdefault_location_id is
                        ' sent as a number even when it is 0.
                        .Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
                        ' Nullable numbers follow one pattern: HasValue False becomes
                        ' DBNull.Value. When a value is present, assigning the Nullable boxes the
                        ' plain Decimal inside it. For example, deccost = Nothing stores NULL, and
                        ' deccost = 19.99 stores 19.99.
                        If Not deccost.HasValue Then
                            .Add("@cost", SqlDbType.Money).Value = DBNull.Value
                        Else
                            ' The money type holds four decimal places and a limited range. A
                            ' Decimal outside that range makes ExecuteNonQuery fail, and the
                            ' failure surfaces through the Catch below.
                            .Add("@cost", SqlDbType.Money).Value = deccost
                        End If
                        If Not decavgcost.HasValue Then
                            .Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Add("@avgcost", SqlDbType.Money).Value = decavgcost
                        End If
                        ' Manufacturer and category ids are plain Int32 values, so they are always
                        ' written, even when they are 0.
                        .Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id
                        .Add("@category_id", SqlDbType.Int).Value = intcategory_id
                        ' The unit of measure is free text. Nothing stores NULL, and any other
                        ' string is stored unchanged.
                        If strunit_of_measure Is Nothing Then
                            .Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                        End If
                        ' Quantity-style columns are bound as SqlDbType.Decimal rather than Money,
                        ' but use the same NULL rule as the money columns.
                        If Not decreorder_qty.HasValue Then
                            .Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
                        End If
                        If stralt_item_number Is Nothing Then
                            .Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
                        End If
                        If strlinked_file Is Nothing Then
                            .Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
                        End If
                        ' List price and sale price use the same Money binding and NULL rule as
                        ' cost and avgcost.
                        If Not declist_price.HasValue Then
                            .Add("@list_price", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Add("@list_price", SqlDbType.Money).Value = declist_price
                        End If
                        If Not decsale_price.HasValue Then
                            .Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Add("@sale_price", SqlDbType.Money).Value = decsale_price
                        End If
                        ' The supplier id is a plain Int32 and has no NULL case.
                        .Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id
                        ' The minimum and maximum stock levels are stored exactly as given.
                        ' Nothing here checks that the minimum is at or below the maximum, or that
                        ' either value is non-negative.
                        If Not decmin_stock_level.HasValue Then
                            .Add("@min_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@min_stock_level", SqlDbType.Decimal).Value = decmin_stock_level
                        End If
                        If Not decmax_stock_level.HasValue Then
                            .Add("@max_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@max_stock_level", SqlDbType.Decimal).Value = decmax_stock_level
                        End If
                        ' The three quantity columns are each bound on their own. Nothing here
                        ' checks whether available, checked-out and in-house quantities agree with
                        ' one another.
                        If Not decqty_available.HasValue Then
                            .Add("@qty_available", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@qty_available", SqlDbType.Decimal).Value = decqty_available
                        End If
                        If Not decqty_checked_out.HasValue Then
                            .Add("@qty_checked_out", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@qty_checked_out", SqlDbType.Decimal).Value = decqty_checked_out
                        End If
                        If Not decqty_in_house.HasValue Then
                            .Add("@qty_in_house", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@qty_in_house", SqlDbType.Decimal).Value = decqty_in_house
                        End If
                        ' The tracking and option flags are bound as SqlDbType.Char. Whatever
                        ' string the caller passes is sent unchanged. A string longer than the
                        ' column can hold makes the statement fail, and only Nothing becomes NULL.
                        If strtrack_serial_numbers Is Nothing Then
                            .Add("@track_serial_numbers", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_serial_numbers", SqlDbType.Char).Value = strtrack_serial_numbers
                        End If
                        If strtrack_lots Is Nothing Then
                            .Add("@track_lots", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_lots", SqlDbType.Char).Value = strtrack_lots
                        End If
                        If strtrack_date_codes Is Nothing Then
                            .Add("@track_date_codes", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_date_codes", SqlDbType.Char).Value = strtrack_date_codes
                        End If
                        If strtrack_pallets Is Nothing Then
                            .Add("@track_pallets", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_pallets", SqlDbType.Char).Value = strtrack_pallets
                        End If
                        If strtrack_pos Is Nothing Then
                            .Add("@track_pos", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_pos", SqlDbType.Char).Value = strtrack_pos
                        End If
                        If strtrack_suppliers Is Nothing Then
                            .Add("@track_suppliers", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_suppliers", SqlDbType.Char).Value = strtrack_suppliers
                        End If
                        If strtrack_customers Is Nothing Then
                            .Add("@track_customers", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@track_customers", SqlDbType.Char).Value = strtrack_customers
                        End If
                        ' The fraction-quantity flag uses the same Char binding and the same
                        ' Nothing-to-NULL rule as the tracking flags above it.
                        If strallow_fraction_qty Is Nothing Then
                            .Add("@allow_fraction_qty", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@allow_fraction_qty", SqlDbType.Char).Value = strallow_fraction_qty
                        End If
                        If strmanager Is Nothing Then
                            .Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@manager", SqlDbType.VarChar).Value = strmanager
                        End If
                        ' The checkout duration is the only Nullable(Of Int32) argument. It is
                        ' sent as an Int when it has a value and as NULL when it does not.
                        If Not intcheckout_duration.HasValue Then
                            .Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                        Else
                            .Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                        End If
                        ' The dimensions and weight are bound as VarChar text, not numbers, so a
                        ' value such as "12.5" is stored exactly as the caller formatted it. The
                        ' matching unit columns are stored as separate strings.
                        If strwidth Is Nothing Then
                            .Add("@width", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@width", SqlDbType.VarChar).Value = strwidth
                        End If
                        If strheight Is Nothing Then
                            .Add("@height", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@height", SqlDbType.VarChar).Value = strheight
                        End If
                        If strlength Is Nothing Then
                            .Add("@length", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@length", SqlDbType.VarChar).Value = strlength
                        End If
                        If strdimension_unit Is Nothing Then
                            .Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
                        End If
                        If strweight Is Nothing Then
                            .Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@weight", SqlDbType.VarChar).Value = strweight
                        End If
                        If strweight_unit Is Nothing Then
                            .Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
                        End If
                        ' Each user-defined date is bound as SqlDbType.DateTime. A missing value
                        ' stores NULL. A Date earlier than the SQL datetime range, such as the
                        ' default Date value, makes execution fail instead of being stored.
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
                        ' The user-defined numbers are bound as Decimal and follow the same NULL
                        ' rule as the quantity columns.
                        If Not decusrdefnumber1.HasValue Then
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
                        ' The ten user-defined text fields are bound one by one as VarChar, each
                        ' with the Nothing-to-NULL rule.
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
                        ' The record status is an Int16, bound as SmallInt. It is always sent, so
                        ' callers must pass a real status value.
                        .Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                        ' The company id is nullable, unlike the other id arguments. Leaving it
                        ' without a value stores NULL in company_id.
                        If Not intcompany_id.HasValue Then
                            .Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                        Else
                            .Add("@company_id", SqlDbType.Int).Value = intcompany_id
                        End If
                        ' The list id is text and follows the same Nothing-to-NULL rule as the
                        ' other strings.
                        If strlist_id Is Nothing Then
                            .Add("@list_id", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@list_id", SqlDbType.VarChar).Value = strlist_id
                        End If
                        ' The update timestamp is taken only from the argument. The method does
                        ' not fill in the current time, so a missing value stores NULL.
                        If Not dtdate_updated.HasValue Then
                            .Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                        End If
                        ' The auto serial-number flag is bound as Char and its value as Decimal.
                        ' Each of the two is bound on its own, so either can be NULL independently
                        ' of the other.
                        If strauto_sn Is Nothing Then
                            .Add("@auto_sn", SqlDbType.Char).Value = DBNull.Value
                        Else
                            .Add("@auto_sn", SqlDbType.Char).Value = strauto_sn
                        End If
                        If Not decauto_sn_value.HasValue Then
                            .Add("@auto_sn_value", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@auto_sn_value", SqlDbType.Decimal).Value = decauto_sn_value
                        End If
                        ' The item type is a plain Int32 and is always sent. It is the last
                        ' parameter, which completes the set that strSQL refers to.
                        .Add("@item_type", SqlDbType.Int).Value = intitem_type
                    End With

                    ' The statement runs once. Its affected-row count is discarded, so the method
                    ' reports success only by returning without throwing. Server-side errors, such
                    ' as constraint or conversion failures, are raised from this call.
                    cmdDB.ExecuteNonQuery()
                End Using

                ' The connection is closed explicitly on the success path. When an exception skips
                ' this line, the enclosing Using still disposes and closes it.
                cnDB.Close()
            End Using

        Catch ex As Exception
            ' Every exception is wrapped in a new ApplicationException that names the method and
            ' table. The original exception is kept as InnerException, so callers can still read
            ' the underlying SqlException. For example, a failed open produces a message starting
            ' with clsinventoryitem.Insert: Error inserting record to table "item": followed by
            ' the original message text.
            Throw New ApplicationException("clsinventoryitem.Insert: Error inserting record to table """ & _
                "item" & """: " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
