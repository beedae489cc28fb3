' Reads rows of the asset table into disconnected ADO.NET containers and always selects the same
' fixed list of columns. Each method builds its SELECT text, wraps it in a SqlCommand, and lets a
' SqlDataAdapter fill a DataSet, DataTable or single DataRow. One set of overloads opens and
' closes its own connection from gConnectionString; the other set runs on a SqlConnection the
' caller supplies and leaves that connection as they found it. The ParamArray overloads turn each
' SqlParameter into an equality test joined with AND, so the parameter name doubles as the column
' name. Every failure is rethrown as an ApplicationException that names the method and table and
' keeps the original as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsasset
    ''' <summary>
    ''' Returns every row of asset in a new DataSet, using a connection it opens from
    ''' gConnectionString and disposes before returning. With no WHERE clause, the result size grows
    ''' with the table.
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet

        Dim strQuery As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try

            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Create the connection
            scConnection = New SqlConnection(gConnectionString)

            ' The Using block disposes the connection even when Open or Fill throws, so the
            ' explicit Close below only runs on the success path and is not needed for cleanup.
            Using scConnection
                'Open the connection
                scConnection.Open()

                'Create the command
                scCommand = New SqlCommand(strQuery, scConnection)

                Using scCommand
                    'Create the data adapter and fill the dataset
                    sdaAdapter = New SqlDataAdapter(scCommand)

                    Using sdaAdapter
                        dsDataSet = New DataSet
                        ' Filling a DataSet this way creates a single DataTable with the adapter's
                        ' default name "Table", not "asset", so callers index it as Tables(0) or
                        ' Tables("Table").
                        sdaAdapter.Fill(dsDataSet)

                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

            ' The DataSet holds its own copy of the rows, so it stays usable after the connection,
            ' command and adapter have been disposed.
            Return dsDataSet

        Catch ex As Exception
            ' Any exception, including connection and SQL errors, is replaced by an
            ' ApplicationException whose message starts with the method name; the original is kept
            ' as InnerException for callers that need the SqlException details.
            Throw New System.ApplicationException("clsasset.GetDataSet: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as the parameterless GetDataSet, but filters rows by one equality test per parameter,
    ''' all of which must hold, on a connection it opens and disposes itself.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim lstCriteria As List(Of String)
        Dim strQuery As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try

            ' Holds one "[column] = @name" fragment per parameter until they are joined into the
            ' WHERE clause.
            lstCriteria = New List(Of String)

            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Build the criteria for the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The column name is the parameter name with "@" trimmed from both ends, so a
                ' parameter must be named after an asset column and start with "@". For example,
                ' @item_id = 5 and @location_id = 3 produce " WHERE [item_id] = @item_id AND
                ' [location_id] = @location_id".
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty parameter list no WHERE clause is added, and the call returns the
            ' whole table just like the parameterless overload.
            If lstCriteria.Count > 0 Then
                strQuery &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create the connection
            scConnection = New SqlConnection(gConnectionString)
            Using scConnection
                'Open the connection
                scConnection.Open()

                'Create the command
                scCommand = New SqlCommand(strQuery, scConnection)
                Using scCommand
                    ' The same parameter objects are attached to this command, so the names used
                    ' in the WHERE text match them one to one. A SqlParameter can belong to only
                    ' one parameter collection, so the same instances cannot be passed to a second
                    ' call while still attached here.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create the data adapter and fill the dataset
                    sdaAdapter = New SqlDataAdapter(scCommand)
                    Using sdaAdapter
                        dsDataSet = New DataSet
                        ' One DataTable named "Table" is filled with only the rows that match
                        ' every criterion; it is empty when nothing matches.
                        sdaAdapter.Fill(dsDataSet)
                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

            Return dsDataSet

        Catch ex As Exception
            ' Uses the same message as the other GetDataSet overloads, so the method name in the
            ' text does not tell the caller which overload failed.
            Throw New System.ApplicationException("clsasset.GetDataSet: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the rows whose asset_id equals the given value into a new DataSet on its own
    ''' connection. The result is a DataSet, not a row, so callers check Tables(0).Rows.Count to
    ''' tell whether the id was found.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intasset_id As Integer) As DataSet

        Dim strQuery As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try
            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"

            'Create the connection
            scConnection = New SqlConnection(gConnectionString)
            Using scConnection
                'Open the connection
                scConnection.Open()

                'Create the command
                scCommand = New SqlCommand(strQuery, scConnection)
                Using scCommand
                    ' AddWithValue infers the SQL type from the Integer argument, so @asset_id is
                    ' sent as an int and matches the name in the fixed WHERE text above.
                    scCommand.Parameters.AddWithValue("@asset_id", intasset_id)

                    'Create the data adapter and fill the dataset
                    sdaAdapter = New SqlDataAdapter(scCommand)
                    Using sdaAdapter
                        dsDataSet = New DataSet
                        ' A missing id gives a DataSet whose single table has no rows; it does not
                        ' raise an error.
                        sdaAdapter.Fill(dsDataSet)
                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

            Return dsDataSet

        Catch ex As Exception
            Throw New System.ApplicationException("clsasset.GetRecord: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same query and follows the same path as GetDataSet with a ParamArray; only the
    ''' method name in the error message differs. An empty parameter list returns every row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim lstCriteria As List(Of String)
        Dim strQuery As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try

            lstCriteria = New List(Of String)

            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Build the criteria for the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' Each "@name" parameter becomes "[name] = @name", for example @asset_tag gives
                ' "[asset_tag] = @asset_tag".
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstCriteria.Count > 0 Then
                strQuery &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create the connection
            scConnection = New SqlConnection(gConnectionString)
            Using scConnection
                'Open the connection
                scConnection.Open()

                'Create the command
                scCommand = New SqlCommand(strQuery, scConnection)
                Using scCommand
                    ' The parameters are attached after the WHERE text is built from their names,
                    ' so the text and the collection always carry the same set of names.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create the data adapter and fill the dataset
                    sdaAdapter = New SqlDataAdapter(scCommand)
                    Using sdaAdapter
                        dsDataSet = New DataSet
                        sdaAdapter.Fill(dsDataSet)
                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

            Return dsDataSet

        Catch ex As Exception
            ' The wrapped message names GetRecord, and the underlying error stays available
            ' through InnerException.
            Throw New System.ApplicationException("clsasset.GetRecord: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the unfiltered SELECT on the caller's connection and returns only the first row, or
    ''' Nothing when the table is empty. The caller keeps ownership of the connection; this method
    ''' neither opens it for good nor disposes it.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As DataRow
        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dtDataTable As DataTable
        Dim drDataRow As DataRow = Nothing

        ' Without an ORDER BY, which row counts as "first" is whatever order the server returns,
        ' so this overload is only predictable when the table holds at most one row.
        Try
            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Create the command to be used
            scCommand = New SqlCommand(strQuery, scConnection)

            ' Only the command, adapter and table are disposed here; scConnection belongs to the
            ' caller and is left open or closed as it was passed in.
            Using scCommand
                'Create the data adapter
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    'Create a new data table to hold the records.
                    dtDataTable = New DataTable("asset")

                    ' The returned row comes from this DataTable named "asset", so its columns
                    ' follow the SELECT list above.
                    Using dtDataTable
                        'Fill the data table (DataAdapter.Fill() automatically opens and closes the
                        'connection if it's not already open)
                        sdaAdapter.Fill(dtDataTable)

                        'Take the first row from the data table if there is one
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using

            'Return the data row
            Return drDataRow

        Catch ex As Exception
            ' drDataRow starts as Nothing, so a query with no rows returns Nothing rather than
            ' throwing; only real failures reach this handler.
            Throw New System.ApplicationException("clsasset.GetDataRow: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filtered version of GetDataRow: each parameter adds an AND-ed equality test, and the first
    ''' matching row is returned, or Nothing when none match. When more than one row matches, which
    ''' one is returned is not fixed, since the query has no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As DataRow

        Dim lstCriteria As List(Of String)
        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dtDataTable As DataTable
        Dim drDataRow As DataRow = Nothing

        Try

            ' Collects the criteria in the same "[column] = @name" form used by the other filtered
            ' overloads.
            lstCriteria = New List(Of String)

            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Build the criteria for the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' For example, a single parameter @asset_id = 42 yields "[asset_id] = @asset_id"
                ' and, after the join, " WHERE [asset_id] = @asset_id".
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves the query unfiltered, so this then behaves like
            ' GetDataRow(scConnection).
            If lstCriteria.Count > 0 Then
                strQuery &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create the command to be used
            scCommand = New SqlCommand(strQuery, scConnection)

            Using scCommand
                ' The parameters become owned by this command's collection, so the caller must
                ' pass fresh SqlParameter instances on each call.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    'Create a new data table to hold the records.
                    dtDataTable = New DataTable("asset")

                    Using dtDataTable
                        'Fill the data table (DataAdapter.Fill() automatically opens and closes the
                        'connection if it's not already open)
                        sdaAdapter.Fill(dtDataTable)

                        'Take the first row from the data table if there is one
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using

            'Return the data row
            Return drDataRow

        Catch ex As Exception
            ' Failures from building, executing or filling are all reported as
            ' ApplicationException, with the SqlException or other cause kept as InnerException.
            Throw New System.ApplicationException("clsasset.GetDataRow: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all asset rows in a DataTable named "asset", using the caller's connection. Fill
    ''' opens a closed connection only for the duration of the call and leaves an already open one
    ''' open.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As DataTable
        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dtDataTable As DataTable

        Try
            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Create the command
            scCommand = New SqlCommand(strQuery, scConnection)

            ' Only the command and adapter are disposed; the returned DataTable is not, since the
            ' caller receives it.
            Using scCommand
                'Create the data adapter
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    'Create the data table and fill it
                    dtDataTable = New DataTable("asset")
                    ' Because the table is created just before Fill, it starts empty, and each
                    ' call yields a fresh table with no rows carried over from earlier calls.
                    sdaAdapter.Fill(dtDataTable)
                End Using
            End Using

            'Return the data table
            Return dtDataTable

        Catch ex As Exception
            ' The connection is not touched in the handler, so after an error the caller still
            ' owns it and decides whether to close it.
            Throw New System.ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Dim lstCriteria As List(Of String)
        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dtDataTable As DataTable

        Try
            ' One entry per parameter; none are removed or merged, so passing two parameters with
            ' the same name repeats the test and the AddRange below would then hold two parameters
            ' with that name.
            lstCriteria = New List(Of String)

            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Build the criteria for the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The parameter name supplies both the bracketed column and the placeholder, for
                ' example @condition_id gives "[condition_id] = @condition_id".
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstCriteria.Count > 0 Then
                ' Join puts " AND " between fragments, so two criteria give "[a] = @a AND [b] =
                ' @b", and one criterion has no AND at all.
                strQuery &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create the command
            scCommand = New SqlCommand(strQuery, scConnection)

            Using scCommand
                ' Attaching the parameters here supplies the values for the placeholders written
                ' into the WHERE text above.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    'Create the data table and fill it
                    dtDataTable = New DataTable("asset")
                    ' When nothing matches, the returned table still has all the selected columns,
                    ' just zero rows.
                    sdaAdapter.Fill(dtDataTable)
                End Using
            End Using

            'Return the data table
            Return dtDataTable

        Catch ex As Exception
            ' Wraps the error with the method name, the same way as the unfiltered GetDataTable.
            Throw New System.ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Caller-connection version of the parameterless GetDataSet: every asset row goes into a new
    ''' DataSet whose single table is named "Table". The connection's open or closed state is
    ''' preserved.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As DataSet
        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try
            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Create the command
            scCommand = New SqlCommand(strQuery, scConnection)

            ' Disposing the command and adapter at the end of these blocks does not close
            ' scConnection; that stays with the caller.
            Using scCommand
                'Create the data adapter and fill the dataset
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    dsDataSet = New DataSet
                    ' Fill adds a table to the fresh DataSet, so the result holds exactly one
                    ' table for this query.
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using

            Return dsDataSet

        Catch ex As Exception
            ' The handler wraps every failure, including a connection the caller passed in an
            ' unusable state.
            Throw New System.ApplicationException("clsasset.GetDataSet: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Caller-connection version of the filtered GetDataSet: equality tests are AND-ed from the
    ''' parameters and the result goes into a new DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim lstCriteria As List(Of String)
        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try
            ' Criteria are built in the same way as in the self-connecting overload, so both
            ' produce the same SQL text for the same parameters.
            lstCriteria = New List(Of String)

            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"

            'Build the criteria for the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' A parameter named without "@" would be written without a placeholder sign, so
                ' the right-hand side would refer to a column rather than the value.
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstCriteria.Count > 0 Then
                strQuery &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create the command
            scCommand = New SqlCommand(strQuery, scConnection)

            Using scCommand
                ' Attaching the parameters is what binds the values to the placeholders; the same
                ' instances cannot also be attached to another command.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter and fill the dataset
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    dsDataSet = New DataSet
                    ' An empty parameter list gives the unfiltered query here, so the DataSet then
                    ' holds every asset row.
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using

            'Return the dataset
            Return dsDataSet

        Catch ex As Exception
            ' Shares its message text with the other GetDataSet overloads; InnerException carries
            ' the specific cause.
            Throw New System.ApplicationException("clsasset.GetDataSet: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Caller-connection version of GetRecord: selects the rows whose asset_id equals the argument
    ''' into a new DataSet, leaving the connection's open or closed state as it was.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal intasset_id As Integer) As DataSet

        Dim strQuery As String
        Dim scCommand As SqlCommand
        Dim sdaAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet

        Try
            'Begin building the SELECT statement
            strQuery = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"

            'Create the command
            scCommand = New SqlCommand(strQuery, scConnection)

            Using scCommand
                ' The value is bound as an int parameter rather than written into the SQL text, so
                ' the query text is the same for every id.
                scCommand.Parameters.AddWithValue("@asset_id", intasset_id)

                'Create the data adapter and fill the dataset
                sdaAdapter = New SqlDataAdapter(scCommand)

                Using sdaAdapter
                    dsDataSet = New DataSet
                    ' A missing id leaves the DataSet with one empty table, so callers must check
                    ' the row count instead of expecting an exception.
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using

            'Return the dataset
            Return dsDataSet

        Catch ex As Exception
            ' The failure is rethrown with GetRecord in the message and the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsasset.GetRecord: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try

    End Function

End Class
