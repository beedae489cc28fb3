' Writes one row into the item table over a SqlConnection that the caller opens and owns. The one
' shared routine joins a fixed INSERT statement that names 48 columns, each with a matching
' @-placeholder. It then creates a SqlCommand on the caller's connection, binds one typed
' parameter for each placeholder and executes the command once. A Nothing string or a Nullable
' with no value is bound as DBNull, so its column receives SQL NULL; plain Integer and Short
' arguments are always sent as values. Any failure, whether in binding or on the server, is
' rethrown as an ApplicationException whose message names the routine and the table and whose
' inner exception is the original error.
Partial Friend NotInheritable Class clsitem

#Region " Public Functions "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Insert a record into the "item" table.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="intitem_id">The value for the "item_id" SQL parameter.</param>
    ''' <param name="stritem_number">The value for the "item_number" SQL parameter.</param>
    ''' <param name="strdescription">The value for the "description" SQL parameter.</param>
    ''' <param name="intclass_id">The value for the "class_id" SQL parameter.</param>
    ''' <param name="intdefault_location_id">The value for the "default_location_id" SQL parameter.</param>
    ''' <param name="deccost">The value for the "cost" SQL parameter.</param>
    ''' <param name="decavgcost">The value for the "avgcost" SQL parameter.</param>
    ''' <param name="intmanufacturer_id">The value for the "manufacturer_id" SQL parameter.</param>
    ''' <param name="intcategory_id">The value for the "category_id" SQL parameter.</param>
    ''' <param name="strmodel">The value for the "model" SQL parameter.</param>
    ''' <param name="strunit_of_measure">The value for the "unit_of_measure" SQL parameter.</param>
    ''' <param name="decreorder_qty">The value for the "reorder_qty" SQL parameter.</param>
    ''' <param name="stralt_item_number">The value for the "alt_item_number" SQL parameter.</param>
    ''' <param name="strlinked_file">The value for the "linked_file" SQL parameter.</param>
    ''' <param name="declist_price">The value for the "list_price" SQL parameter.</param>
    ''' <param name="decsale_price">The value for the "sale_price" SQL parameter.</param>
    ''' <param name="intsupplier_id">The value for the "supplier_id" SQL parameter.</param>
    ''' <param name="strmanager">The value for the "manager" SQL parameter.</param>
    ''' <param name="intcheckout_duration">The value for the "checkout_duration" SQL parameter.</param>
    ''' <param name="strwidth">The value for the "width" SQL parameter.</param>
    ''' <param name="strheight">The value for the "height" SQL parameter.</param>
    ''' <param name="strlength">The value for the "length" SQL parameter.</param>
    ''' <param name="strdimension_unit">The value for the "dimension_unit" SQL parameter.</param>
    ''' <param name="strweight">The value for the "weight" SQL parameter.</param>
    ''' <param name="strweight_unit">The value for the "weight_unit" SQL parameter.</param>
    ''' <param name="dtusrdefdate1">The value for the "usrdefdate1" SQL parameter.</param>
    ''' <param name="dtusrdefdate2">The value for the "usrdefdate2" SQL parameter.</param>
    ''' <param name="dtusrdefdate3">The value for the "usrdefdate3" SQL parameter.</param>
    ''' <param name="dtusrdefdate4">The value for the "usrdefdate4" SQL parameter.</param>
    ''' <param name="dtusrdefdate5">The value for the "usrdefdate5" SQL parameter.</param>
    ''' <param name="decusrdefnumber1">The value for the "usrdefnumber1" SQL parameter.</param>
    ''' <param name="decusrdefnumber2">The value for the "usrdefnumber2" SQL parameter.</param>
    ''' <param name="decusrdefnumber3">The value for the "usrdefnumber3" SQL parameter.</param>
    ''' <param name="decusrdefnumber4">The value for the "usrdefnumber4" SQL parameter.</param>
    ''' <param name="decusrdefnumber5">The value for the "usrdefnumber5" SQL parameter.</param>
    ''' <param name="strusrdeftext1">The value for the "usrdeftext1" SQL parameter.</param>
    ''' <param name="strusrdeftext2">The value for the "usrdeftext2" SQL parameter.</param>
    ''' <param name="strusrdeftext3">The value for the "usrdeftext3" SQL parameter.</param>
    ''' <param name="strusrdeftext4">The value for the "usrdeftext4" SQL parameter.</param>
    ''' <param name="strusrdeftext5">The value for the "usrdeftext5" SQL parameter.</param>
    ''' <param name="strusrdeftext6">The value for the "usrdeftext6" SQL parameter.</param>
    ''' <param name="strusrdeftext7">The value for the "usrdeftext7" SQL parameter.</param>
    ''' <param name="strusrdeftext8">The value for the "usrdeftext8" SQL parameter.</param>
    ''' <param name="strusrdeftext9">The value for the "usrdeftext9" SQL parameter.</param>
    ''' <param name="strusrdeftext10">The value for the "usrdeftext10" SQL parameter.</param>
    ''' <param name="shtrecord_status">The value for the "record_status" SQL parameter.</param>
    ''' <param name="intcompany_id">The value for the "company_id" SQL parameter.</param>
    ''' <param name="dtdate_updated">The value for the "date_updated" SQL parameter.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Insert( _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal intitem_id As Integer, _
            ByVal stritem_number As String, _
            ByVal strdescription As String, _
            ByVal intclass_id As Integer, _
            ByVal intdefault_location_id As Integer, _
            ByVal deccost As System.Nullable(Of Decimal), _
            ByVal decavgcost As System.Nullable(Of Decimal), _
            ByVal intmanufacturer_id As Integer, _
            ByVal intcategory_id As Integer, _
            ByVal strmodel As String, _
            ByVal strunit_of_measure As String, _
            ByVal decreorder_qty As System.Nullable(Of Decimal), _
            ByVal stralt_item_number As String, _
            ByVal strlinked_file As String, _
            ByVal declist_price As System.Nullable(Of Decimal), _
            ByVal decsale_price As System.Nullable(Of Decimal), _
            ByVal intsupplier_id As Integer, _
            ByVal strmanager As String, _
            ByVal intcheckout_duration As System.Nullable(Of Integer), _
            ByVal strwidth As String, _
            ByVal strheight As String, _
            ByVal strlength As String, _
            ByVal strdimension_unit As String, _
            ByVal strweight As String, _
            ByVal strweight_unit As String, _
            ByVal dtusrdefdate1 As System.Nullable(Of Date), _
            ByVal dtusrdefdate2 As System.Nullable(Of Date), _
            ByVal dtusrdefdate3 As System.Nullable(Of Date), _
            ByVal dtusrdefdate4 As System.Nullable(Of Date), _
            ByVal dtusrdefdate5 As System.Nullable(Of Date), _
            ByVal decusrdefnumber1 As System.Nullable(Of Decimal), _
            ByVal decusrdefnumber2 As System.Nullable(Of Decimal), _
            ByVal decusrdefnumber3 As System.Nullable(Of Decimal), _
            ByVal decusrdefnumber4 As System.Nullable(Of Decimal), _
            ByVal decusrdefnumber5 As System.Nullable(Of Decimal), _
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
            ByVal intcompany_id As System.Nullable(Of Integer), _
            ByVal dtdate_updated As System.Nullable(Of Date) _
        )
        ' The Try covers building the statement, binding every parameter and executing it.
        ' Failures raised on the client before the server is reached, such as running a command on
        ' a connection that is not open, therefore also pass through the single wrapping Catch at
        ' the end.
        Try
            ' The column list and the VALUES list match by position: the Nth bracketed column
            ' receives the Nth placeholder, so [cost], the sixth column, takes @cost, the sixth
            ' placeholder. Adding or removing a column means editing both lists at the same
            ' position and adding one matching Parameters.Add below. No caller value is ever
            ' concatenated into this text, so the statement is the same on every call. Brackets
            ' quote each column name, so names such as description or length are read as
            ' identifiers.
            Dim strSQL As String = "INSERT INTO [item] (" & _
                "[item_id], " & _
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
                "[date_updated]" & _
            ") VALUES (" & _
                "@item_id, " & _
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
                "@date_updated" & _
            ")"
            ' The command runs on the caller's connection, which must already be open. The Using
            ' block disposes only the command when it ends, and the connection stays open for the
            ' caller to reuse or close. No Transaction is assigned to the command. SqlClient
            ' refuses to execute a command on a connection with a pending local transaction unless
            ' the command carries that transaction, so that case ends in the wrapped exception.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' SqlClient matches parameters to placeholders by name, not by the order they are
                ' added. Each @name in the statement needs exactly one Add with the same name. If
                ' one is left out, the server rejects the batch because the variable is
                ' undeclared. Because item_id is a plain Integer, an unset argument is sent as 0
                ' and never as NULL.
                cmdTemp.Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                ' Text fields follow one rule: only a Nothing reference becomes DBNull. An empty
                ' string "" fails the Is Nothing test, takes the Else branch and is stored as an
                ' empty string rather than NULL. So passing Nothing for item_number stores NULL,
                ' while passing "" stores a zero-length value.
                If stritem_number Is Nothing Then
                    cmdTemp.Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' No Size is given for VarChar parameters, so SqlClient sizes each one from
                    ' the length of the string actually passed. The column's own declared length,
                    ' defined in the database, governs what the server accepts.
                    cmdTemp.Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                End If
                If strdescription Is Nothing Then
                    cmdTemp.Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
                End If
                ' class_id and default_location_id are plain Integers with no DBNull branch, so
                ' these columns always receive a number. An argument the caller never set arrives
                ' as 0.
                cmdTemp.Parameters.Add("@class_id", SqlDbType.Int).Value = intclass_id
                cmdTemp.Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
                ' Nullable numeric fields follow one rule. When HasValue is False, the column gets
                ' DBNull. Because the column is named explicitly in the INSERT list, that stores
                ' NULL even if the table defines a default for the column. For example, deccost =
                ' Nothing stores NULL in [cost], while deccost = 12.5 takes the Else branch.
                If Not deccost.HasValue Then
                    cmdTemp.Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Assigning a Nullable(Of Decimal) that holds a value to the Object-typed
                    ' Value property boxes the underlying Decimal. The parameter therefore sees a
                    ' plain Decimal (12.5 in the earlier example) and sends it as Money.
                    cmdTemp.Parameters.Add("@cost", SqlDbType.Money).Value = deccost
                End If
                If Not decavgcost.HasValue Then
                    cmdTemp.Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
                End If
                ' manufacturer_id and category_id, like the other plain Integer ids, have no way
                ' to carry NULL from this method. An unset argument becomes 0.
                cmdTemp.Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id
                cmdTemp.Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id
                If strmodel Is Nothing Then
                    cmdTemp.Parameters.Add("@model", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@model", SqlDbType.VarChar).Value = strmodel
                End If
                If strunit_of_measure Is Nothing Then
                    cmdTemp.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                End If
                If Not decreorder_qty.HasValue Then
                    ' reorder_qty is bound as Decimal rather than Money, unlike the price fields.
                    ' No Precision or Scale is set on the parameter, so SqlClient takes them from
                    ' the value being sent.
                    cmdTemp.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
                End If
                If stralt_item_number Is Nothing Then
                    cmdTemp.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
                End If
                If strlinked_file Is Nothing Then
                    cmdTemp.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
                End If
                ' list_price and sale_price follow the same Nothing-to-NULL rule as cost and use
                ' the Money type. The method checks nothing about how the two prices relate to
                ' each other or to cost.
                If Not declist_price.HasValue Then
                    cmdTemp.Parameters.Add("@list_price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@list_price", SqlDbType.Money).Value = declist_price
                End If
                If Not decsale_price.HasValue Then
                    cmdTemp.Parameters.Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@sale_price", SqlDbType.Money).Value = decsale_price
                End If
                ' supplier_id is bound directly and is always a number. Unlike company_id further
                ' down, it cannot be stored as NULL through this method.
                cmdTemp.Parameters.Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id
                If strmanager Is Nothing Then
                    cmdTemp.Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
                End If
                ' checkout_duration is a Nullable(Of Integer), so unlike the plain Integer ids it
                ' can be stored as NULL. Nothing becomes DBNull; a value such as 14 is boxed to a
                ' plain Integer and sent as Int.
                If Not intcheckout_duration.HasValue Then
                    cmdTemp.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                End If
                ' width, height, length and weight are bound as text, not numbers. A value such as
                ' "12.5" is stored exactly as given, with no parsing, range check or check against
                ' dimension_unit or weight_unit. Each of these is still NULL only when its
                ' argument is Nothing.
                If strwidth Is Nothing Then
                    cmdTemp.Parameters.Add("@width", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@width", SqlDbType.VarChar).Value = strwidth
                End If
                If strheight Is Nothing Then
                    cmdTemp.Parameters.Add("@height", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@height", SqlDbType.VarChar).Value = strheight
                End If
                If strlength Is Nothing Then
                    cmdTemp.Parameters.Add("@length", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@length", SqlDbType.VarChar).Value = strlength
                End If
                If strdimension_unit Is Nothing Then
                    cmdTemp.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
                End If
                If strweight Is Nothing Then
                    cmdTemp.Parameters.Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@weight", SqlDbType.VarChar).Value = strweight
                End If
                If strweight_unit Is Nothing Then
                    cmdTemp.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
                End If
                ' The five user-defined dates are sent as SqlDbType.DateTime, keeping both date
                ' and time. A Date outside the range that SQL Server's datetime type can hold is
                ' rejected when the command executes and surfaces through the wrapped exception.
                If Not dtusrdefdate1.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                End If
                If Not dtusrdefdate2.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                End If
                If Not dtusrdefdate3.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                End If
                If Not dtusrdefdate4.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                End If
                If Not dtusrdefdate5.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                End If
                ' The five user-defined numbers use the Decimal type with the same rule: no value
                ' gives NULL, and a present value is boxed to Decimal, with precision and scale
                ' taken from that value.
                If Not decusrdefnumber1.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                End If
                If Not decusrdefnumber2.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                End If
                If Not decusrdefnumber3.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                End If
                If Not decusrdefnumber4.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                End If
                If Not decusrdefnumber5.HasValue Then
                    cmdTemp.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                End If
                ' The ten user-defined text fields repeat the string rule: only Nothing gives
                ' NULL, and an empty string is stored as an empty string. Each slot has its own
                ' distinct placeholder name, so copying a block without renaming both the
                ' placeholder and the argument would bind the wrong field.
                If strusrdeftext1 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                End If
                If strusrdeftext2 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                End If
                If strusrdeftext3 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                End If
                If strusrdeftext4 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                End If
                If strusrdeftext5 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                End If
                If strusrdeftext6 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                End If
                If strusrdeftext7 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                End If
                If strusrdeftext8 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                End If
                If strusrdeftext9 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                End If
                If strusrdeftext10 Is Nothing Then
                    cmdTemp.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                End If
                ' record_status is a Short bound as SmallInt. Both types span the same range, from
                ' -32768 to 32767, so every argument fits without conversion, and a value is
                ' always sent, never NULL.
                cmdTemp.Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                ' company_id is the only id in this method declared as Nullable(Of Integer). It
                ' can be stored as NULL when the caller passes Nothing, while the other ids always
                ' carry a number.
                If Not intcompany_id.HasValue Then
                    cmdTemp.Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                End If
                ' date_updated is taken from the caller and not generated here. Passing Nothing
                ' stores NULL in the column rather than the current time, and any time the caller
                ' supplies is stored as given.
                If Not dtdate_updated.HasValue Then
                    cmdTemp.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                End If
                ' Runs the INSERT once and discards the rows-affected count. The method returns
                ' nothing, so the caller's only sign of success is that no exception was thrown.
                ' Server-side errors, such as a rejected duplicate or a constraint violation, are
                ' raised here and go to the Catch.
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Every failure, including SqlException and InvalidOperationException, is replaced by
            ' an ApplicationException. Its message is the fixed prefix followed by the original
            ' message; the doubled quotes in the literal produce "item" in plain quotes. If the
            ' server reports X, the message reads: clsitem.Insert: Error inserting record to table
            ' "item": X. Callers that catch SqlException directly will not match and must inspect
            ' InnerException, which holds the original error.
            Throw New ApplicationException("clsitem.Insert: Error inserting record to table ""item"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
