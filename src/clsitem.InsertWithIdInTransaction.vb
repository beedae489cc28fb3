' Writes one new row to the item table inside a transaction the caller already holds, and does no
' commit, rollback or connection handling of its own. Insert takes every column value as a
' separate argument and binds each one to a named parameter of a fixed INSERT statement. It then
' runs that statement once with ExecuteNonQuery. String and Nullable arguments that are Nothing
' are bound as DBNull, while plain Integer and Short arguments are always bound as values. Any
' failure, whether from binding or from the server, reaches the caller as an ApplicationException
' that keeps the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsitem

    ' Insert Method:  This method persists a new instance of this entity to the database.
    ' Inserts the supplied values into a new record in the item table.
    ' Returns: Nothing
    Friend Shared Sub Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                       ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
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
                                       ByVal dtusrdefdate1 As System.Nullable(Of DateTime), _
                                       ByVal dtusrdefdate2 As System.Nullable(Of DateTime), _
                                       ByVal dtusrdefdate3 As System.Nullable(Of DateTime), _
                                       ByVal dtusrdefdate4 As System.Nullable(Of DateTime), _
                                       ByVal dtusrdefdate5 As System.Nullable(Of DateTime), _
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
                                       ByVal dtdate_updated As System.Nullable(Of DateTime))

        ' Declare the SQL statement that will query the database.
        Dim strSQL As String = "INSERT INTO [item] ([item_id], [item_number], [description], [class_id], [default_location_id], [cost], " & _
                               "[avgcost], [manufacturer_id], [category_id], [model], [unit_of_measure], [reorder_qty], [alt_item_number], " & _
                               "[linked_file], [list_price], [sale_price], [supplier_id], [manager], [checkout_duration], [width], [height], " & _
                               "[length], [dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], " & _
                               "[usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], " & _
                               "[usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], " & _
                               "[usrdeftext10], [record_status], [company_id], [date_updated]) " & _
                               "VALUES (@item_id, @item_number, @description, @class_id, @default_location_id, @cost, @avgcost, @manufacturer_id, " & _
                               "@category_id, @model, @unit_of_measure, @reorder_qty, @alt_item_number, @linked_file, @list_price, @sale_price, " & _
                               "@supplier_id, @manager, @checkout_duration, @width, @height, @length, @dimension_unit, @weight, @weight_unit, " & _
                               "@usrdefdate1, @usrdefdate2, @usrdefdate3, @usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, " & _
                               "@usrdefnumber4, @usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, @usrdeftext6, " & _
                               "@usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, @company_id, @date_updated)"

        ' NOTE: The commands encapsulated in the using statement will ensure that 
        ' the SqlCommand object is properly disposed and also simplfies the code 
        ' by removing the need for an explicit Finally CLause.  For more on the 
        ' using statement: http://msdn.microsoft.com/en-us/library/htd05whh.aspx
        Try
            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' refuses to run a command on a connection with a pending transaction unless that same
            ' transaction is set on the command, so scConnection must already be open and
            ' stTransaction must belong to it. Nothing here opens, commits or closes either one,
            ' so the new row becomes permanent only when the caller commits.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' item_id comes from the caller and is not generated here, so the caller must pick
                ' a value the table will accept; if the server rejects it, the error comes from
                ' ExecuteNonQuery. Each parameter name added below must match its placeholder in
                ' strSQL exactly, because SqlClient binds by name, not by position.
                scCommand.Parameters.Add("@item_id", SqlDbType.Int).Value = intitem_id
                ' Only Nothing becomes NULL. An empty string is not Nothing, so passing "" for
                ' item_number stores an empty string rather than NULL. The explicit DBNull is
                ' required because SqlClient treats a parameter whose Value is Nothing as not
                ' supplied, and the server then rejects the whole statement.
                If stritem_number Is Nothing Then
                    scCommand.Parameters.Add("@item_number", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' No Size is set on the VarChar parameters, so SqlClient takes the length from
                    ' the string itself. What happens to a value longer than the column is decided
                    ' by the server, not by this code.
                    scCommand.Parameters.Add("@item_number", SqlDbType.VarChar).Value = stritem_number
                End If
                ' Description follows the same rule as item_number: Nothing is stored as NULL, and
                ' any other string, including an empty one, is stored as given.
                If strdescription Is Nothing Then
                    scCommand.Parameters.Add("@description", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@description", SqlDbType.VarChar).Value = strdescription
                End If
                ' class_id and default_location_id are plain Integers, so they can never be NULL
                ' here. A caller with no real value still writes a number; for example, 0 is
                ' written as 0.
                scCommand.Parameters.Add("@class_id", SqlDbType.Int).Value = intclass_id
                scCommand.Parameters.Add("@default_location_id", SqlDbType.Int).Value = intdefault_location_id
                ' For a Nullable argument, Is Nothing is true when HasValue is False. When it does
                ' have a value, assigning it to Value boxes the underlying Decimal, so the
                ' parameter holds the number itself and not a Nullable wrapper.
                If deccost Is Nothing Then
                    scCommand.Parameters.Add("@cost", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Money keeps only four decimal places, so digits after the fourth, as in a
                    ' cost of 12.34567, are not kept in the stored value.
                    scCommand.Parameters.Add("@cost", SqlDbType.Money).Value = deccost
                End If
                If decavgcost Is Nothing Then
                    scCommand.Parameters.Add("@avgcost", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@avgcost", SqlDbType.Money).Value = decavgcost
                End If
                ' manufacturer_id and category_id, like supplier_id further down, are non-nullable
                ' Integers and are always written as values, never as NULL.
                scCommand.Parameters.Add("@manufacturer_id", SqlDbType.Int).Value = intmanufacturer_id
                scCommand.Parameters.Add("@category_id", SqlDbType.Int).Value = intcategory_id
                If strmodel Is Nothing Then
                    scCommand.Parameters.Add("@model", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@model", SqlDbType.VarChar).Value = strmodel
                End If
                If strunit_of_measure Is Nothing Then
                    scCommand.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@unit_of_measure", SqlDbType.VarChar).Value = strunit_of_measure
                End If
                ' Unlike the Money fields, reorder_qty is bound as SqlDbType.Decimal with no
                ' Precision or Scale set. SqlClient therefore derives them from the value; 12.50,
                ' for example, gives precision 4 and scale 2. The server then converts the value
                ' to the column's own type.
                If decreorder_qty Is Nothing Then
                    scCommand.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@reorder_qty", SqlDbType.Decimal).Value = decreorder_qty
                End If
                If stralt_item_number Is Nothing Then
                    scCommand.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@alt_item_number", SqlDbType.VarChar).Value = stralt_item_number
                End If
                ' linked_file is stored only as the given string. No file is opened, located or
                ' checked here.
                If strlinked_file Is Nothing Then
                    scCommand.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@linked_file", SqlDbType.VarChar).Value = strlinked_file
                End If
                ' list_price and sale_price use Money, like cost and avgcost, so the same
                ' four-decimal limit applies to them.
                If declist_price Is Nothing Then
                    scCommand.Parameters.Add("@list_price", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@list_price", SqlDbType.Money).Value = declist_price
                End If
                If decsale_price Is Nothing Then
                    scCommand.Parameters.Add("@sale_price", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@sale_price", SqlDbType.Money).Value = decsale_price
                End If
                scCommand.Parameters.Add("@supplier_id", SqlDbType.Int).Value = intsupplier_id
                ' manager is bound as plain VarChar text. It is not looked up or validated against
                ' anything before the insert.
                If strmanager Is Nothing Then
                    scCommand.Parameters.Add("@manager", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@manager", SqlDbType.VarChar).Value = strmanager
                End If
                ' Unlike the Integer ids above, checkout_duration is nullable. Nothing stores
                ' NULL, while 0 is a real value and stores 0, so callers must not use 0 to mean
                ' "none".
                If intcheckout_duration Is Nothing Then
                    scCommand.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@checkout_duration", SqlDbType.Int).Value = intcheckout_duration
                End If
                ' Width, height, length and weight are all bound as VarChar text, as are their
                ' unit fields. No numeric conversion or check happens here, so "12.5" and "about
                ' 12" are both sent exactly as given.
                If strwidth Is Nothing Then
                    scCommand.Parameters.Add("@width", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@width", SqlDbType.VarChar).Value = strwidth
                End If
                If strheight Is Nothing Then
                    scCommand.Parameters.Add("@height", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@height", SqlDbType.VarChar).Value = strheight
                End If
                If strlength Is Nothing Then
                    scCommand.Parameters.Add("@length", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@length", SqlDbType.VarChar).Value = strlength
                End If
                If strdimension_unit Is Nothing Then
                    scCommand.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@dimension_unit", SqlDbType.VarChar).Value = strdimension_unit
                End If
                If strweight Is Nothing Then
                    scCommand.Parameters.Add("@weight", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@weight", SqlDbType.VarChar).Value = strweight
                End If
                If strweight_unit Is Nothing Then
                    scCommand.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@weight_unit", SqlDbType.VarChar).Value = strweight_unit
                End If
                ' The five user-defined dates follow the same Nothing-to-DBNull rule.
                ' SqlDbType.DateTime has a narrower range than .NET DateTime, so a value such as
                ' DateTime.MinValue fails when the command runs, and that failure is reported
                ' through the Catch below.
                If dtusrdefdate1 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate1", SqlDbType.DateTime).Value = dtusrdefdate1
                End If
                If dtusrdefdate2 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate2", SqlDbType.DateTime).Value = dtusrdefdate2
                End If
                If dtusrdefdate3 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate3", SqlDbType.DateTime).Value = dtusrdefdate3
                End If
                If dtusrdefdate4 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate4", SqlDbType.DateTime).Value = dtusrdefdate4
                End If
                If dtusrdefdate5 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefdate5", SqlDbType.DateTime).Value = dtusrdefdate5
                End If
                ' The five user-defined numbers are bound as SqlDbType.Decimal like reorder_qty,
                ' so their precision and scale also come from each value rather than from the
                ' column.
                If decusrdefnumber1 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber1", SqlDbType.Decimal).Value = decusrdefnumber1
                End If
                If decusrdefnumber2 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber2", SqlDbType.Decimal).Value = decusrdefnumber2
                End If
                If decusrdefnumber3 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber3", SqlDbType.Decimal).Value = decusrdefnumber3
                End If
                If decusrdefnumber4 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber4", SqlDbType.Decimal).Value = decusrdefnumber4
                End If
                If decusrdefnumber5 Is Nothing Then
                    scCommand.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdefnumber5", SqlDbType.Decimal).Value = decusrdefnumber5
                End If
                ' Each of the ten user-defined text values is checked on its own. Any mix of
                ' Nothing and non-Nothing arguments is allowed, and each one yields NULL or the
                ' given string independently.
                If strusrdeftext1 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext1", SqlDbType.VarChar).Value = strusrdeftext1
                End If
                If strusrdeftext2 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext2", SqlDbType.VarChar).Value = strusrdeftext2
                End If
                If strusrdeftext3 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext3", SqlDbType.VarChar).Value = strusrdeftext3
                End If
                If strusrdeftext4 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext4", SqlDbType.VarChar).Value = strusrdeftext4
                End If
                If strusrdeftext5 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext5", SqlDbType.VarChar).Value = strusrdeftext5
                End If
                If strusrdeftext6 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext6", SqlDbType.VarChar).Value = strusrdeftext6
                End If
                If strusrdeftext7 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext7", SqlDbType.VarChar).Value = strusrdeftext7
                End If
                If strusrdeftext8 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext8", SqlDbType.VarChar).Value = strusrdeftext8
                End If
                If strusrdeftext9 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext9", SqlDbType.VarChar).Value = strusrdeftext9
                End If
                If strusrdeftext10 Is Nothing Then
                    scCommand.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@usrdeftext10", SqlDbType.VarChar).Value = strusrdeftext10
                End If
                ' record_status is a Short bound as SmallInt and is always written. This method
                ' neither sets nor checks its value, so the caller decides what status a new row
                ' starts with.
                scCommand.Parameters.Add("@record_status", SqlDbType.SmallInt).Value = shtrecord_status
                ' company_id is nullable. When it is Nothing, the row is written with NULL rather
                ' than with any default company.
                If intcompany_id Is Nothing Then
                    scCommand.Parameters.Add("@company_id", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@company_id", SqlDbType.Int).Value = intcompany_id
                End If
                ' date_updated is written exactly as the caller passes it, and no current time is
                ' filled in here. Because the column is listed in the INSERT, Nothing stores NULL
                ' explicitly, and any column default does not apply.
                If dtdate_updated Is Nothing Then
                    scCommand.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@date_updated", SqlDbType.DateTime).Value = dtdate_updated
                End If

                ' Runs the single INSERT. The affected-row count it returns is discarded, so
                ' success is shown only by the absence of an exception. Leaving the Using block
                ' disposes the command before any exception reaches the Catch.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Exception
            ' Every exception from the Try block, including one raised while binding parameters,
            ' is rewrapped into a single ApplicationException. Its message names the method and
            ' the table, and its InnerException keeps the original, such as a SqlException with
            ' its error number. The transaction is not rolled back or touched here, so after
            ' catching this exception the caller must decide what to do with it.
            Throw New ApplicationException("clsitem.Insert: Error inserting record to table ""item"": " & ex.Message, ex)
        End Try

    End Sub

End Class
