Imports System.Configuration

''' <summary>
''' Drives the main window as a user does: scans go through the scanner stand-in's input file,
''' dialogs are answered, and the databases are seeded and read back.
''' </summary>
Public Class MainTests
    Inherits ProgramTest
    Implements IDisposable

    ''' <summary>
    ''' The window is opened in the constructor after seeding, so each test starts on a fresh window
    ''' in its default mode.
    ''' </summary>
    Private ReadOnly m_main As frmMain
    Private ReadOnly m_employeeId, m_customerId, m_assetId, m_itemId As Integer

    Public Sub New()
        Db.Clear()
        Dim itemId = CInt(Db.Exec("asset", "INSERT INTO item (item_number, description) VALUES ('LAP', 'Laptop'); SELECT @@IDENTITY"))
        ' Identities rise with insert order, so MIN picks the first row: 1001, Anna Smith.
        m_employeeId = CInt(Db.Exec("asset", "INSERT INTO employees (employee_number, first_name, last_name, department_id, record_status) VALUES ('1001', 'Anna', 'Smith', 1, 1), ('1002', 'Ben', 'Jones', 1, 1); SELECT MIN(employee_id) FROM employees"))
        m_customerId = CInt(Db.Exec("asset", "INSERT INTO customer (customer_number, name, record_status) VALUES ('2001', 'Acme Ltd', 1); SELECT @@IDENTITY"))
        ' @@IDENTITY after a multi-row insert gives the last row, so m_assetId is tag 3001. Tag
        ' 3003 is marked disposed ('T') so that scanning it can be refused.
        m_assetId = CInt(Db.Exec("asset", "INSERT INTO asset (asset_tag, serial_number, item_id, department_id, condition_id, location_id, purchase_cost, is_disposed, is_checked_out, record_status, company_id) " &
                                 "VALUES ('3002', 'SN2', @p0, 1, 1, 1, 50, 'F', 'F', 1, 1), ('3004', 'SN4', @p0, 1, 1, 1, 50, 'F', 'F', 1, 1), ('3003', 'SN3', @p0, 1, 1, 1, 50, 'T', 'F', 1, 1), ('3001', 'SN1', @p0, 1, 1, 1, 900, 'F', 'F', 1, 1); SELECT @@IDENTITY", itemId))
        ' Customer 2001 exists in both databases, while 2100 exists only in inventory. The
        ' check-out tests depend on that split.
        Db.Exec("inventory", "INSERT INTO customer (customer_number, name, record_status) VALUES ('2001', 'Acme Ltd', 1), ('2100', 'Cedar Inc', 1)")
        ' Stock starts at 10 available, 3 checked out and 7 in house, with one inventory row of
        ' quantity 10.
        m_itemId = CInt(Db.Exec("inventory", "INSERT INTO item (item_number, description, supplier_id, qty_available, qty_checked_out, qty_in_house, checkout_duration, record_status, company_id) VALUES ('4001', 'Batteries', 0, 10, 3, 7, 3, 1, 1); SELECT @@IDENTITY"))
        Db.Exec("inventory", "INSERT INTO inventory (item_id, location_id, quantity, record_status) VALUES (@p0, 1, 10, 1)", m_itemId)
        ' A logged-on user id is set before the window opens.
        gUserLogonID = 1
        m_main = New frmMain().Opened()
    End Sub

    ''' <summary>Leaving the window releases the scanners, as frmMain does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' OnLeave is protected, so it is reached by reflection on Control. The window's leave
        ' handling then runs before disposal, ahead of the next test's window.
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m_main, {EventArgs.Empty})
        m_main.Dispose()
    End Sub

    ''' <summary>
    ''' This keeps the message loop running for a fixed time so that work the window does on the UI
    ''' thread can happen. The 10 ms sleep keeps the loop from spinning.
    ''' </summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Scans a label with the USB scanner and lets the window handle it.</summary>
    Private Function Scan(ByVal label As String, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        ' The scanner input file sits in the ScannerFolder appSetting's folder. Each label is
        ' appended as its own line, and 700 ms of pumping lets the window pick it up and finish.
        Dim file = IO.Path.Combine(ConfigurationManager.AppSettings("ScannerFolder"), "USBScanner.txt")
        Return Ui.Run(Sub()
                          IO.File.AppendAllText(file, label & Environment.NewLine)
                          Pump(700)
                      End Sub, answer)
    End Function

    ''' <summary>
    ''' This answers the quantity prompt by typing the value into frmNumericKeyBoard and pressing
    ''' OK.
    ''' </summary>
    Private Shared Function Keypad(ByVal value As String) As Action(Of Form)
        Return Sub(f)
                   Dim keyboard = CType(f, frmNumericKeyBoard)
                   keyboard.txtData.Text = value
                   keyboard.btnOK.PerformClick()
               End Sub
    End Function

    Private Function Rows() As String()
        ' The first three cells are skipped. The rest are joined with "|" as quantity, tag,
        ' description and holder text, for example "1|3001|Laptop|".
        Return m_main.gridDetails.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Skip(3).Select(Function(c) c.Value))).ToArray()
    End Function

    Private Function Transactions(ByVal assetId As Integer) As DataTable
        ' Rows come back in transaction_id order, so Rows(0) is the earliest, seeded transaction.
        Return Db.Table("asset", "SELECT trans_type, employee_id, customer_id, record_status, date_acquired FROM asset_transactions WHERE asset_id = @p0 ORDER BY transaction_id", assetId)
    End Function

    Private Sub CheckOutMode()
        m_main.btnCheckOutMenu.PerformClick()
        ' A short pump after the click lets the mode switch finish before the next scan.
        Pump(100)
    End Sub

    Private Sub SeedCheckOut(ByVal assetId As Integer, ByVal employeeId As Integer, ByVal customerId As Integer, ByVal acquired As Date)
        ' The tests treat type 350 as check-out and 300 as check-in. Setting is_checked_out to 'T'
        ' makes the asset read as out. The entry date is one day before the acquired date.
        Db.Exec("asset", "INSERT INTO asset_transactions (trans_type, asset_id, entry_date, trans_date, date_acquired, employee_id, customer_id, record_status) VALUES (350, @p0, @p1, @p1, @p2, @p3, @p4, 1); UPDATE asset SET is_checked_out = 'T' WHERE asset_id = @p0",
                assetId, acquired.AddDays(-1), acquired, employeeId, customerId)
    End Sub

    <Fact>
    Public Sub OpensInCheckInMode()
        Assert.Equal("Check In", m_main.lblTransactionType.Text)
        Assert.False(m_main.txtEmployee.Visible)
    End Sub

    <Fact>
    Public Sub CheckInAssetOnceAndRefuseUnknownTags()
        ' The item is due back in five hours, so it is not overdue.
        SeedCheckOut(m_assetId, m_employeeId, 0, Date.Now.AddHours(5))
        Assert.Empty(Scan("3001"))
        ' Checking in clears the flag, appends a 300 row and closes the 350 row (record_status 0).
        Assert.Equal("F", Db.Exec("asset", "SELECT is_checked_out FROM asset WHERE asset_id = @p0", m_assetId))
        Dim trans = Transactions(m_assetId)
        Assert.Equal({350, 300}, trans.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("trans_type"))).ToArray())
        Assert.Equal(0, CInt(trans.Rows(0)("record_status")))
        Assert.Equal({"1|3001|Laptop|"}, Rows())

        ' A second scan of the same tag adds no transaction and no second grid row.
        Assert.Empty(Scan("3001"))
        Assert.Equal(2, Transactions(m_assetId).Rows.Count)
        Assert.Single(Rows())

        ' An unknown tag and a disposed tag get the same message.
        Assert.Equal({"Invalid asset tag or the item relates to this asset tag was disposed."}, Scan("9999"))
        Assert.Equal({"Invalid asset tag or the item relates to this asset tag was disposed."}, Scan("3003"))
    End Sub

    <Fact>
    Public Sub CheckInInventoryItemWithQuantity()
        ' A quantity of 3 raises available 10→13, in house 7→10 and the inventory row 10→13. It
        ' also logs a gAdd transaction of 3.
        Assert.Empty(Scan("4001", Keypad("3")))
        Dim item = Db.Table("inventory", "SELECT qty_available, qty_in_house FROM item WHERE item_id = @p0", m_itemId).Rows(0)
        Assert.Equal({13D, 10D}, {CDec(item(0)), CDec(item(1))})
        Assert.Equal(13D, CDec(Db.Exec("inventory", "SELECT quantity FROM inventory WHERE item_id = @p0", m_itemId)))
        Dim trans = Db.Table("inventory", "SELECT trans_type, quantity FROM inventory_transactions WHERE item_id = @p0", m_itemId).Rows(0)
        Assert.Equal({gAdd, 3}, {CInt(trans(0)), CInt(trans(1))})
        Assert.Equal({"3|4001|Batteries|"}, Rows())
    End Sub

    <Fact>
    Public Sub ScanningTheItemAgainWhileItsQuantityIsAskedAddsOne()
        Dim shown = ""
        ' The nested Scan runs while the quantity prompt is open. The prompt goes from 1 to 2, and
        ' confirming 2 makes available 10+2=12.
        Scan("4001", Sub(f)
                         Dim keyboard = CType(f, frmNumericKeyBoard)
                         Scan("4001")
                         shown = keyboard.txtData.Text
                         keyboard.btnOK.PerformClick()
                     End Sub)
        Assert.Equal("2", shown)
        Assert.Equal(12D, CDec(Db.Exec("inventory", "SELECT qty_available FROM item WHERE item_id = @p0", m_itemId)))
    End Sub

    <Fact>
    Public Sub EmployeeWithOverdueItemExtendsTime()
        ' One out two days ago with no date acquired, one out and overdue.
        Db.Exec("asset", "INSERT INTO asset_transactions (trans_type, asset_id, entry_date, trans_date, employee_id, customer_id, record_status) VALUES (350, @p0, @p1, @p1, @p2, 0, 1)",
                AssetId("3002"), Date.Now.AddDays(-2), m_employeeId)
        ' This row was acquired 13 hours ago, so it is overdue. With the 3002 row above, which has
        ' no acquired date, scanning the employee in check-out mode brings up frmExtendTime.
        SeedCheckOut(m_assetId, m_employeeId, 0, Date.Now.AddHours(-13))
        CheckOutMode()
        Dim extendOffered = False
        Dim messages = Scan("1001", Sub(f)
                                        extendOffered = TypeOf f Is frmExtendTime
                                        CType(f, frmExtendTime).btn24Hours.PerformClick()
                                    End Sub)
        Assert.True(extendOffered)
        Assert.Equal({"You have extended time for outstanding items"}, messages)
        Assert.Equal("Emp: Anna Smith", m_main.lblEmployeeName.Text)
        For Each id In {m_assetId, AssetId("3002")}
            Dim acquired = CDate(Transactions(id).Rows(0)("date_acquired"))
            ' Choosing 24 hours sets every listed row's date_acquired to now plus 24 hours. The
            ' range allows six minutes either side.
            Assert.InRange(acquired, Date.Now.AddHours(23.9), Date.Now.AddHours(24.1))
        Next
    End Sub

    <Fact>
    Public Sub ViewReportMarksOverdueItems()
        SeedCheckOut(m_assetId, m_employeeId, 0, Date.Now.AddHours(-13))
        CheckOutMode()
        ' Cancel leaves the item overdue. The grid then shows its single row in pink and the label
        ' reports overdue items.
        Scan("1001", Sub(f) CType(f, frmExtendTime).btnCancel.PerformClick())
        Assert.Equal("Overdue items.", m_main.lblMsg.Text)
        Dim row = Assert.Single(m_main.gridDetails.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow))
        Assert.Equal("3001", row.Cells(4).Value)
        Assert.Equal(Drawing.Color.Pink, row.DefaultCellStyle.BackColor)
        ' Employee 1002 holds nothing, so the label changes to report no checked-out items.
        Scan("1002")
        Assert.Equal("No item checked out.", m_main.lblMsg.Text)
    End Sub

    Private Function AssetId(ByVal tag As String) As Integer
        Return CInt(Db.Exec("asset", "SELECT asset_id FROM asset WHERE asset_tag = @p0", tag))
    End Function

    <Fact>
    Public Sub CheckOutAssetsToEmployeeAndCustomer()
        Dim otherEmployee = CInt(Db.Exec("asset", "SELECT employee_id FROM employees WHERE employee_number = '1002'"))
        ' Tag 3002 is held by employee 1002. Scanning a tag before any holder only prompts for the
        ' number.
        SeedCheckOut(AssetId("3002"), otherEmployee, 0, Date.Now.AddHours(5))
        CheckOutMode()
        Assert.Equal({"Please scan your employee/customer number"}, Scan("3001"))
        Assert.Empty(Scan("1001"))
        ' The 350 row records Anna's employee id with customer 0, and the grid names her as the
        ' holder.
        Assert.Empty(Scan("3001"))
        Assert.Equal("T", Db.Exec("asset", "SELECT is_checked_out FROM asset WHERE asset_id = @p0", m_assetId))
        Dim trans = Transactions(m_assetId).Rows(0)
        Assert.Equal({350, m_employeeId, 0}, {CInt(trans("trans_type")), CInt(trans("employee_id")), CInt(trans("customer_id"))})
        Assert.Equal({"1|3001|Laptop|To employee: Anna Smith"}, Rows())

        ' An asset held by someone else is checked in (300) and then out again (350) to the
        ' current employee.
        Assert.Empty(Scan("3002"))
        Dim held = Transactions(AssetId("3002"))
        Assert.Equal({350, 300, 350}, held.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("trans_type"))).ToArray())
        Assert.Equal(m_employeeId, CInt(held.Rows(2)("employee_id")))

        ' The customer replaces the employee as holder, so 3004's row has the customer id and
        ' employee 0.
        Assert.Empty(Scan("2001"))
        Assert.Empty(Scan("3004"))
        trans = Transactions(AssetId("3004")).Rows(0)
        Assert.Equal({350, m_customerId, 0}, {CInt(trans("trans_type")), CInt(trans("customer_id")), CInt(trans("employee_id"))})

        ' A customer of the inventory database alone takes no asset, nor does the customer before.
        Assert.Empty(Scan("2100"))
        Assert.Equal({"Please scan your employee/customer number"}, Scan("3001"))
        Assert.Equal(1, Transactions(m_assetId).Rows.Count)
    End Sub

    <Fact>
    Public Sub CheckOutToTheSameHolderOffersExtendTime()
        ' Scanning the item for its own holder adds no transaction and enables the extend box
        ' instead. The assertions show that index 3 sets date_acquired to about now plus 48 hours.
        SeedCheckOut(m_assetId, m_employeeId, 0, Date.Now.AddHours(5))
        CheckOutMode()
        Scan("1001")
        Assert.Equal({"This item has not been returned yet. Please extend time for it."}, Scan("3001"))
        Assert.True(m_main.cboExtendTime.Enabled)
        m_main.cboExtendTime.SelectedIndex = 3
        Dim acquired = CDate(Transactions(m_assetId).Rows(0)("date_acquired"))
        Assert.InRange(acquired, Date.Now.AddHours(47.9), Date.Now.AddHours(48.1))
        Assert.Equal(1, Transactions(m_assetId).Rows.Count)
    End Sub

    <Fact>
    Public Sub CheckOutInventoryItemOnlyToCustomers()
        CheckOutMode()
        Scan("1001")
        ' Stock goes only to customers, so the scanned employee is not enough.
        Assert.Equal({"Please scan your customer number"}, Scan("4001"))
        Assert.Empty(Scan("2100"))
        ' Removing 2 takes available and the inventory row from 10 to 8. The gRemove row carries
        ' the inventory database's id for customer 2100.
        Assert.Empty(Scan("4001", Keypad("2")))
        Assert.Equal(8D, CDec(Db.Exec("inventory", "SELECT qty_available FROM item WHERE item_id = @p0", m_itemId)))
        Assert.Equal(8D, CDec(Db.Exec("inventory", "SELECT quantity FROM inventory WHERE item_id = @p0", m_itemId)))
        Dim trans = Db.Table("inventory", "SELECT trans_type, quantity, customer_id FROM inventory_transactions").Rows(0)
        Dim customerId = CInt(Db.Exec("inventory", "SELECT customer_id FROM customer WHERE customer_number = '2100'"))
        Assert.Equal({gRemove, 2, customerId}, {CInt(trans(0)), CInt(trans(1)), CInt(trans(2))})
        Assert.Equal({"2|4001|Batteries|To customer: Cedar Inc"}, Rows())

        ' A customer of the asset database alone takes no stock, nor does the customer before.
        Db.Exec("asset", "INSERT INTO customer (customer_number, name, record_status) VALUES ('2002', 'Birch Co', 1)")
        ' 2002 exists only in the asset database, so it clears the holder without becoming one.
        Scan("2002")
        Assert.Equal({"Please scan your customer number"}, Scan("4001"))
        Assert.Equal(1, Db.Table("inventory", "SELECT * FROM inventory_transactions").Rows.Count)
    End Sub

    <Fact>
    Public Sub KeyboardTakesTheScanPathForNumbersOnly()
        ' Typed input is refused unless it is all digits. A valid number then takes the scan path
        ' and checks in 3001.
        Assert.Equal({"Incorrect number format"}, Ui.Run(Sub() m_main.btnKeyboard.PerformClick(), Keypad("30a1")))
        Assert.Empty(Ui.Run(Sub() m_main.btnKeyboard.PerformClick(), Keypad("3001")))
        Assert.Equal({"1|3001|Laptop|"}, Rows())
    End Sub

    <Fact>
    Public Sub ConfigurationsNeedTheAdminPassword()
        ' A wrong admin password shows a message and never opens the configuration.
        Dim messages = Ui.Run(Sub() m_main.ConfigurationsToolStripMenuItem.PerformClick(),
                              Sub(f)
                                  Dim keypad = CType(f, frmKeypadAlpha)
                                  keypad.Value = "wrong"
                                  keypad.btnOK.PerformClick()
                              End Sub)
        Assert.Equal({"Incorrect password. Please try again."}, messages)
    End Sub

    <Fact>
    Public Sub LogOutAndBackIn()
        Db.Exec("asset", "INSERT INTO users (user_logon, user_name, record_status) VALUES ('tester', 'Test', 1)")
        ' Logging out hides the window and opens a frmLogon that it owns. A successful logon shows
        ' the window again.
        m_main.LogOutToolStripMenuItem.PerformClick()
        Pump(100)
        Assert.False(m_main.Visible)
        Dim logon = Application.OpenForms.OfType(Of frmLogon)().Single()
        Assert.Same(m_main, logon.Owner)
        logon.txtUsername.Text = "tester"
        Assert.Empty(Ui.Run(Sub() logon.OK.PerformClick()))
        Assert.True(m_main.Visible)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductAndExitCloses()
        Dim about = ""
        Ui.Run(Sub() m_main.AboutToolStripMenuItem.PerformClick(), Sub(f)
                                                                      about = CType(f, frmAboutBox).lblInfo.Text
                                                                      f.Close()
                                                                  End Sub)
        ' The About box text must carry the product name and version. Exit then disposes the
        ' window.
        Assert.Contains("TelnoRia", about)
        Assert.Contains("Version 1.0.0", about)
        m_main.ExitToolStripMenuItem.PerformClick()
        Assert.True(m_main.IsDisposed)
    End Sub

End Class
