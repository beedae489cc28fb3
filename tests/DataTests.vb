Imports System.Data.SqlClient

''' <summary>
''' The constructor empties both databases, and xUnit builds a new instance for each test. So every
''' test starts from empty tables.
''' </summary>
Public Class DataTests
    Inherits ProgramTest

    Public Sub New()
        Db.Clear()
    End Sub

    ''' <summary>
    ''' The data classes connect through gConnectionString. These helpers point it at one database
    ''' before the calls.
    ''' </summary>
    Private Shared Sub UseAsset()
        gConnectionString = gConnectionStringPelmeviaAsset
    End Sub

    Private Shared Sub UseInventory()
        gConnectionString = gConnectionStringPelmeviaInventory
    End Sub

    <Fact>
    Public Sub PeopleFilterOnEveryParameterAndGiveIdsByNumber()
        ' Two rows share employee number E1 and differ only in record_status. A single result
        ' therefore shows that both parameters were applied as filters.
        Db.Exec("asset", "INSERT INTO employees (employee_number, first_name, last_name, department_id, record_status) VALUES ('E1', 'Ann', 'Old', 1, 0), ('E1', 'Ann', 'New', 1, 1), ('E2', 'Bob', 'Other', 1, 1)")
        Db.Exec("asset", "INSERT INTO customer (customer_number, name, record_status) VALUES ('C1', 'Acme', 1)")
        UseAsset()
        Dim dt = clsemployees.GetDataTable(New SqlParameter("@employee_number", "E1"), New SqlParameter("@record_status", 1))
        Assert.Equal("New", Assert.Single(dt.Rows.Cast(Of DataRow)())("last_name"))
        ' With no parameters there is no filter, so all three rows come back, including the
        ' inactive one.
        Assert.Equal(3, clsemployees.GetDataTable().Rows.Count)
        Assert.Equal(CInt(Db.Exec("asset", "SELECT customer_id FROM customer WHERE customer_number = 'C1'")), clscustomer.GetID("C1"))
        ' Numbers that match no row give 0 rather than an error, for customers and employees
        ' alike.
        Assert.Equal(0, clscustomer.GetID("C9"))
        Assert.Equal(0, clsemployees.GetID("E9"))
    End Sub

    <Fact>
    Public Sub InventoryUpdatesChangeOnlyTheNamedColumns()
        ' SELECT @@IDENTITY returns the new key, and Db.Exec hands back the first value of that
        ' last result.
        Dim id = CInt(Db.Exec("inventory", "INSERT INTO item (item_number, description, qty_available, qty_in_house, supplier_id) VALUES ('I1', 'Bolts', 10, 10, 7); SELECT @@IDENTITY"))
        Dim stockId = CInt(Db.Exec("inventory", "INSERT INTO inventory (item_id, location_id, quantity) VALUES (@p0, 2, 10); SELECT @@IDENTITY", id))
        UseInventory()
        ' The unnamed columns qty_in_house and supplier_id must keep 10 and 7. A Nothing value is
        ' expected to be stored as NULL.
        clsinventoryitem.Update(id, New SqlParameter("@qty_available", 13D), New SqlParameter("@description", Nothing))
        clsinventoryinventory.Update(stockId, New SqlParameter("@quantity", 13D))
        Dim item = clsinventoryitem.GetDataTable(New SqlParameter("@item_number", "I1")).Rows(0)
        Assert.Equal({13D, 10D, 7}, {item("qty_available"), item("qty_in_house"), item("supplier_id")})
        Assert.Equal(DBNull.Value, item("description"))
        Dim stock = clsinventoryinventory.GetDataTable(New SqlParameter("@item_id", id)).Rows(0)
        Assert.Equal({13D, 2}, {stock("quantity"), stock("location_id")})
        ' An id 100 past the inserted one matches no row. Update then throws an
        ' ApplicationException whose message says the record was not found.
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() clsinventoryitem.Update(id + 100, New SqlParameter("@qty_available", 1D)))
        Assert.Contains("Record not found", ex.Message)
    End Sub

    <Fact>
    Public Sub InventoryTransactionInsertIsReadBack()
        UseInventory()
        Dim now = New Date(2026, 12, 1, 9, 30, 0)
        ' The checked columns take their values from the arguments 5, 9, gAdd, 4, 12 and now plus
        ' three days. adjust_reason_id is expected to read back as NULL.
        Dim id = clsinventoryinventory_transactions.Insert(5, 2, 1, 0, 9, gAdd, 0, now, now, now.AddDays(3), "", 4, 0, 4, 0, 0, 12, 3, "", "", "", "", "", 0, 0, Nothing, 0, "", 1, "KIOSK", 1, "F", "", 0)
        Dim row = Db.Table("inventory", "SELECT * FROM inventory_transactions WHERE transaction_id = @p0", id).Rows(0)
        Assert.Equal({5, 9, gAdd, 12}, {row("item_id"), row("inventory_id"), row("trans_type"), row("customer_id")})
        Assert.Equal(4D, CDec(row("quantity")))
        Assert.Equal(now.AddDays(3), CDate(row("date_acquired")))
        Assert.Equal(DBNull.Value, row("adjust_reason_id"))
    End Sub

    ''' <summary>
    ''' This inserts a gCheckOut row whose date_acquired is one day after outDate. The tests pass 0
    ''' for whichever holder, customer or employee, is not meant.
    ''' </summary>
    Private Shared Function CheckOut(assetId As Integer, customerId As Integer?, employeeId As Integer?, outDate As Date) As Integer
        Return clsasset_transactions.Insert(gCheckOut, assetId, 1, Nothing, 1, 1, Nothing, Nothing, outDate, outDate, outDate.AddDays(1), Nothing, Nothing, 0, Nothing, customerId, employeeId, Nothing, "SN", 1, "KIOSK", 1)
    End Function

    <Fact>
    Public Sub AssetTransactionsInsertUpdateAndCloseOpenRows()
        UseAsset()
        Dim day = New Date(2026, 12, 1, 8, 0, 0)
        Dim first = CheckOut(1, 0, 5, day)
        Dim other = CheckOut(2, 0, 5, day)
        ' The check-in passes Nothing for date_acquired and customer, and both must read back as
        ' DBNull.
        Dim checkIn = clsasset_transactions.Insert(gCheckIn, 1, 1, Nothing, 1, 1, Nothing, Nothing, day, day, Nothing, Nothing, Nothing, 0, Nothing, Nothing, Nothing, Nothing, "SN", 1, "KIOSK", 1)
        Dim row = clsasset_transactions.GetDataTable(New SqlParameter("@transaction_id", checkIn)).Rows(0)
        Assert.Equal({gCheckIn, 1}, {row("trans_type"), row("asset_id")})
        Assert.Equal(DBNull.Value, row("date_acquired"))
        Assert.Equal(DBNull.Value, row("customer_id"))

        ' Only check-out rows of asset 1 are closed. `first` drops to 0, while `other` (asset 2)
        ' and the check-in row (a different type) stay at 1.
        clsasset_transactions.ChangeAssetTransactionStatus(1, gCheckOut)
        Dim status = Function(id As Integer) CInt(Db.Exec("asset", "SELECT record_status FROM asset_transactions WHERE transaction_id = @p0", id))
        Assert.Equal({0, 1, 1}, {status(first), status(other), status(checkIn)})

        ' The acquired date moves 36 hours ahead, while trans_date must keep its original value.
        clsasset_transactions.Update(other, New SqlParameter("@date_acquired", day.AddHours(36)))
        row = clsasset_transactions.GetDataTable(New SqlParameter("@transaction_id", other)).Rows(0)
        Assert.Equal({day.AddHours(36), day}, {row("date_acquired"), row("trans_date")})
    End Sub

    <Fact>
    Public Sub ItemsOutListsAndRecordDetail()
        Dim itemId = CInt(Db.Exec("asset", "INSERT INTO item (item_number, description) VALUES ('LAP', 'Laptop'); SELECT @@IDENTITY"))
        Dim assetA = CInt(Db.Exec("asset", "INSERT INTO asset (asset_tag, item_id) VALUES ('A1', @p0); SELECT @@IDENTITY", itemId))
        Dim assetB = CInt(Db.Exec("asset", "INSERT INTO asset (asset_tag, item_id) VALUES ('B1', @p0); SELECT @@IDENTITY", itemId))
        UseAsset()
        Dim day = New Date(2026, 12, 1, 8, 0, 0)
        ' assetA is checked out twice to employee 5. assetB goes once to customer 5 and once to
        ' employee 6.
        Dim older = CheckOut(assetA, 0, 5, day)
        Dim newer = CheckOut(assetA, 0, 5, day.AddHours(2))
        CheckOut(assetB, 5, 0, day)
        CheckOut(assetB, 0, 6, day)

        Dim ids = Function(dt As DataTable) dt.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("asset_id"))).OrderBy(Function(i) i).ToArray()
        ' The expected arrays show that the id matches either the customer or the employee column,
        ' with one row per asset. For id 5 that gives assetA (employee) and assetB (customer); for
        ' id 6 it gives assetB only.
        Assert.Equal({assetA, assetB}, ids(clsasset_transactions.GetItemsOutListForCustomer(5, gCheckOut)))
        Assert.Equal({assetB}, ids(clsasset_transactions.GetItemsOutListForCustomer(6, gCheckOut)))
        ' This list matches employees only and returns one row per transaction. So assetA appears
        ' twice, and assetB, held by customer 5, is left out.
        Assert.Equal({assetA, assetA}, ids(clsasset_transactions.GetItemsOutList(5, gCheckOut)))

        ' With True the id is matched against employees, and the rows come in insertion order. The
        ' detail also carries the asset tag and the item description. For assetB, False finds its
        ' customer-5 row and True finds nothing.
        Dim detail = clsasset_transactions.GetRecordDetail(5, True, gCheckOut, assetA)
        Assert.Equal({older, newer}, detail.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("transaction_id"))).ToArray())
        Assert.Equal({"A1", "Laptop"}, {detail.Rows(1)("asset_tag"), detail.Rows(1)("description")})
        Assert.Equal(1, clsasset_transactions.GetRecordDetail(5, False, gCheckOut, assetB).Rows.Count)
        Assert.Equal(0, clsasset_transactions.GetRecordDetail(5, True, gCheckOut, assetB).Rows.Count)
    End Sub

End Class
