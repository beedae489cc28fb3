' Adds one row to the item table through a SqlConnection the caller supplies, then returns the
' identity value that row was given. The single Insert method builds a fixed parameterised INSERT,
' binds each argument to its own named parameter, and runs it. It then runs a second command,
' SELECT @@Identity, on the same connection. The connection must already be open, and this code
' neither opens nor closes it. Any failure in either command reaches the caller as one
' ApplicationException.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsitem

    ''' <summary>
    ''' The arguments follow the column order of the INSERT, but binding is by parameter name, so
    ''' the order of the Add calls below does not affect the result. String and Nullable arguments
    ''' become SQL NULL when they are Nothing. Plain Integer and Int16 arguments have no such
    ''' branch, so they are always stored as numbers, and an unset id arrives as 0. The Integer
    ''' returned is the new row's identity, read after the insert has finished.
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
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
        ByVal intcheckout_duration As Nullable(Of Int32), _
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
        ByVal shtrecord_status As Int16, _
        ByVal intcompany_id As Nullable(Of Int32), _
        ByVal dtdate_updated As Nullable(Of DateTime) _
    ) As Integer

        ' Both commands run inside this Try. A failure from either one, such as a constraint
        ' violation, a closed connection or a bad identity cast, lands in the Catch below rather
        ' than reaching the caller in its raw form.
        Try

            ' create the command
            Const sql As String = "INSERT INTO [item] " & _
                "([item_number], [description], [class_id], [default_location_id], [cost], [avgcost], [manufacturer_id], [category_id], [model], [unit_of_measure], [reorder_qty], [alt_item_number], [linked_file], " & _
                "[list_price], [sale_price], [supplier_id], [manager], [checkout_duration], [width], [height], [length], " & _
                "[dimension_unit], [weight], [weight_unit], [usrdefdate1], [usrdefdate2], [usrdefdate3], " & _
                "[usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], " & _
                "[usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], " & _
                "[usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], " & _
                "[company_id], [date_updated]) " & _
                "VALUES (@item_number, @description, @class_id, @default_location_id, @cost, @avgcost, @manufacturer_id, @category_id, @model, @unit_of_measure, @reorder_qty, @alt_item_number, @linked_file, " & _
                "@list_price, @sale_price, @supplier_id, @manager, @checkout_duration, @width, @height, @length, " & _
                "@dimension_unit, @weight, @weight_unit, @usrdefdate1, @usrdefdate2, @usrdefdate3, " & _
                "@usrdefdate4, @usrdefdate5, @usrdefnumber1, @usrdefnumber2, @usrdefnumber3, @usrdefnumber4, " & _
                "@usrdefnumber5, @usrdeftext1, @usrdeftext2, @usrdeftext3, @usrdeftext4, @usrdeftext5, " & _
                "@usrdeftext6, @usrdeftext7, @usrdeftext8, @usrdeftext9, @usrdeftext10, @record_status, " & _
                "@company_id, @date_updated)"

            ' initialise the command
            Using cmdToExecute As SqlCommand = _
                New SqlCommand(sql, scConnection)

                ' add parameters
                If stritem_number Is Nothing Then
                    ' Only a Nothing string becomes DBNull. An empty string "" is not Nothing, so
                    ' it is stored as an empty varchar and not as NULL. No Size is set on the
                    ' parameter, so SqlClient takes the length from the value. Each name passed to
                    ' Add must match a placeholder in the SQL text exactly, or execution fails
                    ' because that variable is undeclared.
                    cmdToExecute.Parameters. _
                        Add("@item_number", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    ' Passing the string itself binds the text as given. Nothing here trims,
                    ' checks length or checks for duplicates, so any uniqueness rule is left to
                    ' the database.
                    cmdToExecute.Parameters. _
                        Add("@item_number", SqlDbType.VarChar). _
                        Value = stritem_number
                End If
                ' This is the same Nothing-to-NULL rule used for every String argument in this
                ' method.
                If strdescription Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@description", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@description", SqlDbType.VarChar). _
                        Value = strdescription
                End If
                ' The class id is a non-nullable Integer, so this parameter is always bound to a
                ' number. A caller that leaves it unset sends 0, not NULL, and it is the database
                ' that decides whether 0 is accepted.
                cmdToExecute.Parameters. _
                    Add("@class_id", SqlDbType.Int). _
                    Value = intclass_id
                ' Like class_id, this id always carries a value and has no NULL path.
                cmdToExecute.Parameters. _
                    Add("@default_location_id", SqlDbType.Int). _
                    Value = intdefault_location_id

                ' A Nullable(Of Decimal) counts as Nothing when it has no value, so an absent cost
                ' becomes NULL rather than 0.
                If deccost Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@cost", SqlDbType.Money). _
                        Value = DBNull.Value
                Else
                    ' When deccost is assigned to Value, the Nullable is boxed. A Nullable that
                    ' has a value boxes as a plain Decimal, so the parameter receives, for
                    ' example, 12.5D and not a Nullable wrapper.
                    cmdToExecute.Parameters. _
                        Add("@cost", SqlDbType.Money). _
                        Value = deccost
                End If

                If decavgcost Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@avgcost", SqlDbType.Money). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@avgcost", SqlDbType.Money). _
                        Value = decavgcost
                End If

                ' The manufacturer and category ids below follow the same non-nullable rule as
                ' class_id.
                cmdToExecute.Parameters. _
                    Add("@manufacturer_id", SqlDbType.Int). _
                    Value = intmanufacturer_id
                cmdToExecute.Parameters. _
                    Add("@category_id", SqlDbType.Int). _
                    Value = intcategory_id
                ' The model and unit of measure are free text, with the same NULL handling as the
                ' other strings.
                If strmodel Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@model", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@model", SqlDbType.VarChar). _
                        Value = strmodel
                End If
                If strunit_of_measure Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@unit_of_measure", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@unit_of_measure", SqlDbType.VarChar). _
                        Value = strunit_of_measure
                End If

                ' The reorder quantity is bound as Decimal, not Money, but it follows the same
                ' pattern. For example, Nothing is stored as NULL and 5.25D is stored as 5.25.
                If decreorder_qty Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@reorder_qty", SqlDbType.Decimal). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@reorder_qty", SqlDbType.Decimal). _
                        Value = decreorder_qty
                End If

                ' The alternate item number is bound independently of item_number. Nothing here
                ' checks it against the primary number.
                If stralt_item_number Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@alt_item_number", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@alt_item_number", SqlDbType.VarChar). _
                        Value = stralt_item_number
                End If
                ' Only the text of the linked file value is stored. No file is opened or checked
                ' by this method.
                If strlinked_file Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@linked_file", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@linked_file", SqlDbType.VarChar). _
                        Value = strlinked_file
                End If

                ' The list and sale prices use Money, like cost and avgcost, and each is treated
                ' independently. One can be NULL while the other holds a value.
                If declist_price Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@list_price", SqlDbType.Money). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@list_price", SqlDbType.Money). _
                        Value = declist_price
                End If

                If decsale_price Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@sale_price", SqlDbType.Money). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@sale_price", SqlDbType.Money). _
                        Value = decsale_price
                End If

                ' The supplier id is another always-bound Integer, so 0 is stored if the caller
                ' passes the default.
                cmdToExecute.Parameters. _
                    Add("@supplier_id", SqlDbType.Int). _
                    Value = intsupplier_id
                ' The manager is stored as plain text and is not looked up in any other table
                ' here.
                If strmanager Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@manager", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@manager", SqlDbType.VarChar). _
                        Value = strmanager
                End If

                ' The checkout duration is a Nullable Int32, so it can be NULL. The company id
                ' below is the only other integer argument with that option.
                If intcheckout_duration Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@checkout_duration", SqlDbType.Int). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@checkout_duration", SqlDbType.Int). _
                        Value = intcheckout_duration
                End If

                ' The width, height, length and weight are passed as strings and bound as VarChar.
                ' No numeric parsing happens here, so "12.5", "12,5" and "approx 12" are all
                ' stored exactly as written. Each unit travels in its own separate column.
                If strwidth Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@width", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@width", SqlDbType.VarChar). _
                        Value = strwidth
                End If
                If strheight Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@height", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@height", SqlDbType.VarChar). _
                        Value = strheight
                End If
                If strlength Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@length", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@length", SqlDbType.VarChar). _
                        Value = strlength
                End If
                If strdimension_unit Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@dimension_unit", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@dimension_unit", SqlDbType.VarChar). _
                        Value = strdimension_unit
                End If
                If strweight Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@weight", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@weight", SqlDbType.VarChar). _
                        Value = strweight
                End If
                If strweight_unit Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@weight_unit", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@weight_unit", SqlDbType.VarChar). _
                        Value = strweight_unit
                End If

                ' These are bound as SQL DateTime, whose range begins in the year 1753. A .NET
                ' value earlier than that, such as DateTime.MinValue, has a value and so skips the
                ' NULL branch. It then fails when the command executes, and that failure surfaces
                ' through the Catch as an ApplicationException.
                If dtusrdefdate1 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate1", SqlDbType.DateTime). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate1", SqlDbType.DateTime). _
                        Value = dtusrdefdate1
                End If

                If dtusrdefdate2 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate2", SqlDbType.DateTime). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate2", SqlDbType.DateTime). _
                        Value = dtusrdefdate2
                End If

                If dtusrdefdate3 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate3", SqlDbType.DateTime). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate3", SqlDbType.DateTime). _
                        Value = dtusrdefdate3
                End If

                If dtusrdefdate4 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate4", SqlDbType.DateTime). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate4", SqlDbType.DateTime). _
                        Value = dtusrdefdate4
                End If

                If dtusrdefdate5 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate5", SqlDbType.DateTime). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefdate5", SqlDbType.DateTime). _
                        Value = dtusrdefdate5
                End If

                ' The five user-defined numbers follow the Decimal pattern used for reorder_qty.
                ' Each is NULL when it has no value and is passed through unchanged when it has
                ' one.
                If decusrdefnumber1 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber1", SqlDbType.Decimal). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber1", SqlDbType.Decimal). _
                        Value = decusrdefnumber1
                End If

                If decusrdefnumber2 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber2", SqlDbType.Decimal). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber2", SqlDbType.Decimal). _
                        Value = decusrdefnumber2
                End If

                If decusrdefnumber3 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber3", SqlDbType.Decimal). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber3", SqlDbType.Decimal). _
                        Value = decusrdefnumber3
                End If

                If decusrdefnumber4 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber4", SqlDbType.Decimal). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber4", SqlDbType.Decimal). _
                        Value = decusrdefnumber4
                End If

                If decusrdefnumber5 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber5", SqlDbType.Decimal). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdefnumber5", SqlDbType.Decimal). _
                        Value = decusrdefnumber5
                End If

                ' The ten user-defined text fields repeat the string rule exactly. Nothing becomes
                ' NULL, and any other value, including "", is stored as given.
                If strusrdeftext1 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext1", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext1", SqlDbType.VarChar). _
                        Value = strusrdeftext1
                End If
                If strusrdeftext2 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext2", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext2", SqlDbType.VarChar). _
                        Value = strusrdeftext2
                End If
                If strusrdeftext3 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext3", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext3", SqlDbType.VarChar). _
                        Value = strusrdeftext3
                End If
                If strusrdeftext4 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext4", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext4", SqlDbType.VarChar). _
                        Value = strusrdeftext4
                End If
                If strusrdeftext5 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext5", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext5", SqlDbType.VarChar). _
                        Value = strusrdeftext5
                End If
                If strusrdeftext6 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext6", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext6", SqlDbType.VarChar). _
                        Value = strusrdeftext6
                End If
                If strusrdeftext7 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext7", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext7", SqlDbType.VarChar). _
                        Value = strusrdeftext7
                End If
                If strusrdeftext8 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext8", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext8", SqlDbType.VarChar). _
                        Value = strusrdeftext8
                End If
                If strusrdeftext9 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext9", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext9", SqlDbType.VarChar). _
                        Value = strusrdeftext9
                End If
                If strusrdeftext10 Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext10", SqlDbType.VarChar). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@usrdeftext10", SqlDbType.VarChar). _
                        Value = strusrdeftext10
                End If

                ' The record status is an Int16 bound as SmallInt, with no NULL path. The Int16
                ' type itself limits it to the range -32768 to 32767 before it reaches the
                ' database.
                cmdToExecute.Parameters. _
                    Add("@record_status", SqlDbType.SmallInt). _
                    Value = shtrecord_status

                ' Unlike the other ids, the company id is Nullable, so a row can be inserted with
                ' no company at all.
                If intcompany_id Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@company_id", SqlDbType.Int). _
                        Value = DBNull.Value
                Else
                    cmdToExecute.Parameters. _
                        Add("@company_id", SqlDbType.Int). _
                        Value = intcompany_id
                End If

                ' This method does not stamp the current time itself. The date_updated column
                ' receives exactly what the caller passes, or NULL when it is Nothing.
                If dtdate_updated Is Nothing Then
                    cmdToExecute.Parameters. _
                        Add("@date_updated", SqlDbType.DateTime). _
                        Value = DBNull.Value
                Else
                    ' Once this parameter is added, every placeholder in the INSERT text has a
                    ' matching parameter. The insert then runs, and after it the second command
                    ' reads the identity on the same connection.
                    cmdToExecute.Parameters. _
                        Add("@date_updated", SqlDbType.DateTime). _
                        Value = dtdate_updated
                End If

                ' execute
                cmdToExecute.ExecuteNonQuery()

            End Using

            ' get the ID of the last insert row
            Using cmdToExecute As SqlCommand = _
                New SqlCommand("SELECT @@Identity", _
                scConnection)

                ' return the value
                Return CType(cmdToExecute.ExecuteScalar(), Integer)

            End Using

        Catch ex As Exception

            ' Error.
            ' Throw the exception to the next handler.
            Const strError As String = "clsitem.Insert: " & _
                "Error inserting record to " & _
                "table ""item"": "
            ' The original exception is kept as InnerException, so a caller can still reach, for
            ' example, the SqlException and its error number. The message becomes the fixed prefix
            ' followed by the original message. This also covers the identity step. @@Identity
            ' comes back as a boxed decimal, or DBNull when no identity was produced on the
            ' connection. CType throws an InvalidCastException on DBNull and an OverflowException
            ' above 2147483647, and both are wrapped here.
            Throw New ApplicationException( _
                strError & ex.Message, ex)

        End Try

    End Function

End Class
