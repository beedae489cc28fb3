' Reads and deletes rows of the SQL Server asset table through ADO.NET, as shared members of the
' partial clsasset class. The read methods come in overloads that return a DataSet, a DataTable or
' a single DataRow, with or without a caller's transaction, and with or without SqlParameter
' filters. Each filter is turned into a WHERE condition by deriving the column name from the
' parameter name. Delete works either on its own connection built from gConnectionString or on one
' the caller supplies. Every failure is rethrown as an ApplicationException whose message names
' the method and whose inner exception is the original error.
Imports System.Data
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsasset

    ''' <summary>
    ''' Runs the full-column select on the caller's connection with no transaction, filtered by any
    ''' parameters given, and returns a new DataSet. If the connection has a pending transaction,
    ''' SqlClient rejects a command that does not carry it, so use the overload that takes
    ''' stTransaction in that case.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim dsDataSet As DataSet
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            For Each _par As SqlParameter In aspParams
                ' Each parameter name is also the column name: stripping the '@' turns
                ' "@asset_tag" into the condition "[asset_tag] = @asset_tag". So a filter works
                ' only when its ParameterName exactly matches a column of asset, with the '@'
                ' prefix; a name that is not a column makes the query fail at the server.
                lstParams.Add("[" & _par.ParameterName.Trim("@"c) & "] = " & _par.ParameterName)
            Next _par
            ' With no parameters the query has no WHERE clause and every row of asset is returned.
            ' Two or more parameters are combined with AND, so a row must match every one of them.
            If (lstParams.Count > 0) Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The caller's SqlParameter objects go into this command's collection as they are.
                ' SqlClient refuses a parameter that already belongs to another command's
                ' collection, so pass new parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDataSet = New DataSet
                    ' Fill opens the connection if it is closed and closes it again afterward, but
                    ' leaves an open connection open. This lets the caller pass the connection in
                    ' either state.
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using
        Catch excError As Exception
            ' The original exception becomes the inner exception, so callers that need the
            ' SqlException details can still reach them.
            Throw New ApplicationException("clsasset.GetRecord: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered select, or Nothing when the table is empty. The
    ''' query has no ORDER BY, so the row that comes first depends on the order the server returns.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataRow

        Dim drDataRow As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New DataTable("asset")
                        sdaAdapter.Fill(dtDataTable)
                        ' Only the first row is kept even when several match. An empty result
                        ' leaves drDataRow as Nothing, so callers must check for Nothing before
                        ' reading columns.
                        If (dtDataTable.Rows.Count > 0) Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataRow: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return drDataRow

    End Function
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataRow

        Dim drDataRow As DataRow = Nothing
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            For Each _par As SqlParameter In aspParams
                lstParams.Add("[" & _par.ParameterName.Trim("@"c) & "] = " & _par.ParameterName)
            Next _par
            If (lstParams.Count > 0) Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New DataTable("asset")
                        sdaAdapter.Fill(dtDataTable)
                        If (dtDataTable.Rows.Count > 0) Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataRow: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Loads every row of asset within the caller's transaction into a new DataTable named "asset".
    ''' The result is not disposed here; the caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataTable

        Dim dtDataTable As DataTable
        Try
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDataTable = New DataTable("asset")
                    sdaAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dtDataTable

    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Dim dtDataTable As DataTable
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            For Each _par As SqlParameter In aspParams
                lstParams.Add("[" & _par.ParameterName.Trim("@"c) & "] = " & _par.ParameterName)
            Next _par
            If (lstParams.Count > 0) Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDataTable = New DataTable("asset")
                    sdaAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dtDataTable

    End Function

    ''' <summary>
    ''' Loads the whole table within the caller's transaction into a new DataSet. Filling a DataSet
    ''' this way makes SqlDataAdapter name the table "Table", not "asset", so read it by index or by
    ''' that name.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet

        Dim dsDataSet As DataSet
        Try
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDataSet = New DataSet
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataSet: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Filtered DataSet form, with the same WHERE-building rules as GetDataTable. The single result
    ''' table is again named "Table".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim dsDataSet As DataSet
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            For Each _par As SqlParameter In aspParams
                lstParams.Add("[" & _par.ParameterName.Trim("@"c) & "] = " & _par.ParameterName)
            Next _par
            If (lstParams.Count > 0) Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDataSet = New DataSet
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataSet: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Looks up one asset by its asset_id within the caller's transaction. The returned DataSet has
    ''' one table, holding zero rows when no asset has that id.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intasset_id As Integer) As DataSet

        Dim dsDataSet As DataSet
        Try
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset] WHERE [asset_id] = @asset_id"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers an int parameter from the Integer argument, matching the
                ' comparison against asset_id.
                scCommand.Parameters.AddWithValue("@asset_id", intasset_id)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDataSet = New DataSet
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetRecord: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Filtered DataSet read within a transaction. A call that passes an Integer as the third
    ''' argument binds to the asset_id overload above instead of this one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim dsDataSet As DataSet
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [asset_id], [asset_tag], [serial_number], [item_id], [department_id], [purchase_date], [purchase_cost], [salvage_value], [condition_id], [location_id], [depreciation_begin_date], [depreciation_end_date], [last_depreciation_date], [total_depreciation], [current_depreciation], [depreciated_value], [should_depreciate], [po], [warranty_begin_date], [warranty_end_date], [warranty_provider], [is_disposed], [is_checked_out], [last_audit_date], [parent_id], [transact_as_whole], [linking_indicator], [linking_is_child_checked_out], [usrdefdate1], [usrdefdate2], [usrdefdate3], [usrdefdate4], [usrdefdate5], [usrdefnumber1], [usrdefnumber2], [usrdefnumber3], [usrdefnumber4], [usrdefnumber5], [usrdeftext1], [usrdeftext2], [usrdeftext3], [usrdeftext4], [usrdeftext5], [usrdeftext6], [usrdeftext7], [usrdeftext8], [usrdeftext9], [usrdeftext10], [record_status], [company_id], [date_updated] FROM [asset]"
            For Each _par As SqlParameter In aspParams
                lstParams.Add("[" & _par.ParameterName.Trim("@"c) & "] = " & _par.ParameterName)
            Next _par
            If (lstParams.Count > 0) Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDataSet = New DataSet
                    sdaAdapter.Fill(dsDataSet)
                End Using
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetRecord: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Deletes one asset row on a connection opened here from gConnectionString, outside any
    ''' transaction. Because the connection is separate, the delete cannot join a transaction the
    ''' caller may have open elsewhere.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intasset_id As Integer)

        Try
            Dim strSQL As String = "DELETE FROM [asset] WHERE [asset_id] = @asset_id"
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@asset_id", intasset_id)
                    ' An id that matches no row deletes nothing and raises no error; the
                    ' affected-row count is discarded. Database errors such as a blocked foreign
                    ' key end up in the ApplicationException below.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.Delete: Error deleting data from table ""asset"": " & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes on the caller's connection, which must already be open because ExecuteNonQuery does
    ''' not open it. No transaction is attached, so this fails if that connection has a pending
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intasset_id As Integer)

        Try
            Dim strSQL As String = "DELETE FROM [asset] WHERE [asset_id] = @asset_id"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@asset_id", intasset_id)
                scCommand.ExecuteNonQuery()
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.Delete: Error deleting data from table ""asset"": " & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes within the caller's transaction, so the row comes back if that transaction is rolled
    ''' back. The connection must be open and must be the one the transaction belongs to.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intasset_id As Integer)

        Try
            Dim strSQL As String = "DELETE FROM [asset] WHERE [asset_id] = @asset_id"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@asset_id", intasset_id)
                scCommand.ExecuteNonQuery()
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.Delete: Error deleting data from table ""asset"": " & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the item description of the non-disposed asset whose asset_tag equals strCode. It
    ''' returns "" when no such asset exists, and "No Description" when the asset exists but its
    ''' item's description is empty or NULL.
    ''' </summary>
    Friend Shared Function GetAssetDescriptionByCode(ByVal strCode As String) As String

        Dim strDescription As String = ""
        Try
            ' The inner join drops assets whose item_id has no row in item. The is_disposed = 'F'
            ' test skips disposed assets, so a disposed asset's tag also yields "".
            Dim strSQL As String = "SELECT  item.description FROM asset INNER JOIN item ON asset.item_id = item.item_id WHERE (asset.asset_tag = @asset_tag) AND  asset.[is_disposed]='F'"
            Using scConnection As New SqlConnection(gConnectionString)
                Dim scCommand As New SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand
                    .Parameters.AddWithValue("@asset_tag", strCode).Value = strCode
                End With
                Dim rdrReader As SqlDataReader = scCommand.ExecuteReader
                While rdrReader.Read
                    ' Concatenating with "" turns a DBNull description into an empty string, so a
                    ' NULL description also falls into the "No Description" case below.
                    strDescription = rdrReader(0) & ""
                    If (strDescription = "") Then
                        strDescription = "No Description"
                    End If
                    ' Only the first matching row is read. If two active assets share a tag, which
                    ' description comes back depends on the order the server returns, since there
                    ' is no ORDER BY.
                    Exit While
                End While
                rdrReader.Close()
                scConnection.Close()
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetAssetDescriptionByCode: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return strDescription

    End Function

    ''' <summary>
    ''' Returns the id, tag and item description of each asset whose record_status is 1, using a
    ''' connection opened here. The result is a new DataTable named "asset" that the caller owns.
    ''' </summary>
    Friend Shared Function GetActiveAssets() As DataTable

        Dim dtDataTable As DataTable
        Try
            ' The inner join leaves out any active asset whose item_id does not match an item row.
            ' The description column comes from item, not from asset.
            Dim strSQL As String = "SELECT asset.asset_id, asset.asset_tag, item.description FROM asset INNER JOIN item ON asset.item_id = item.item_id WHERE (asset.record_status = 1)"
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtDataTable = New DataTable("asset")
                        sdaAdapter.Fill(dtDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch excError As Exception
            Throw New ApplicationException("clsasset.GetDataTable: Error retrieving data from table ""asset"": " & excError.Message, excError)
        End Try

        Return dtDataTable

    End Function


End Class
