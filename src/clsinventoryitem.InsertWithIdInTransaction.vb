' Adds one row to the item table inside a transaction that the caller supplies, with every column
' value passed in as its own argument, including the key item_id. The single Shared method builds
' one fixed, parameterized INSERT statement. It binds a typed SqlParameter for each placeholder,
' turning each Nothing argument into DBNull so the column is stored as NULL, and runs the
' statement once. It never opens or closes the connection and never commits or rolls back, so the
' caller owns both and decides whether the row is kept. Any failure reaches the caller as an
' ApplicationException that names the method and the table and carries the original exception
' inside it.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsinventoryitem

    ''' <summary>
    ''' Preconditions: scConnection must already be open, and stTransaction must have been started
    ''' on that same connection. Arguments declared as plain Int32 or Int16 (item_id,
    ''' default_location_id, manufacturer_id, category_id, supplier_id, record_status, item_type)
    ''' always send a value, so a caller cannot store NULL in those columns; 0 is stored as 0.
    ''' Arguments that are Nullable or String can be Nothing, and Nothing becomes NULL. The method
    ''' returns nothing and does not report how many rows were affected. Success only means the
    ''' INSERT ran inside the transaction, not that the row is committed.
    ''' </summary>
    Friend Shared Sub Insert _
        ( _
        scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        intitem_id As Int32, _
        stritem_number As String, _
        strdescription As String, _
        intdefault_location_id As Int32, _
        deccost As Decimal?, _
        decavgcost As Decimal?, _
        intmanufacturer_id As Int32, _
        intcategory_id As Int32, _
        strunit_of_measure As String, _
        decreorder_qty As Decimal?, _
        stralt_item_number As String, _
        strlinked_file As String, _
        declist_price As Decimal?, _
        decsale_price As Decimal?, _
        intsupplier_id As Int32, _
        decmin_stock_level As Decimal?, _
        decmax_stock_level As Decimal?, _
        decqty_available As Decimal?, _
        decqty_checked_out As Decimal?, _
        decqty_in_house As Decimal?, _
        strtrack_serial_numbers As String, _
        strtrack_lots As String, _
        strtrack_date_codes As String, _
        strtrack_pallets As String, _
        strtrack_pos As String, _
        strtrack_suppliers As String, _
        strtrack_customers As String, _
        strallow_fraction_qty As String, _
        strmanager As String, _
        intcheckout_duration As Int32?, _
        strwidth As String, _
        strheight As String, _
        strlength As String, _
        strdimension_unit As String, _
        strweight As String, _
        strweight_unit As String, _
        dtusrdefdate1 As Date?, _
        dtusrdefdate2 As Date?, _
        dtusrdefdate3 As Date?, _
        dtusrdefdate4 As Date?, _
        dtusrdefdate5 As Date?, _
        decusrdefnumber1 As Decimal?, _
        decusrdefnumber2 As Decimal?, _
        decusrdefnumber3 As Decimal?, _
        decusrdefnumber4 As Decimal?, _
        decusrdefnumber5 As Decimal?, _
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
        intcompany_id As Int32?, _
        strlist_id As String, _
        dtdate_updated As Date?, _
        strauto_sn As String, _
        decauto_sn_value As Decimal?, _
        intitem_type As Int32 _
        )

        ' The Try wraps both the building of the SQL text and the parameters as well as the
        ' execution. Because of this, an error while adding a parameter is wrapped the same way as
        ' a database error.
        Try
            ' Columns and VALUES placeholders are matched by position, so the nth column gets the
            ' nth placeholder. Adding or removing a column takes four edits that must agree: the
            ' column list, the placeholder list, a Parameters.Add below, and the method signature.
            ' Square brackets quote each identifier. Data values are never joined into this text;
            ' they travel only as parameters, so a quote inside a description or item number
            ' cannot change the statement.
            Dim strSQL As String = "INSERT INTO " & _
                    "[item] " & _
                    "(" & _
                    "[item_id], " & _
                    "[item_number], " & _
                    "[description], " & _
                    "[default_location_id], " & _
                    "[cost], " & _
                    "[avgcost], " & _
                    "[manufacturer_id], " & _
                    "[category_id], " & _
                    "[unit_of_measure], " & _
                    "[reorder_qty], " & _
                    "[alt_item_number], " & _
                    "[linked_file], " & _
                    "[list_price], " & _
                    "[sale_price], " & _
                    "[supplier_id], " & _
                    "[min_stock_level], " & _
                    "[max_stock_level], " & _
                    "[qty_available], " & _
                    "[qty_checked_out], " & _
                    "[qty_in_house], " & _
                    "[track_serial_numbers], " & _
                    "[track_lots], " & _
                    "[track_date_codes], " & _
                    "[track_pallets], " & _
                    "[track_pos], " & _
                    "[track_suppliers], " & _
                    "[track_customers], " & _
                    "[allow_fraction_qty], " & _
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
                    "[list_id], " & _
                    "[date_updated], " & _
                    "[auto_sn], " & _
                    "[auto_sn_value], " & _
                    "[item_type]" & _
                    ") " & _
                "VALUES (" & _
                    "@item_id, " & _
                    "@item_number, " & _
                    "@description, " & _
                    "@default_location_id, " & _
                    "@cost, " & _
                    "@avgcost, " & _
                    "@manufacturer_id, " & _
                    "@category_id, " & _
                    "@unit_of_measure, " & _
                    "@reorder_qty, " & _
                    "@alt_item_number, " & _
                    "@linked_file, " & _
                    "@list_price, " & _
                    "@sale_price, " & _
                    "@supplier_id, " & _
                    "@min_stock_level, " & _
                    "@max_stock_level, " & _
                    "@qty_available, " & _
                    "@qty_checked_out, " & _
                    "@qty_in_house, " & _
                    "@track_serial_numbers, " & _
                    "@track_lots, " & _
                    "@track_date_codes, " & _
                    "@track_pallets, " & _
                    "@track_pos, " & _
                    "@track_suppliers, " & _
                    "@track_customers, " & _
                    "@allow_fraction_qty, " & _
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
                    "@list_id, " & _
                    "@date_updated, " & _
                    "@auto_sn, " & _
                    "@auto_sn_value, " & _
                    "@item_type" & _
                    ")"

            ' This three-argument constructor enlists the command in stTransaction. If the
            ' connection has a pending local transaction and stTransaction is Nothing or belongs
            ' to another connection, SqlClient throws InvalidOperationException when the command
            ' executes, and the Catch below wraps it. Using disposes the command on both success
            ' and failure.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Parameters are matched to placeholders by name, not by the order of the Add
                ' calls. Each placeholder in strSQL needs exactly one parameter with the same
                ' name, or the server rejects the statement. item_id is supplied by the caller, so
                ' any uniqueness of the key depends on the caller and the table, not on this
                ' method.
                cmdToExecute.Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                ' Every nullable argument follows this pattern. A parameter whose Value is left as
                ' Nothing is treated by SqlClient as not supplied, and the statement would fail,
                ' so Nothing is replaced with DBNull.Value to store a real NULL. An empty string
                ' "" is not Nothing, so it is stored as an empty string, not as NULL. No Size is
                ' set, so SqlClient works out the length from the string it is given.
                If stritem_number Is Nothing Then
                    cmdToExecute.Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                End If
                If strdescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
                End If
                ' Unlike the text fields above, this id has no Nothing branch. A caller that has
                ' no location still sends a number, for example 0, and that number is written as
                ' is.
                cmdToExecute.Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
                ' cost, avgcost, list_price and sale_price are bound as SqlDbType.Money, while
                ' quantities and user numbers use SqlDbType.Decimal. In the Else branch the
                ' Decimal? holds a value, so boxing it into Value gives a plain Decimal, for
                ' example 4.99D, not a nullable wrapper.
                If deccost Is Nothing Then
                    cmdToExecute.Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@cost", SqlDbType.Money).Value = deccost
                End If
                If decavgcost Is Nothing Then
                    cmdToExecute.Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
                End If
                ' manufacturer_id and category_id are plain Int32 like default_location_id, so
                ' each always sends a number and never NULL.
                cmdToExecute.Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id
                cmdToExecute.Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id
                If strunit_of_measure Is Nothing Then
                    cmdToExecute.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                End If
                ' Decimal parameters are added without Precision or Scale, so SqlClient infers
                ' both from the value it is given. A value such as 12.5D is sent with the scale it
                ' already has, and the server then fits it to the column's own definition.
                If decreorder_qty Is Nothing Then
                    cmdToExecute.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
                End If
                ' alt_item_number and linked_file are free text handled by the same
                ' Nothing-to-DBNull rule. The value is passed through unchanged, with no trimming
                ' or validation.
                If stralt_item_number Is Nothing Then
                    cmdToExecute.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
                End If
                If strlinked_file Is Nothing Then
                    cmdToExecute.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
                End If
                If declist_price Is Nothing Then
                    cmdToExecute.Parameters.Add("@list_price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@list_price", SqlDbType.Money).Value = declist_price
                End If
                If decsale_price Is Nothing Then
                    cmdToExecute.Parameters.Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@sale_price", SqlDbType.Money).Value = decsale_price
                End If
                ' supplier_id is required like the other plain Int32 ids. It is the last
                ' non-nullable id before the stock and quantity fields.
                cmdToExecute.Parameters.Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id
                ' The stock levels and the three quantities are each checked on their own. Because
                ' of this, a NULL minimum can be stored next to a non-NULL maximum, and no check
                ' here compares them or requires them to be non-negative.
                If decmin_stock_level Is Nothing Then
                    cmdToExecute.Parameters.Add("@min_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@min_stock_level", SqlDbType.Decimal).Value = decmin_stock_level
                End If
                If decmax_stock_level Is Nothing Then
                    cmdToExecute.Parameters.Add("@max_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@max_stock_level", SqlDbType.Decimal).Value = decmax_stock_level
                End If
                If decqty_available Is Nothing Then
                    cmdToExecute.Parameters.Add("@qty_available", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@qty_available", SqlDbType.Decimal).Value = decqty_available
                End If
                If decqty_checked_out Is Nothing Then
                    cmdToExecute.Parameters.Add("@qty_checked_out", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@qty_checked_out", SqlDbType.Decimal).Value = decqty_checked_out
                End If
                If decqty_in_house Is Nothing Then
                    cmdToExecute.Parameters.Add("@qty_in_house", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@qty_in_house", SqlDbType.Decimal).Value = decqty_in_house
                End If
                ' The tracking fields, allow_fraction_qty and auto_sn are bound as fixed-length
                ' SqlDbType.Char instead of VarChar. This method checks neither their length nor
                ' their content; whatever string the caller gives is sent, and the column
                ' definition decides what is accepted.
                If strtrack_serial_numbers Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_serial_numbers", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_serial_numbers", SqlDbType.Char).Value = strtrack_serial_numbers
                End If
                If strtrack_lots Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_lots", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_lots", SqlDbType.Char).Value = strtrack_lots
                End If
                If strtrack_date_codes Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_date_codes", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_date_codes", SqlDbType.Char).Value = strtrack_date_codes
                End If
                If strtrack_pallets Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_pallets", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_pallets", SqlDbType.Char).Value = strtrack_pallets
                End If
                If strtrack_pos Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_pos", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_pos", SqlDbType.Char).Value = strtrack_pos
                End If
                If strtrack_suppliers Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_suppliers", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_suppliers", SqlDbType.Char).Value = strtrack_suppliers
                End If
                If strtrack_customers Is Nothing Then
                    cmdToExecute.Parameters.Add("@track_customers", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@track_customers", SqlDbType.Char).Value = strtrack_customers
                End If
                If strallow_fraction_qty Is Nothing Then
                    cmdToExecute.Parameters.Add("@allow_fraction_qty", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@allow_fraction_qty", SqlDbType.Char).Value = strallow_fraction_qty
                End If
                ' manager is plain VarChar text. Nothing gives NULL, and any other string,
                ' including "", is stored as given.
                If strmanager Is Nothing Then
                    cmdToExecute.Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
                End If
                ' checkout_duration is a nullable Int32, unlike the required ids. Nothing stores
                ' NULL and 0 stores 0, so callers can tell the two cases apart.
                If intcheckout_duration Is Nothing Then
                    cmdToExecute.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                End If
                ' width, height, length and weight are bound as text, not numbers. A value like
                ' "12.5" is stored as the string "12.5", with no parsing and no check against
                ' dimension_unit or weight_unit.
                If strwidth Is Nothing Then
                    cmdToExecute.Parameters.Add("@width", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@width", SqlDbType.VarChar).Value = strwidth
                End If
                If strheight Is Nothing Then
                    cmdToExecute.Parameters.Add("@height", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@height", SqlDbType.VarChar).Value = strheight
                End If
                If strlength Is Nothing Then
                    cmdToExecute.Parameters.Add("@length", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@length", SqlDbType.VarChar).Value = strlength
                End If
                If strdimension_unit Is Nothing Then
                    cmdToExecute.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
                End If
                If strweight Is Nothing Then
                    cmdToExecute.Parameters.Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@weight", SqlDbType.VarChar).Value = strweight
                End If
                If strweight_unit Is Nothing Then
                    cmdToExecute.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
                End If
                ' The five user dates and date_updated are bound as SqlDbType.DateTime. The SQL
                ' Server datetime range is narrower than the range of .NET Date, so a value such
                ' as Date.MinValue passed by mistake is rejected by SqlClient or the server and
                ' surfaces through the Catch. Nothing is the way to store NULL.
                If dtusrdefdate1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                End If
                If dtusrdefdate2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                End If
                If dtusrdefdate3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                End If
                If dtusrdefdate4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                End If
                If dtusrdefdate5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                End If
                ' The five user-defined numbers follow the same inferred-precision Decimal rule as
                ' the quantity fields above.
                If decusrdefnumber1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                End If
                If decusrdefnumber2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                End If
                If decusrdefnumber3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                End If
                If decusrdefnumber4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                End If
                If decusrdefnumber5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                End If
                ' The ten user-defined text fields are VarChar with the usual Nothing-to-NULL
                ' mapping. Each is independent, so any subset can be NULL.
                If strusrdeftext1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                End If
                If strusrdeftext2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                End If
                If strusrdeftext3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                End If
                If strusrdeftext4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                End If
                If strusrdeftext5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                End If
                If strusrdeftext6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                End If
                If strusrdeftext7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                End If
                If strusrdeftext8 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                End If
                If strusrdeftext9 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                End If
                If strusrdeftext10 Is Nothing Then
                    cmdToExecute.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                End If
                ' record_status comes from an Int16 and is bound as SmallInt, so it always has a
                ' value; the accepted values are not checked here.
                cmdToExecute.Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                ' company_id is nullable, so a row can be inserted with no company; Nothing stores
                ' NULL rather than 0.
                If intcompany_id Is Nothing Then
                    cmdToExecute.Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                End If
                If strlist_id Is Nothing Then
                    cmdToExecute.Parameters.Add("@list_id", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@list_id", SqlDbType.VarChar).Value = strlist_id
                End If
                ' date_updated is taken only from the caller. This method does not stamp the
                ' current time, so the stored value is exactly what is passed in, or NULL when it
                ' is Nothing.
                If dtdate_updated Is Nothing Then
                    cmdToExecute.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                End If
                ' auto_sn is another fixed-length Char field, stored NULL when Nothing.
                If strauto_sn Is Nothing Then
                    cmdToExecute.Parameters.Add("@auto_sn", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@auto_sn", SqlDbType.Char).Value = strauto_sn
                End If
                ' auto_sn_value is a separate nullable Decimal. It is bound on its own, and no
                ' check ties it to auto_sn.
                If decauto_sn_value Is Nothing Then
                    cmdToExecute.Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = decauto_sn_value
                End If
                ' item_type is the last plain Int32 and matches the last placeholder in the VALUES
                ' list, so the statement always gets a value for it.
                cmdToExecute.Parameters.Add("@item_type", SqlDbType.Int).Value = intitem_type


                ' The count of affected rows returned here is discarded. Since the command runs in
                ' the caller's transaction, the row is permanent only after the caller commits,
                ' and a later rollback removes it.
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As Exception
            ' By the time this runs, Using has already disposed the command. Every exception,
            ' including SqlException and InvalidOperationException, is rethrown as
            ' ApplicationException with a message such as clsinventoryitem.Insert: Error inserting
            ' record to table "item": followed by the original message. The original is kept as
            ' InnerException, so callers can still inspect its details. The transaction is left as
            ' it is, and rolling it back is up to the caller.
            Throw New ApplicationException("clsinventoryitem.Insert: Error inserting record to table ""item"": " & _
                ex.Message, ex)
        End Try
    End Sub

End Class
