' Builds and shows a report of assets that are still checked out. The View and Filter buttons both
' call GenerateReport, which loads a fresh report file and calls GetCheckedOutItem to build the
' rows. GetCheckedOutItem walks the active assets and asks IsItemCheckedIn about each one; for
' every open check-out it looks up the holder and adds a row to a typed dataset. GenerateReport
' then filters and sorts that table, binds it to the report, fills the TotalItem parameter and
' hands the document to the viewer. GetCheckedOutItem must set the shared gConnectionString before
' IsItemCheckedIn opens a connection with it.
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAssetReport

    ''' <summary>
    ''' Replaced on every LoadReport call; the viewer and btnPrint work with whichever document
    ''' GenerateReport assigned last.
    ''' </summary>
    Dim m_rdReport As ReportDocument            'Structure for storing the report info
    Dim m_dsSource As DataSet                   'Structure for storing the report data

    Private Sub LoadReport()
        m_rdReport = New ReportDocument

        ' Resolves to <AppPath>\Reports\AssetOutstandingReport.rpt; a missing file throws into
        ' GenerateReport's handler.
        m_rdReport.Load(IO.Path.Combine(IO.Path.Combine(AppPath, "Reports"), "AssetOutstandingReport.rpt"))

    End Sub

    Private Sub frmAssetReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hides the viewer's side tool panel so the report page uses the full width.
        crvReport.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
    End Sub

    Private Sub btnView_Click(sender As System.Object, e As System.EventArgs) Handles btnView.Click
        Cursor = Cursors.WaitCursor
        ' An empty filter leaves every built row in the report.
        GenerateReport("")
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds one row for each asset whose latest 350/300 transaction is a 350, labelled with the
    ''' employee or customer on that transaction. Any exception is shown, and the rows built so far
    ''' are returned.
    ''' </summary>
    Private Function GetCheckedOutItem() As dsAssetOutstandingItem
        Dim dtmStart As DateTime = Now
        ' This must run before the loop, because IsItemCheckedIn opens its connection from this
        ' global, and the new value stays in effect after this method returns.
        gConnectionString = gConnectionStringPelmeviaAsset

        Dim dtAssets As DataTable = clsasset.GetActiveAssets()
        Dim ds As New dsAssetOutstandingItem
        ' Passed to IsItemCheckedIn as the holder filter, where 0 means no holder match is
        ' required.
        Dim currentID As Integer = 0
        Try
            If dtAssets.Rows.Count > 0 Then
                Dim currentTranID As Integer
                Dim currentAssetID As Integer
                Dim currentAssetDesc As String
                Dim inOutDate As Date
                Dim rowCustID As String
                Dim rowEmpID As String
                Dim rowAcquireDate As Date
                Dim employeeString As String
                Dim assetTag As String

                ' With Maximum equal to the row count, one PerformStep per asset fills the bar
                ' exactly.
                ProgressBar1.Maximum = dtAssets.Rows.Count
                ProgressBar1.Step = 1

                If Not String.IsNullOrEmpty(txtEmployee.Text) Then
                    currentID = clscustomer.GetID(txtEmployee.Text)
                    If currentID = 0 Then
                        currentID = clsemployees.GetID(txtEmployee.Text)
                    End If
                End If

                ' With currentID at 0, every asset whose latest transaction is a check-out is
                ' reported whoever holds it; narrowing by name is left to the RowFilter in
                ' GenerateReport.
                currentID = 0

                For Each row In dtAssets.Rows
                    ProgressBar1.PerformStep()
                    ' This keeps the progress bar painting. GenerateReport disables the form, so a
                    ' queued click reaches none of its buttons before the loop ends.
                    Application.DoEvents()

                    ' A DBNull asset_id or asset_tag fails the conversion and ends the whole loop
                    ' through the Catch below.
                    currentAssetID = row("asset_id")
                    assetTag = row("asset_tag")

                    If row("description") Is DBNull.Value Then
                        currentAssetDesc = ""
                    Else
                        currentAssetDesc = row("description")
                    End If

                    ' currentTranID is ByRef and is written only when this returns False, so it
                    ' always belongs to the current asset here.
                    If Not IsItemCheckedIn(currentAssetID, currentTranID, currentID) Then

                        ' Each row returned adds one report row, so an id that matches nothing
                        ' adds none.
                        Dim dtitem As DataTable = clsasset_transactions.GetDataTable(New SqlClient.SqlParameter() {
                                                                                         New SqlClient.SqlParameter("@transaction_id", currentTranID)})
                        For Each item In dtitem.Rows

                            inOutDate = item("entry_date")

                            ' Concatenating with an empty string turns a DBNull customer_id into
                            ' "" instead of failing.
                            rowCustID = item("customer_id") & ""
                            ' A null employee_id becomes "0", which the test below treats as no
                            ' employee, so the customer is looked up instead.
                            If item("employee_id") Is DBNull.Value Then
                                rowEmpID = "0"
                            Else
                                rowEmpID = item("employee_id") & ""
                            End If
                            ' A missing date_acquired falls back to entry_date.
                            If item("date_acquired") Is DBNull.Value Then
                                rowAcquireDate = inOutDate
                            Else
                                rowAcquireDate = item("date_acquired")
                            End If
                            employeeString = ""

                            Dim dtDate As Date = item("trans_date")

                            ' For example, employee_id 42 gives "Employee: first last - number",
                            ' and a null employee_id falls to the customer lookup; if neither
                            ' lookup finds a row the label stays empty.
                            If Not (rowEmpID = "0" OrElse rowEmpID = "") Then
                                Dim dt As DataTable = clsemployees.GetDataTable(New SqlClient.SqlParameter() {
                                                                                    New SqlClient.SqlParameter("@employee_id", rowEmpID)})
                                If dt.Rows.Count > 0 Then
                                    employeeString = "Employee: " & dt.Rows(0)("first_name").ToString() & " " & dt.Rows(0)("last_name").ToString() & " - " & dt.Rows(0)("employee_number").ToString()
                                End If
                            Else
                                Dim dt As DataTable = clscustomer.GetDataTable(New SqlClient.SqlParameter() {
                                                                                    New SqlClient.SqlParameter("@customer_id", rowCustID)}
                                                                               )
                                If dt.Rows.Count > 0 Then
                                    employeeString = "Customer: " & dt.Rows(0)("name").ToString() & " - " & dt.Rows(0)("customer_number").ToString()
                                End If

                            End If

                            Dim drNewAsset As dsAssetOutstandingItem.AssetOutstandingRow = ds.AssetOutstanding.NewAssetOutstandingRow
                            drNewAsset("EmployeeName") = employeeString
                            drNewAsset("AssetTag") = assetTag
                            drNewAsset("AssetDescription") = currentAssetDesc
                            ' Dates are stored as text with the day, month, four-digit year and
                            ' 24-hour time, so the report shows exactly this layout.
                            drNewAsset("CheckedOutDate") = inOutDate.ToString("dd/MM/yyyy HH:mm:ss")
                            drNewAsset("AcquiredDate") = rowAcquireDate.ToString("dd/MM/yyyy HH:mm:ss")


                            ds.AssetOutstanding.AddAssetOutstandingRow(drNewAsset)

                        Next
                    End If
                Next

            End If

        Catch ex As Exception
            ' Rows added before the failure are kept, and the timing label below is still updated.
            ShowMsgBox(ex.Message)
        End Try


        Dim dtmEnd As DateTime = Now
        Dim ts = dtmEnd - dtmStart
        ' Minutes and seconds are not zero-padded and hours are dropped, so 65 seconds shows as
        ' "1:5".
        lblTime.Text = ts.Minutes & ":" & ts.Seconds
        Return ds

    End Function

    ''' <summary>
    ''' Returns True unless the newest transaction of type 350 or 300 for the asset is a 350 and,
    ''' when intCustomerID is not 0, its customer_id or employee_id equals intCustomerID.
    ''' intTransactionID is set only on a False result; any exception goes to the caller.
    ''' </summary>
    Private Function IsItemCheckedIn(assetId As Integer, ByRef intTransactionID As Integer, intCustomerID As Integer) As Boolean
        ' Stays True when the asset has no 350 or 300 transaction at all.
        IsItemCheckedIn = True
        intTransactionID = 0

        Try
            ' AND binds tighter than OR, so the clause means the asset matches and the type is 350
            ' or 300; TOP (1) with a descending trans_date keeps only the newest, and a tie on
            ' trans_date leaves the chosen row up to the server.
            Dim strQuery = "SELECT TOP (1) transaction_id, trans_type, asset_id, trans_date, customer_id, employee_id " &
                          "FROM asset_transactions " &
                          "WHERE(trans_type = 350) And (asset_id = @asset_id) " &
                              "Or (trans_type = 300) And (asset_id = @asset_id) " &
                          "ORDER BY trans_date DESC"

            Using con As New SqlClient.SqlConnection(gConnectionString)
                Dim cmd As New SqlClient.SqlCommand(strQuery, con)

                con.Open()

                With cmd
                    ' AddWithValue already sets the value, and the assignment sets the same value
                    ' again.
                    .Parameters.AddWithValue("@asset_id", assetId).Value = assetId
                End With

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()

                While dr.Read()
                    ' Only a newest transaction equal to gCheckOut can make the result False; a
                    ' newer 300 leaves it True.
                    If dr("trans_type") = gCheckOut Then
                        If intCustomerID = 0 Then
                            intTransactionID = dr("transaction_id")
                            IsItemCheckedIn = False
                        Else
                            ' Both holder columns are tested only when not null, and a match on
                            ' either one marks the asset as not checked in.
                            If Not dr("customer_id") Is DBNull.Value Then
                                If dr("customer_id") = intCustomerID Then
                                    intTransactionID = dr("transaction_id")
                                    IsItemCheckedIn = False
                                End If
                            End If
                            If Not dr("employee_id") Is DBNull.Value Then
                                If dr("employee_id") = intCustomerID Then
                                    intTransactionID = dr("transaction_id")
                                    IsItemCheckedIn = False
                                End If
                            End If
                        End If
                    End If

                    ' Leaves after the first row, which matches the single row that TOP (1) can
                    ' return.
                    Exit While
                End While
                dr.Close()
                con.Close()
            End Using
        Catch ex As Exception
            ' Rethrows with the original stack, so GetCheckedOutItem's handler receives the
            ' failure.
            Throw
        End Try
    End Function

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        ' Prints whatever document the viewer currently holds, which is the result of the last
        ' View or Filter.
        crvReport.PrintReport()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub txtEmployee_Click(sender As Object, e As EventArgs) Handles txtEmployee.Click
        ' The keypad starts from the current text, and the field changes only when the dialog
        ' returns OK.
        Using f As New frmKeypadAlpha()
            f.Value = txtEmployee.Text
            If f.ShowDialog() = DialogResult.OK Then
                txtEmployee.Text = f.Value
            End If
        End Using
    End Sub

    Private Sub btnFilter_Click(sender As System.Object, e As System.EventArgs) Handles btnFilter.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Single quotes are doubled for DataView expression syntax, so "O'Neil" becomes
        ' [EmployeeName] like '%O''Neil%'; since the label carries its "Employee:" or "Customer:"
        ' prefix, the text can match either kind of holder.
        Dim stringQuery As String = "[EmployeeName] like '%" + txtEmployee.Text.Trim().Replace("'", "''") + "%'"

        GenerateReport(stringQuery)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub GenerateReport(strFilter As String)
        ' Blocks clicks during the DoEvents loop; the Catch absorbs every exception, so the form
        ' is always re-enabled at the end.
        Me.Enabled = False
        Try
            LoadReport()
            ' The data is rebuilt from the database on every call, including filter runs.
            Dim SourceData As dsAssetOutstandingItem = GetCheckedOutItem()
            Dim dtLoadTable As DataTable

            dtLoadTable = SourceData.Tables(0)

            If (strFilter IsNot String.Empty) Then
                dtLoadTable.DefaultView.RowFilter = strFilter
            End If

            dtLoadTable.DefaultView.Sort = "CheckedOutDate ASC"

            If dtLoadTable Is Nothing = False Then
                ' Binding the DefaultView rather than the table makes the report honour the filter
                ' and the sort.
                m_rdReport.SetDataSource(dtLoadTable.DefaultView)

                Dim parameterValue = New ParameterDiscreteValue()
                Dim newparameterValues = New ParameterValues()
                Dim parameterFieldDefinitions As ParameterFieldDefinitions = m_rdReport.DataDefinition.ParameterFields
                ' The report must define a TotalItem parameter; otherwise the lookup throws and
                ' the message box reports it.
                Dim parameterFieldDefinition As ParameterFieldDefinition = parameterFieldDefinitions("TotalItem")
                newparameterValues = parameterFieldDefinition.CurrentValues

                ' Counts the rows after filtering, so 12 matching rows give "Total Items: 12".
                parameterValue.Value = "Total Items: " & dtLoadTable.DefaultView.Count
                newparameterValues.Clear()
                newparameterValues.Add(parameterValue)
                parameterFieldDefinition.ApplyCurrentValues(newparameterValues)

                crvReport.ReportSource = m_rdReport
                crvReport.Refresh()
                ' The zoom is applied after Refresh so the newly bound report opens at 120
                ' percent.
                crvReport.Zoom(120)
            End If
        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try
        Me.Enabled = True
    End Sub

End Class
