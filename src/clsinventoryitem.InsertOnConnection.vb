' Writes one new inventory row into the item table through a caller-supplied SqlConnection and
' returns the identity value the database generated for it. Insert builds a parameterized INSERT
' whose column list and VALUES placeholders correspond name for name. It binds every argument to
' its placeholder with a fixed SQL type, turning Nothing strings and empty nullables into DBNull,
' and executes the statement. A second command on the same connection then reads @@Identity, so
' the two commands must run in that order on that one connection, and the caller owns the
' connection, which must already be open. Any failure along the way reaches the caller as a single
' ApplicationException that carries the original error.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsinventoryitem

#Region "Insert Function"

    ' Purpose   : Function to insert inventory item 
    ' Accepts   : All required params
    ' Returns   : ID of the new record
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal stritem_number As String, _
                                  ByVal strdescription As String, _
                                  ByVal intdefault_location_id As Integer, _
                                  ByVal deccost As Decimal?, _
                                  ByVal decavgcost As Decimal?, _
                                  ByVal intmanufacturer_id As Integer, _
                                  ByVal intcategory_id As Integer, _
                                  ByVal strunit_of_measure As String, _
                                  ByVal decreorder_qty As Decimal?, _
                                  ByVal stralt_item_number As String, _
                                  ByVal strlinked_file As String, _
                                  ByVal declist_price As Decimal?, _
                                  ByVal decsale_price As Decimal?, _
                                  ByVal intsupplier_id As Integer, _
                                  ByVal decmin_stock_level As Decimal?, _
                                  ByVal decmax_stock_level As Decimal?, _
                                  ByVal decqty_available As Decimal?, _
                                  ByVal decqty_checked_out As Decimal?, _
                                  ByVal decqty_in_house As Decimal?, _
                                  ByVal strtrack_serial_numbers As String, _
                                  ByVal strtrack_lots As String, _
                                  ByVal strtrack_date_codes As String, _
                                  ByVal strtrack_pallets As String, _
                                  ByVal strtrack_pos As String, _
                                  ByVal strtrack_suppliers As String, _
                                  ByVal strtrack_customers As String, _
                                  ByVal strallow_fraction_qty As String, _
                                  ByVal strmanager As String, _
                                  ByVal intcheckout_duration As Integer?, _
                                  ByVal strwidth As String, _
                                  ByVal strheight As String, _
                                  ByVal strlength As String, _
                                  ByVal strdimension_unit As String, _
                                  ByVal strweight As String, _
                                  ByVal strweight_unit As String, _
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
                                  ByVal strlist_id As String, _
                                  ByVal dtdate_updated As Date?, _
                                  ByVal strauto_sn As String, _
                                  ByVal decauto_sn_value As Decimal?, _
                                  ByVal intitem_type As Integer) As Integer
        ' Wraps the whole sequence, from building parameters through reading the identity. Any
        ' exception, whether thrown by the provider, by the server or by the final conversion,
        ' therefore reaches the caller only as the wrapped exception built in the Catch below.
        Try
            Dim strSQL As String
            ' The SQL text is fixed and holds no argument values; every value travels as a
            ' parameter, so quotes or other characters inside strings such as a description are
            ' sent as data rather than parsed as SQL. Each bracketed column pairs by position with
            ' the placeholder of the same name in VALUES. Adding a column therefore means adding
            ' it to both lists and adding a matching parameter below.
            strSQL = "INSERT INTO [item] " & _
                "([item_number], " & _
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
                "[item_type]) " & _
                "VALUES (@item_number, @description, @default_location_id, @cost, @avgcost, @manufacturer_id, @category_id, @unit_of_measure, @reorder_qty, @alt_item_number, @linked_file, @list_price, @sale_price, @supplier_id, @min_stock_level, @max_stock_level, @qty_available, @qty_checked_out, @qty_in_house, @track_serial_numbers, @track_lots, @track_date_codes, @track_pallets, @track_pos, @track_suppliers, @track_customers, @allow_fraction_qty, @manager, @checkout_duration, @width, @height, @length, @dimension_unit, @weight, @weight_unit, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @list_id, @date_updated, @auto_sn, @auto_sn_value, @item_type)"
            ' The command is bound to scConnection directly, and executing it requires that
            ' connection to be open already. Otherwise ExecuteNonQuery throws
            ' InvalidOperationException, which the Catch wraps. The Using block disposes only the
            ' command and leaves the connection to the caller.
            Using cmdInsert As New SqlCommand(strSQL, scConnection)
                ' SqlClient matches parameters to placeholders by name, not by the order they are
                ' added, so the Add calls below may be reordered freely. Every placeholder in the
                ' SQL must still receive a parameter, or the server rejects the statement because
                ' the variable is not declared.
                With cmdInsert
                    ' Strings map Nothing to DBNull.Value because ADO.NET treats a parameter whose
                    ' Value is Nothing as not supplied, and the statement then fails. Only Nothing
                    ' becomes NULL, so an empty string "" is stored as an empty string.
                    If stritem_number Is Nothing Then
                        .Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        ' No size is given, so the provider sizes VarChar parameters from the
                        ' value itself. For example, an item number "AB-12" goes out as a
                        ' five-character value, and the column definition on the server decides
                        ' whether a longer value fits.
                        .Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                    End If
                    If strdescription Is Nothing Then
                        .Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
                    End If
                    ' Plain Integer arguments have no null branch and are always written as
                    ' numbers, so 0 is stored as 0 rather than NULL. The same holds for
                    ' manufacturer_id, category_id, supplier_id and item_type, and for the Short
                    ' record_status.
                    .Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
                    ' Nullable numeric arguments are tested with HasValue rather than Is Nothing.
                    ' A Decimal? with no value becomes DBNull, while one holding 0D is stored as
                    ' 0.
                    If Not deccost.HasValue Then
                        ' Money keeps four decimal places, so a cost passed with more digits, such
                        ' as 12.34567D, cannot be stored exactly. A value outside the money range
                        ' makes the statement fail, and the Catch reports it.
                        .Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Assigning the Decimal? to the Object-typed Value boxes its underlying
                        ' Decimal. The HasValue test above ensures that this branch only ever sees
                        ' a nullable that holds a value.
                        .Parameters.Add("@cost", SqlDbType.Money).Value = deccost
                    End If
                    If Not decavgcost.HasValue Then
                        .Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
                    End If
                    .Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id
                    .Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id
                    If strunit_of_measure Is Nothing Then
                        .Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                    End If
                    If Not decreorder_qty.HasValue Then
                        ' SqlDbType.Decimal is added without Precision or Scale, so the provider
                        ' takes them from the value; 2.5D goes out with one decimal place and
                        ' 2.50D with two. The stored result then follows the column's own
                        ' precision and scale.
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
                    ' The minimum and maximum stock levels are bound independently, and nothing
                    ' here compares them. A minimum above the maximum is therefore written exactly
                    ' as given.
                    If Not decmin_stock_level.HasValue Then
                        .Parameters.Add("@min_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@min_stock_level", SqlDbType.Decimal).Value = decmin_stock_level
                    End If
                    If Not decmax_stock_level.HasValue Then
                        .Parameters.Add("@max_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@max_stock_level", SqlDbType.Decimal).Value = decmax_stock_level
                    End If
                    ' The available, checked-out and in-house quantities are each written as
                    ' passed. No total or relation among them is computed or checked here.
                    If Not decqty_available.HasValue Then
                        .Parameters.Add("@qty_available", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@qty_available", SqlDbType.Decimal).Value = decqty_available
                    End If
                    If Not decqty_checked_out.HasValue Then
                        .Parameters.Add("@qty_checked_out", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@qty_checked_out", SqlDbType.Decimal).Value = decqty_checked_out
                    End If
                    If Not decqty_in_house.HasValue Then
                        .Parameters.Add("@qty_in_house", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@qty_in_house", SqlDbType.Decimal).Value = decqty_in_house
                    End If
                    ' Tracking flags, like allow_fraction_qty, are bound as Char with no size set.
                    ' No check limits what text a flag may hold: any string, including an empty
                    ' one, is written as given, and only Nothing becomes NULL.
                    If strtrack_serial_numbers Is Nothing Then
                        .Parameters.Add("@track_serial_numbers", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_serial_numbers", SqlDbType.Char).Value = strtrack_serial_numbers
                    End If
                    If strtrack_lots Is Nothing Then
                        .Parameters.Add("@track_lots", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_lots", SqlDbType.Char).Value = strtrack_lots
                    End If
                    If strtrack_date_codes Is Nothing Then
                        .Parameters.Add("@track_date_codes", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_date_codes", SqlDbType.Char).Value = strtrack_date_codes
                    End If
                    If strtrack_pallets Is Nothing Then
                        .Parameters.Add("@track_pallets", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_pallets", SqlDbType.Char).Value = strtrack_pallets
                    End If
                    If strtrack_pos Is Nothing Then
                        .Parameters.Add("@track_pos", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_pos", SqlDbType.Char).Value = strtrack_pos
                    End If
                    If strtrack_suppliers Is Nothing Then
                        .Parameters.Add("@track_suppliers", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_suppliers", SqlDbType.Char).Value = strtrack_suppliers
                    End If
                    If strtrack_customers Is Nothing Then
                        .Parameters.Add("@track_customers", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_customers", SqlDbType.Char).Value = strtrack_customers
                    End If
                    If strallow_fraction_qty Is Nothing Then
                        .Parameters.Add("@allow_fraction_qty", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@allow_fraction_qty", SqlDbType.Char).Value = strallow_fraction_qty
                    End If
                    If strmanager Is Nothing Then
                        .Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
                    End If
                    ' checkout_duration and company_id are the only nullable Integer arguments. An
                    ' empty Integer? becomes NULL, whereas the plain Integer ids above can never
                    ' be NULL.
                    If Not intcheckout_duration.HasValue Then
                        .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                    End If
                    ' Width, height, length and weight travel as text rather than numbers, so
                    ' "10.5" and "10,5" are both stored unchanged. No numeric check or unit
                    ' conversion happens here, and the units are carried separately in
                    ' dimension_unit and weight_unit.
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
                    ' Dates go out as SqlDbType.DateTime, whose time part is rounded to about
                    ' three milliseconds. A Date below that type's lower bound, such as
                    ' Date.MinValue, cannot be represented, so the command fails and the Catch
                    ' reports it as an ApplicationException.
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
                    ' The five user-defined numbers follow the same rules as the stock decimals
                    ' above. An empty nullable becomes NULL, and precision and scale are taken
                    ' from each value.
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
                    ' The ten user-defined texts are bound as VarChar, a non-Unicode type, so
                    ' characters outside the server's code page for the column may not survive
                    ' storage. Nothing becomes NULL, while "" stays an empty string.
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
                    ' record_status is a Short bound as SmallInt, so its whole range fits. Because
                    ' it is not nullable, every new row gets an explicit status, including 0.
                    .Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                    ' Unlike the other id arguments, company_id accepts an empty value and is then
                    ' stored as NULL.
                    If Not intcompany_id.HasValue Then
                        .Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                    End If
                    If strlist_id Is Nothing Then
                        .Parameters.Add("@list_id", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@list_id", SqlDbType.VarChar).Value = strlist_id
                    End If
                    ' date_updated comes only from the argument, and nothing here stamps the
                    ' current time. When the caller passes an empty Date?, this parameter is sent
                    ' as NULL.
                    If Not dtdate_updated.HasValue Then
                        .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                    End If
                    ' auto_sn is a Char flag like the tracking flags, and auto_sn_value beside it
                    ' is an optional Decimal. The two are bound independently, so either may be
                    ' NULL regardless of the other.
                    If strauto_sn Is Nothing Then
                        .Parameters.Add("@auto_sn", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@auto_sn", SqlDbType.Char).Value = strauto_sn
                    End If
                    If Not decauto_sn_value.HasValue Then
                        .Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = decauto_sn_value
                    End If
                    ' item_type closes the parameter list and, like the other plain Integers, is
                    ' always sent as a value.
                    .Parameters.Add("@item_type", SqlDbType.Int).Value = intitem_type

                    ' The row count returned by ExecuteNonQuery is discarded; success is judged
                    ' only by the absence of an exception. A failure here jumps to the Catch and
                    ' skips the identity read below.
                    .ExecuteNonQuery()
                End With
            End Using

            ' The identity is read by a separate command on the same connection immediately after
            ' the insert, because @@Identity reports the last identity value generated on that
            ' connection. Running it on another connection, or after another insert on this one,
            ' would yield a different number.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                ' ExecuteScalar returns the identity as a Decimal, which CInt converts, so 1042D
                ' becomes 1042. If no identity value exists, the scalar is DBNull and CInt throws,
                ' and a value above Integer.MaxValue overflows; the Catch wraps both cases.
                ' Assigning to Insert sets the return value, so the method returns normally only
                ' after this line succeeds.
                Insert = CInt(cmdIdentity.ExecuteScalar())
            End Using
        Catch ex As Exception
            ' Every failure is rethrown as an ApplicationException whose message puts the method
            ' and table name in front of the original text, with the original exception kept as
            ' InnerException. For example, a server error becomes "clsinventoryitem.Insert: Error
            ' inserting record to table "item": " followed by the server's message. If the insert
            ' succeeded and only the identity read failed, the row stays written, because nothing
            ' here undoes it.
            Throw New System.ApplicationException("clsinventoryitem.Insert: Error inserting record to table ""item"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
