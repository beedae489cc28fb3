''' <summary>
''' Tests the customer and asset report forms against two databases, "asset" and "inventory". Each
''' test seeds rows with Db.Exec, opens a form with Opened, and clicks a button inside Ui.Run, which
''' collects the text of any frmError dialog as a message. The test then checks the grid, the tables
''' or the report text. The base constructor loads configuration before this class's constructor
''' clears the data.
''' </summary>
Public Class ReportTests
    Inherits ProgramTest

    Public Sub New()
        ' xUnit builds a new instance for each test, so Db.Clear runs before every test.
        Db.Clear()
    End Sub

    Private Shared Function Numbers(ByVal database As String) As String()
        ' Sorting makes the result comparable with fixed arrays. CStr throws on DBNull, so use
        ' this only where every customer has a number.
        Return Db.Table(database, "SELECT customer_number FROM customer ORDER BY customer_number").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub GenerateListsInventoryCustomersMissingFromTheAssetDatabase()
        Db.Exec("asset", "INSERT INTO customer (customer_number, name, record_status) VALUES ('C1', 'Both', 1); INSERT INTO employees (employee_number, first_name, last_name, record_status) VALUES ('E1', 'Eve', 'Staff', 1)")
        ' Of these four rows, C1 matches an asset customer, E1 matches an asset employee number,
        ' and one has no number. The single expected row shows that only N1 is reported.
        Db.Exec("inventory", "INSERT INTO customer (customer_number, name, record_status) VALUES ('C1', 'Both', 1), ('E1', 'Eve', 1), ('N1', 'Only Here', 1), (NULL, 'No Number', 1)")
        Using frm = New frmCustomerReport().Opened()
            ' The generate step ends with a "Done!" dialog, which Ui.Run captures as the only
            ' message.
            Assert.Equal({"Done!"}, Ui.Run(Sub() frm.btnGenerate.PerformClick()))
            ' This skips the grid's blank new-row placeholder.
            Dim row = Assert.Single(frm.gridCustomer.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow))
            Assert.Equal({"N1", "Only Here"}, {row.Cells(1).Value, row.Cells(2).Value})
        End Using
    End Sub

    <Fact>
    Public Sub MergeCopiesTheMissingCustomersEachWay()
        Db.Exec("asset", "INSERT INTO customer (customer_number, name, record_status, date_updated) VALUES ('A1', 'Asset Only', 1, '2026-12-01 10:00:00'), ('S1', 'Shared', 1, NULL)")
        Db.Exec("inventory", "INSERT INTO customer (customer_number, name, record_status) VALUES ('S1', 'Shared', 1), ('N1', 'Inventory Only', 1)")
        Using frm = New frmCustomerReport().Opened()
            Assert.Equal({"Done!"}, Ui.Run(Sub() frm.btnMerge.PerformClick()))
        End Using
        ' After a merge, both databases hold the union of their customers: A1 comes from asset, N1
        ' from inventory, and S1 is in both.
        Assert.Equal({"A1", "N1", "S1"}, Numbers("asset"))
        Assert.Equal({"A1", "N1", "S1"}, Numbers("inventory"))
        ' The copied row keeps the name it had in inventory.
        Assert.Equal("Inventory Only", Db.Exec("asset", "SELECT name FROM customer WHERE customer_number = 'N1'"))
    End Sub

    ''' <summary>
    ''' Three assets: one out to an employee, one out to a customer, one out and back.
    ''' </summary>
    Private Shared Sub SeedCheckedOutAssets()
        ' @@IDENTITY returns the id of the row just inserted, which links the later rows to it.
        Dim itemId = CInt(Db.Exec("asset", "INSERT INTO item (item_number, description) VALUES ('LAP', 'Laptop'); SELECT @@IDENTITY"))
        Dim employeeId = CInt(Db.Exec("asset", "INSERT INTO employees (employee_number, first_name, last_name, record_status) VALUES ('1001', 'Anna', 'Smith', 1); SELECT @@IDENTITY"))
        Dim customerId = CInt(Db.Exec("asset", "INSERT INTO customer (customer_number, name, record_status) VALUES ('2001', 'Acme Ltd', 1); SELECT @@IDENTITY"))
        For Each tag In {"T1", "T2", "T3"}
            Dim assetId = CInt(Db.Exec("asset", "INSERT INTO asset (asset_tag, item_id, record_status, is_disposed) VALUES (@p0, @p1, 1, 'F'); SELECT @@IDENTITY", tag, itemId))
            Dim day = New Date(2026, 12, 1, 8, 0, 0)
            ' Each asset gets a type 350 transaction, acquired one day after check-out. T2 goes to
            ' the customer with employee_id 0, and the others go to the employee with customer_id
            ' 0.
            Db.Exec("asset", "INSERT INTO asset_transactions (trans_type, asset_id, entry_date, trans_date, date_acquired, customer_id, employee_id, record_status) VALUES (350, @p0, @p1, @p1, @p2, @p3, @p4, 1)",
                    assetId, day, day.AddDays(1), If(tag = "T2", customerId, 0), If(tag = "T2", 0, employeeId))
            ' T3 gets a type 300 transaction one hour later, and the view test shows that this
            ' drops it from the report.
            If tag = "T3" Then Db.Exec("asset", "INSERT INTO asset_transactions (trans_type, asset_id, entry_date, trans_date, record_status) VALUES (300, @p0, @p1, @p1, 1)", assetId, day.AddHours(1))
        Next
    End Sub

    Private Shared Function ReportLines(ByVal frm As frmAssetReport) As String()
        ' The viewer's first child control holds the report text. Blank lines are dropped, which
        ' leaves the total line first.
        Return frm.crvReport.Controls(0).Text.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub ViewAllListsEachCheckedOutAssetWithItsHolder()
        SeedCheckedOutAssets()
        ' Out in the afternoon, with no date acquired: the check-out date stands in for it.
        Dim assetId = CInt(Db.Exec("asset", "INSERT INTO asset (asset_tag, item_id, record_status, is_disposed) VALUES ('T4', (SELECT MIN(item_id) FROM item), 1, 'F'); SELECT @@IDENTITY"))
        Db.Exec("asset", "INSERT INTO asset_transactions (trans_type, asset_id, entry_date, trans_date, customer_id, employee_id, record_status) VALUES (350, @p0, @p1, @p1, 0, (SELECT MIN(employee_id) FROM employees), 1)",
                assetId, New Date(2026, 12, 1, 15, 30, 0))
        Using frm = New frmAssetReport().Opened()
            ' A successful view shows no dialog at all.
            Assert.Empty(Ui.Run(Sub() frm.btnView.PerformClick()))
            Dim lines = ReportLines(frm)
            Assert.Equal("Total Items: 3", lines(0))
            ' There are four lines: the total, then T1, T2 and T4. T3 is absent because it came
            ' back.
            Assert.Equal(4, lines.Length)
            Assert.Contains(lines, Function(l) l.StartsWith("Employee: Anna Smith - 1001 | T4 | Laptop | 01/12/2026 15:30:00 | 01/12/2026 15:30:00"))
            ' The two dates here differ by the one day added at seeding: check-out is 1 December
            ' and acquired is 2 December.
            Assert.Contains(lines, Function(l) l.StartsWith("Employee: Anna Smith - 1001 | T1 | Laptop | 01/12/2026 08:00:00 | 02/12/2026 08:00:00"))
            Assert.Contains(lines, Function(l) l.StartsWith("Customer: Acme Ltd - 2001 | T2 | Laptop"))
        End Using
    End Sub

    <Fact>
    Public Sub ViewShowsTheErrorThatStopsTheRows()
        SeedCheckedOutAssets()
        ' With entry_date null on every row, exactly one message is expected rather than one per
        ' row.
        Db.Exec("asset", "UPDATE asset_transactions SET entry_date = NULL")
        Using frm = New frmAssetReport().Opened()
            Assert.Single(Ui.Run(Sub() frm.btnView.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub SearchNarrowsToTheHolderAndPrintWritesThoseRows()
        SeedCheckedOutAssets()
        Dim folder = Configuration.ConfigurationManager.AppSettings("ReportPrinterFolder")
        ' Emptying the folder means the single file found afterwards is the one Print wrote.
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Using frm = New frmAssetReport().Opened()
            ' The lower-case "acme" matches the customer "Acme Ltd" through the employee box.
            frm.txtEmployee.Text = "acme"
            Assert.Empty(Ui.Run(Sub() frm.btnFilter.PerformClick()))
            Dim lines = ReportLines(frm)
            Assert.Equal("Total Items: 1", lines(0))
            Assert.StartsWith("Customer: Acme Ltd - 2001 | T2", Assert.Single(lines.Skip(1)))
            frm.btnPrint.PerformClick()
            ' The printed file holds exactly the lines the viewer shows.
            Assert.Equal(lines, IO.File.ReadAllLines(Assert.Single(IO.Directory.GetFiles(folder))))
        End Using
    End Sub

End Class
