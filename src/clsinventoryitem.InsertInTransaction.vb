Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsinventoryitem

#Region "Insert"
    ''' <summary>
    ''' Insert a new row in the item table
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection</param>
    ''' <param name="stTransaction">A SQL Transaction (can be Nothing)</param>
    ''' <param name="stritem_number">item_number value (can be Nothing)</param>
    ''' <param name="strdescription">description value (can be Nothing)</param>
    ''' <param name="intdefault_location_id">default_location_id value</param>
    ''' <param name="deccost">cost value (can be Nothing)</param>
    ''' <param name="decavgcost">avgcost value (can be Nothing)</param>
    ''' <param name="intmanufacturer_id">manufacturer_id value</param>
    ''' <param name="intcategory_id">category_id value</param>
    ''' <param name="strunit_of_measure">unit_of_measure value (can be Nothing)</param>
    ''' <param name="decreorder_qty">reorder_qty value (can be Nothing)</param>
    ''' <param name="stralt_item_number">alt_item_number value (can be Nothing)</param>
    ''' <param name="strlinked_file">linked_file value (can be Nothing)</param>
    ''' <param name="declist_price">list_price value (can be Nothing)</param>
    ''' <param name="decsale_price">sale_price value (can be Nothing)</param>
    ''' <param name="intsupplier_id">supplier_id value</param>
    ''' <param name="decmin_stock_level">min_stock_level value (can be Nothing)</param>
    ''' <param name="decmax_stock_level">max_stock_level value (can be Nothing)</param>
    ''' <param name="decqty_available">qty_available value (can be Nothing)</param>
    ''' <param name="decqty_checked_out">qty_checked_out value (can be Nothing)</param>
    ''' <param name="decqty_in_house">qty_in_house value (can be Nothing)</param>
    ''' <param name="strtrack_serial_numbers">track_serial_numbers value (can be Nothing)</param>
    ''' <param name="strtrack_lots">track_lots value (can be Nothing)</param>
    ''' <param name="strtrack_date_codes">track_date_codes value (can be Nothing)</param>
    ''' <param name="strtrack_pallets">track_pallets value (can be Nothing)</param>
    ''' <param name="strtrack_pos">track_pos value (can be Nothing)</param>
    ''' <param name="strtrack_suppliers">track_suppliers value (can be Nothing)</param>
    ''' <param name="strtrack_customers">track_customers value (can be Nothing)</param>
    ''' <param name="strallow_fraction_qty">allow_fraction_qty value (can be Nothing)</param>
    ''' <param name="strmanager">manager value (can be Nothing)</param>
    ''' <param name="intcheckout_duration">checkout_duration value (can be Nothing)</param>
    ''' <param name="strwidth">width value (can be Nothing)</param>
    ''' <param name="strheight">height value (can be Nothing)</param>
    ''' <param name="strlength">length value (can be Nothing)</param>
    ''' <param name="strdimension_unit">dimension_unit value (can be Nothing)</param>
    ''' <param name="strweight">weight value (can be Nothing)</param>
    ''' <param name="strweight_unit">weight_unit value (can be Nothing)</param>
    ''' <param name="dtusrdefdate1">usrdefdate1 value (can be Nothing)</param>
    ''' <param name="dtusrdefdate2">usrdefdate2 value (can be Nothing)</param>
    ''' <param name="dtusrdefdate3">usrdefdate3 value (can be Nothing)</param>
    ''' <param name="dtusrdefdate4">usrdefdate4 value (can be Nothing)</param>
    ''' <param name="dtusrdefdate5">usrdefdate5 value (can be Nothing)</param>
    ''' <param name="decusrdefnumber1">usrdefnumber1 value (can be Nothing)</param>
    ''' <param name="decusrdefnumber2">usrdefnumber2 value (can be Nothing)</param>
    ''' <param name="decusrdefnumber3">usrdefnumber3 value (can be Nothing)</param>
    ''' <param name="decusrdefnumber4">usrdefnumber4 value (can be Nothing)</param>
    ''' <param name="decusrdefnumber5">usrdefnumber5 value (can be Nothing)</param>
    ''' <param name="strusrdeftext1">usrdeftext1 value (can be Nothing)</param>
    ''' <param name="strusrdeftext2">usrdeftext2 value (can be Nothing)</param>
    ''' <param name="strusrdeftext3">usrdeftext3 value (can be Nothing)</param>
    ''' <param name="strusrdeftext4">usrdeftext4 value (can be Nothing)</param>
    ''' <param name="strusrdeftext5">usrdeftext5 value (can be Nothing)</param>
    ''' <param name="strusrdeftext6">usrdeftext6 value (can be Nothing)</param>
    ''' <param name="strusrdeftext7">usrdeftext7 value (can be Nothing)</param>
    ''' <param name="strusrdeftext8">usrdeftext8 value (can be Nothing)</param>
    ''' <param name="strusrdeftext9">usrdeftext9 value (can be Nothing)</param>
    ''' <param name="strusrdeftext10">usrdeftext10 value (can be Nothing)</param>
    ''' <param name="shtrecord_status">record_status value</param>
    ''' <param name="intcompany_id">company_id value (can be Nothing)</param>
    ''' <param name="strlist_id">list_id value (can be Nothing)</param>
    ''' <param name="dtdate_updated">date_updated value (can be Nothing)</param>
    ''' <param name="strauto_sn">auto_sn value (can be Nothing)</param>
    ''' <param name="decauto_sn_value">auto_sn_value value (can be Nothing)</param>
    ''' <param name="intitem_type">item_type value</param>
    ''' <returns>The ID of the new entry in the table</returns>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal stritem_number As String, _
        ByVal strdescription As String, _
        ByVal intdefault_location_id As Integer, _
        ByVal deccost As Nullable(Of Decimal), _
        ByVal decavgcost As Nullable(Of Decimal), _
        ByVal intmanufacturer_id As Integer, _
        ByVal intcategory_id As Integer, _
        ByVal strunit_of_measure As String, _
        ByVal decreorder_qty As Nullable(Of Decimal), _
        ByVal stralt_item_number As String, _
        ByVal strlinked_file As String, _
        ByVal declist_price As Nullable(Of Decimal), _
        ByVal decsale_price As Nullable(Of Decimal), _
        ByVal intsupplier_id As Integer, _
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
        ByVal intcheckout_duration As Nullable(Of Integer), _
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
        ByVal shtrecord_status As Short, _
        ByVal intcompany_id As Nullable(Of Integer), _
        ByVal strlist_id As String, _
        ByVal dtdate_updated As Nullable(Of Date), _
        ByVal strauto_sn As String, _
        ByVal decauto_sn_value As Nullable(Of Decimal), _
        ByVal intitem_type As Integer) _
        As Integer

        ' This is set only from the identity query. Every earlier failure throws before Return.
        Dim intResult As Integer
        ' The column list and the VALUES list are paired by position, while parameters are matched
        ' by name. The order of the Add calls below does not matter. A new column needs an entry
        ' in both lists and one parameter. Because every column is named, a DBNull value stores
        ' NULL explicitly, and no column default is applied for it.
        Dim stSQL As String

        ' This one Try covers the INSERT and the identity read, so a caller sees a single
        ' ApplicationException type for both.
        Try
            ' form the SQL string
            stSQL = "INSERT INTO [item] ([item_number], [description], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], [track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type]) " & _
                    "VALUES (@item_number, @description, @default_location_id, @cost, @avgcost, @manufacturer_id, @category_id, @unit_of_measure, @reorder_qty, @alt_item_number, @linked_file, @list_price, @sale_price, @supplier_id, @min_stock_level, @max_stock_level, @qty_available, @qty_checked_out, @qty_in_house, @track_serial_numbers, @track_lots, @track_date_codes, @track_pallets, @track_pos, @track_suppliers, @track_customers, @allow_fraction_qty, @manager, @checkout_duration, @width, @height, @length, @dimension_unit, @weight, @weight_unit, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @list_id, @date_updated, @auto_sn, @auto_sn_value, @item_type)"

            ' form the command object
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)
                ' stTransaction may be Nothing, and the insert then commits on its own.
                ' scConnection must already be open, because nothing here opens or closes it.
                With scCommand
                    ' Insert parameter:  stritem_number
                    If stritem_number Is Nothing Then
                        ' A parameter whose Value is Nothing is not sent, and the server then
                        ' reports a missing parameter, so DBNull is set to store NULL. Only
                        ' Nothing maps to NULL. An empty string is stored as an empty string.
                        .Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        ' No size is given, so SqlClient takes it from the length of the string. A
                        ' value longer than the column fails on execute.
                        .Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                    End If

                    ' Insert parameter:  strdescription
                    If strdescription Is Nothing Then
                        ' Like every String argument here, Nothing becomes NULL and any other
                        ' value is passed unchanged. The Integer ids that have no null check, such
                        ' as default_location_id, manufacturer_id, category_id, supplier_id,
                        ' record_status and item_type, are always sent as given, and 0 is stored
                        ' as 0, not NULL.
                        .Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
                    End If

                    ' Insert parameter:  intdefault_location_id
                    .Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id

                    ' Insert parameter:  deccost
                    If deccost Is Nothing Then
                        ' The Nullable Is Nothing test is true only when HasValue is False. A
                        ' Decimal value of 0 still goes down the Else branch and is stored as 0.
                        .Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Assigning the Nullable to Value boxes the Decimal it holds. The SQL
                        ' money type keeps four decimal places, and values outside its range fail
                        ' on execute.
                        .Parameters.Add("@cost", SqlDbType.Money).Value = deccost
                    End If

                    ' Insert parameter:  decavgcost
                    If decavgcost Is Nothing Then
                        .Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' avgcost is taken from the caller as given and is not worked out from
                        ' cost here.
                        .Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
                    End If

                    ' Insert parameter:  intmanufacturer_id
                    .Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id

                    ' Insert parameter:  intcategory_id
                    .Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id

                    ' Insert parameter:  strunit_of_measure
                    If strunit_of_measure Is Nothing Then
                        .Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                    End If

                    ' Insert parameter:  decreorder_qty
                    If decreorder_qty Is Nothing Then
                        ' Precision and Scale are not set, so SqlClient takes them from the
                        ' Decimal value itself.
                        .Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
                    End If

                    ' Insert parameter:  stralt_item_number
                    If stralt_item_number Is Nothing Then
                        .Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
                    End If

                    ' Insert parameter:  strlinked_file
                    If strlinked_file Is Nothing Then
                        .Parameters.Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
                    End If

                    ' Insert parameter:  declist_price
                    If declist_price Is Nothing Then
                        .Parameters.Add("@list_price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@list_price", SqlDbType.Money).Value = declist_price
                    End If

                    ' Insert parameter:  decsale_price
                    If decsale_price Is Nothing Then
                        .Parameters.Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@sale_price", SqlDbType.Money).Value = decsale_price
                    End If

                    ' Insert parameter:  intsupplier_id
                    .Parameters.Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id

                    ' Insert parameter:  decmin_stock_level
                    If decmin_stock_level Is Nothing Then
                        ' min_stock_level and max_stock_level are passed through separately, and
                        ' no ordering between them is checked here.
                        .Parameters.Add("@min_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@min_stock_level", SqlDbType.Decimal).Value = decmin_stock_level
                    End If

                    ' Insert parameter:  decmax_stock_level
                    If decmax_stock_level Is Nothing Then
                        .Parameters.Add("@max_stock_level", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@max_stock_level", SqlDbType.Decimal).Value = decmax_stock_level
                    End If

                    ' Insert parameter:  decqty_available
                    If decqty_available Is Nothing Then
                        ' The three quantity values are stored as given, and no total is derived
                        ' from them here.
                        .Parameters.Add("@qty_available", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@qty_available", SqlDbType.Decimal).Value = decqty_available
                    End If

                    ' Insert parameter:  decqty_checked_out
                    If decqty_checked_out Is Nothing Then
                        .Parameters.Add("@qty_checked_out", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@qty_checked_out", SqlDbType.Decimal).Value = decqty_checked_out
                    End If

                    ' Insert parameter:  decqty_in_house
                    If decqty_in_house Is Nothing Then
                        .Parameters.Add("@qty_in_house", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@qty_in_house", SqlDbType.Decimal).Value = decqty_in_house
                    End If

                    ' Insert parameter:  strtrack_serial_numbers
                    If strtrack_serial_numbers Is Nothing Then
                        ' The track flags go as Char, so a string longer than the column fails on
                        ' execute. Nothing stores NULL, not a default flag.
                        .Parameters.Add("@track_serial_numbers", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_serial_numbers", SqlDbType.Char).Value = strtrack_serial_numbers
                    End If

                    ' Insert parameter:  strtrack_lots
                    If strtrack_lots Is Nothing Then
                        .Parameters.Add("@track_lots", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_lots", SqlDbType.Char).Value = strtrack_lots
                    End If

                    ' Insert parameter:  strtrack_date_codes
                    If strtrack_date_codes Is Nothing Then
                        .Parameters.Add("@track_date_codes", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_date_codes", SqlDbType.Char).Value = strtrack_date_codes
                    End If

                    ' Insert parameter:  strtrack_pallets
                    If strtrack_pallets Is Nothing Then
                        .Parameters.Add("@track_pallets", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_pallets", SqlDbType.Char).Value = strtrack_pallets
                    End If

                    ' Insert parameter:  strtrack_pos
                    If strtrack_pos Is Nothing Then
                        .Parameters.Add("@track_pos", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_pos", SqlDbType.Char).Value = strtrack_pos
                    End If

                    ' Insert parameter:  strtrack_suppliers
                    If strtrack_suppliers Is Nothing Then
                        .Parameters.Add("@track_suppliers", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_suppliers", SqlDbType.Char).Value = strtrack_suppliers
                    End If

                    ' Insert parameter:  strtrack_customers
                    If strtrack_customers Is Nothing Then
                        .Parameters.Add("@track_customers", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@track_customers", SqlDbType.Char).Value = strtrack_customers
                    End If

                    ' Insert parameter:  strallow_fraction_qty
                    If strallow_fraction_qty Is Nothing Then
                        ' allow_fraction_qty is stored only as a flag. The quantity values above
                        ' are not rounded or checked against it here.
                        .Parameters.Add("@allow_fraction_qty", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@allow_fraction_qty", SqlDbType.Char).Value = strallow_fraction_qty
                    End If

                    ' Insert parameter:  strmanager
                    If strmanager Is Nothing Then
                        .Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
                    End If

                    ' Insert parameter:  intcheckout_duration
                    If intcheckout_duration Is Nothing Then
                        ' A Nullable(Of Integer) with no value maps to NULL. The value 0 is stored
                        ' as 0.
                        .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                    End If

                    ' Insert parameter:  strwidth
                    If strwidth Is Nothing Then
                        ' Width, height, length and weight are sent as text, not numbers. Whatever
                        ' format the caller gives is stored unchanged, and no unit conversion is
                        ' done.
                        .Parameters.Add("@width", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@width", SqlDbType.VarChar).Value = strwidth
                    End If

                    ' Insert parameter:  strheight
                    If strheight Is Nothing Then
                        .Parameters.Add("@height", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@height", SqlDbType.VarChar).Value = strheight
                    End If

                    ' Insert parameter:  strlength
                    If strlength Is Nothing Then
                        .Parameters.Add("@length", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@length", SqlDbType.VarChar).Value = strlength
                    End If

                    ' Insert parameter:  strdimension_unit
                    If strdimension_unit Is Nothing Then
                        .Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
                    End If

                    ' Insert parameter:  strweight
                    If strweight Is Nothing Then
                        .Parameters.Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@weight", SqlDbType.VarChar).Value = strweight
                    End If

                    ' Insert parameter:  strweight_unit
                    If strweight_unit Is Nothing Then
                        .Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
                    End If

                    ' Insert parameter:  dtusrdefdate1
                    If dtusrdefdate1 Is Nothing Then
                        .Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' SqlDbType.DateTime cannot hold values below the SQL datetime range, such
                        ' as Date.MinValue. These fail on execute and surface through the Catch
                        ' below.
                        .Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                    End If

                    ' Insert parameter:  dtusrdefdate2
                    If dtusrdefdate2 Is Nothing Then
                        .Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                    End If

                    ' Insert parameter:  dtusrdefdate3
                    If dtusrdefdate3 Is Nothing Then
                        .Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                    End If

                    ' Insert parameter:  dtusrdefdate4
                    If dtusrdefdate4 Is Nothing Then
                        .Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                    End If

                    ' Insert parameter:  dtusrdefdate5
                    If dtusrdefdate5 Is Nothing Then
                        .Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                    End If

                    ' Insert parameter:  decusrdefnumber1
                    If decusrdefnumber1 Is Nothing Then
                        .Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                    End If

                    ' Insert parameter:  decusrdefnumber2
                    If decusrdefnumber2 Is Nothing Then
                        .Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                    End If

                    ' Insert parameter:  decusrdefnumber3
                    If decusrdefnumber3 Is Nothing Then
                        .Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                    End If

                    ' Insert parameter:  decusrdefnumber4
                    If decusrdefnumber4 Is Nothing Then
                        .Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                    End If

                    ' Insert parameter:  decusrdefnumber5
                    If decusrdefnumber5 Is Nothing Then
                        .Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                    End If

                    ' Insert parameter:  strusrdeftext1
                    If strusrdeftext1 Is Nothing Then
                        .Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                    End If

                    ' Insert parameter:  strusrdeftext2
                    If strusrdeftext2 Is Nothing Then
                        .Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                    End If

                    ' Insert parameter:  strusrdeftext3
                    If strusrdeftext3 Is Nothing Then
                        .Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                    End If

                    ' Insert parameter:  strusrdeftext4
                    If strusrdeftext4 Is Nothing Then
                        .Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                    End If

                    ' Insert parameter:  strusrdeftext5
                    If strusrdeftext5 Is Nothing Then
                        .Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                    End If

                    ' Insert parameter:  strusrdeftext6
                    If strusrdeftext6 Is Nothing Then
                        .Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                    End If

                    ' Insert parameter:  strusrdeftext7
                    If strusrdeftext7 Is Nothing Then
                        .Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                    End If

                    ' Insert parameter:  strusrdeftext8
                    If strusrdeftext8 Is Nothing Then
                        .Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                    End If

                    ' Insert parameter:  strusrdeftext9
                    If strusrdeftext9 Is Nothing Then
                        .Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                    End If

                    ' Insert parameter:  strusrdeftext10
                    If strusrdeftext10 Is Nothing Then
                        .Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                    End If

                    ' Insert parameter:  shtrecord_status
                    .Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status

                    ' Insert parameter:  intcompany_id
                    If intcompany_id Is Nothing Then
                        ' company_id is the only id argument that may be Nothing. It is stored as
                        ' NULL in that case.
                        .Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                    End If

                    ' Insert parameter:  strlist_id
                    If strlist_id Is Nothing Then
                        .Parameters.Add("@list_id", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@list_id", SqlDbType.VarChar).Value = strlist_id
                    End If

                    ' Insert parameter:  dtdate_updated
                    If dtdate_updated Is Nothing Then
                        ' date_updated is taken from the caller and is not set to the current time
                        ' here. Nothing stores NULL.
                        .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                    End If

                    ' Insert parameter:  strauto_sn
                    If strauto_sn Is Nothing Then
                        ' auto_sn is a Char flag. auto_sn_value is stored alongside it as given,
                        ' and no serial number is made here.
                        .Parameters.Add("@auto_sn", SqlDbType.Char).Value = DBNull.Value
                    Else
                        .Parameters.Add("@auto_sn", SqlDbType.Char).Value = strauto_sn
                    End If

                    ' Insert parameter:  decauto_sn_value
                    If decauto_sn_value Is Nothing Then
                        .Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = decauto_sn_value
                    End If

                    ' Insert parameter:  intitem_type
                    .Parameters.Add("@item_type", SqlDbType.Int).Value = intitem_type

                    ' Execute the INSERT statement
                    .ExecuteNonQuery()
                End With
            End Using

            ' form the SELECT NewID command object
            Using scID As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' This command must take the same stTransaction as the INSERT. SqlClient rejects a
                ' command that leaves out the pending transaction of its connection.
                With scID
                    ' @@Identity is the last identity value made on this connection in any scope,
                    ' so this must run on the same connection and transaction as the INSERT, and
                    ' with no other insert between the two. ExecuteScalar returns DBNull when no
                    ' identity was made, and CInt then throws. An identity above Int32.MaxValue,
                    ' such as 2147483648, also throws on the CInt.
                    intResult = CInt(.ExecuteScalar())
                End With
            End Using

        Catch e As Exception
            ' Every failure, from either command or from the CInt, is rethrown with the table
            ' named and the first error kept as InnerException. Nothing is rolled back here. The
            ' caller owns stTransaction and the connection and must decide whether to commit or
            ' roll back.
            Throw New ApplicationException("clsinventoryitem.Insert: Error inserting record to table ""item"": " & e.Message, e)
        End Try

        ' This line is reached only after both commands succeed, so a failed insert never comes
        ' back as 0.
        Return intResult
    End Function
#End Region

End Class
