' Inserts one row into the item table through a connection the caller supplies, with every column
' value, including the key item_id, passed in as its own argument. The single shared method builds
' a fixed parameterized INSERT statement and adds one typed SqlParameter for each column. Each
' Nothing string or empty Nullable argument becomes DBNull, so that column is stored as NULL. The
' statement then runs once with ExecuteNonQuery. The caller must open the connection first; the
' method neither opens nor closes it, and only the command it creates is disposed. Any failure is
' rethrown as an ApplicationException that wraps the original exception.
Option Strict On
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsinventoryitem

    ''' <summary>
    ''' Creates an insert query for this object and executes it using the specified SqlConnection
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use in creating the SqlCommand used for the insert query.</param>
    ''' <exception cref="System.ApplicationException">Thrown when an error occurs inserting the record.</exception>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intitem_id As Integer, ByVal stritem_number As String, ByVal strdescription As String, ByVal intdefault_location_id As Integer, ByVal deccost As Nullable(Of Decimal), ByVal decavgcost As Nullable(Of Decimal), ByVal intmanufacturer_id As Integer, ByVal intcategory_id As Integer, ByVal strunit_of_measure As String, ByVal decreorder_qty As Nullable(Of Decimal), ByVal stralt_item_number As String, ByVal strlinked_file As String, ByVal declist_price As Nullable(Of Decimal), ByVal decsale_price As Nullable(Of Decimal), ByVal intsupplier_id As Integer, ByVal decmin_stock_level As Nullable(Of Decimal), ByVal decmax_stock_level As Nullable(Of Decimal), ByVal decqty_available As Nullable(Of Decimal), ByVal decqty_checked_out As Nullable(Of Decimal), ByVal decqty_in_house As Nullable(Of Decimal), ByVal strtrack_serial_numbers As String, ByVal strtrack_lots As String, ByVal strtrack_date_codes As String, ByVal strtrack_pallets As String, ByVal strtrack_pos As String, ByVal strtrack_suppliers As String, ByVal strtrack_customers As String, ByVal strallow_fraction_qty As String, ByVal strmanager As String, ByVal intcheckout_duration As Nullable(Of Integer), ByVal strwidth As String, ByVal strheight As String, ByVal strlength As String, ByVal strdimension_unit As String, ByVal strweight As String, ByVal strweight_unit As String, ByVal dtusrdefdate1 As Nullable(Of Date), ByVal dtusrdefdate2 As Nullable(Of Date), ByVal dtusrdefdate3 As Nullable(Of Date), ByVal dtusrdefdate4 As Nullable(Of Date), ByVal dtusrdefdate5 As Nullable(Of Date), ByVal decusrdefnumber1 As Nullable(Of Decimal), ByVal decusrdefnumber2 As Nullable(Of Decimal), ByVal decusrdefnumber3 As Nullable(Of Decimal), ByVal decusrdefnumber4 As Nullable(Of Decimal), ByVal decusrdefnumber5 As Nullable(Of Decimal), ByVal strusrdeftext1 As String, ByVal strusrdeftext2 As String, ByVal strusrdeftext3 As String, ByVal strusrdeftext4 As String, ByVal strusrdeftext5 As String, ByVal strusrdeftext6 As String, ByVal strusrdeftext7 As String, ByVal strusrdeftext8 As String, ByVal strusrdeftext9 As String, ByVal strusrdeftext10 As String, ByVal shtrecord_status As Short, ByVal intcompany_id As Nullable(Of Integer), ByVal strlist_id As String, ByVal dtdate_updated As Nullable(Of Date), ByVal strauto_sn As String, ByVal decauto_sn_value As Nullable(Of Decimal), ByVal intitem_type As Integer)
        Dim strSQL As String

        ' The Try covers building the command, adding the parameters and executing it. A failed
        ' parameter assignment, a closed connection, a key or constraint violation, or a date out
        ' of range all reach the single Catch below.
        Try
            ' The column list and VALUES list pair up by position, 63 columns against 63 @
            ' placeholders. To add or remove a column, change both lists, the method signature and
            ' the matching Parameters.Add block together. SqlClient binds parameters by name, so
            ' the order of the Add calls below does not matter. Every placeholder in this text
            ' still needs a parameter of the same name, or the server rejects the statement.
            ' Square brackets quote each identifier, so names such as length are read as column
            ' names.
            strSQL = "INSERT INTO [item] ([item_id], [item_number], [description], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], [list_price], [sale_price], [supplier_id], [min_stock_level], [max_stock_level], [qty_available], [qty_checked_out], [qty_in_house], [track_serial_numbers], [track_lots], [track_date_codes], [track_pallets], [track_pos], [track_suppliers], [track_customers], [allow_fraction_qty], [manager], [checkout_duration], [width], [height], [length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [list_id], [date_updated], [auto_sn], [auto_sn_value], [item_type]) VALUES (@item_id, @item_number, @description, @default_location_id, @cost, @avgcost, @manufacturer_id, @category_id, @unit_of_measure, @reorder_qty, @alt_item_number, @linked_file, @list_price, @sale_price, @supplier_id, @min_stock_level, @max_stock_level, @qty_available, @qty_checked_out, @qty_in_house, @track_serial_numbers, @track_lots, @track_date_codes, @track_pallets, @track_pos, @track_suppliers, @track_customers, @allow_fraction_qty, @manager, @checkout_duration, @width, @height, @length, @dimension_unit, @weight, @weight_unit, @usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @list_id, @date_updated, @auto_sn, @auto_sn_value, @item_type)"

            ' Using disposes the command when the block ends, even after an exception. The
            ' connection is not disposed here, so the caller can reuse it for further commands.
            Using cmdSQL As New SqlClient.SqlCommand(strSQL, scConnection)

            With cmdSQL
              ' Plain Integer arguments such as this one are always sent as values. A zero stores
              ' 0, never NULL, so the caller cannot leave these columns empty through this method.
              .Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
              ' Each reference-type string is checked for Nothing because SqlClient does not send
              ' a parameter whose Value is Nothing as NULL. DBNull.Value is what produces an SQL
              ' NULL. An empty string "" is not Nothing, so it is stored as an empty string rather
              ' than NULL.
              If stritem_number Is Nothing Then
                 .Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
              Else
                 ' No Size is set on the VarChar parameter, so SqlClient takes the size from the
                 ' string being sent. Any length limit is enforced only by the column definition
                 ' at execution time.
                 .Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
              End If
              If strdescription Is Nothing Then
                 .Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
              Else
                 .Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
              End If
              .Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
              ' Nullable Decimal arguments use HasValue in the same way. For example, deccost =
              ' Nothing stores NULL, and deccost = 12.5 stores 12.5.
              If Not deccost.HasValue Then
                 ' Cost and the two price columns are sent as SQL money, which holds four decimal
                 ' places. A value with more decimal places is not stored with its full precision.
                 .Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
              Else
                 ' Assigning the Nullable to Value boxes it, and a boxed Nullable that has a value
                 ' becomes the underlying Decimal. The parameter therefore receives an ordinary
                 ' Decimal.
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
                 ' No Precision or Scale is set on the Decimal parameters. SqlClient derives them
                 ' from the value being sent, and the column's own precision and scale decide how
                 ' the value is finally stored.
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
              ' The stock-level and quantity arguments are stored exactly as given. Nothing here
              ' compares the minimum with the maximum, or checks that quantity available, checked
              ' out and in house agree with each other.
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
              If strtrack_serial_numbers Is Nothing Then
                 ' The tracking flags below are strings sent as fixed-length Char. Neither their
                 ' length nor their content is checked here, so the column definition alone
                 ' decides what is accepted.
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
              ' The manager value is stored as plain text, like the other VarChar fields. It is
              ' not looked up or validated against any other table.
              If strmanager Is Nothing Then
                 .Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
              Else
                 .Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
              End If
              ' A Nullable Integer follows the HasValue rule. Nothing stores NULL, while 0 is a
              ' real value and stores 0.
              If Not intcheckout_duration.HasValue Then
                 .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
              Else
                 .Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
              End If
              ' The dimensions and weight are taken as strings and sent as VarChar without any
              ' numeric parsing. A value such as "12.5" is stored as text, exactly as passed.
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
              ' SQL datetime cannot hold dates before 1753. A Date earlier than that, such as
              ' Date.MinValue, makes execution fail, and the failure surfaces through the Catch as
              ' an ApplicationException. Pass Nothing instead to store NULL.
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
              ' The five user-defined numbers share the Decimal handling of the quantity columns,
              ' with precision taken from each value.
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
              ' The ten user-defined text fields follow the same Nothing-to-DBNull rule as the
              ' other strings, so an empty string still stores an empty string.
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
              ' The Short maps directly to SmallInt and is always sent, so record_status is never
              ' NULL through this method.
              .Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
              ' Unlike the other id arguments, company_id is Nullable, so only this id column can
              ' be written as NULL here.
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
              ' date_updated comes entirely from the caller; this method does not fill in the
              ' current time. If the caller passes Nothing, the column is stored as NULL.
              If Not dtdate_updated.HasValue Then
                 .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
              Else
                 .Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
              End If
              ' auto_sn is sent as fixed-length Char, like the tracking flags, and its content is
              ' not interpreted here.
              If strauto_sn Is Nothing Then
                 .Parameters.Add("@auto_sn", SqlDbType.Char).Value = DBNull.Value
              Else
                 .Parameters.Add("@auto_sn", SqlDbType.Char).Value = strauto_sn
              End If
              ' auto_sn_value is stored as given, with no link enforced between it and auto_sn in
              ' this method.
              If Not decauto_sn_value.HasValue Then
                 .Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = DBNull.Value
              Else
                 .Parameters.Add("@auto_sn_value", SqlDbType.Decimal).Value = decauto_sn_value
              End If
              ' item_type is a plain Integer and is always sent, in the same way as item_id and
              ' the other non-nullable ids.
              .Parameters.Add("@item_type", SqlDbType.Int).Value = intitem_type

              ' The connection must already be open here, or ExecuteNonQuery throws. The count of
              ' affected rows it returns is discarded, so success is signalled only by the absence
              ' of an exception.
              .ExecuteNonQuery()
            End With
            End Using
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers can still inspect its
            ' type, for example a SqlException and its error number. The message gains a prefix
            ' naming the method and the table, giving text such as clsinventoryitem.Insert: Error
            ' inserting record to table "item": followed by the original message.
            Throw New System.ApplicationException("clsinventoryitem.Insert: Error inserting record to table ""item"": " & ex.Message, ex)
        End Try
    End Sub

End Class
