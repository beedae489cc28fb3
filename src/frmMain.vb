' Runs a barcode check-in and check-out station for two kinds of stock: tagged assets kept in one
' database and quantity-counted inventory items kept in another. Scans from two OPOS scanners, and
' numbers typed on the numeric keyboard, all pass through DoScannerEvent, which sends the code to
' DoCheckIn or DoCheckOut according to the global gActivatedForm mode. Those steps classify the
' code, fill entity fields from the first matching row, and then call PreImportTransaction, which
' writes the stock and transaction rows and adds a grid row. The global gConnectionString decides
' which database every data-class call reaches, so steps switch it before querying and rely on
' fields such as m_blnEmployee, m_blnItemInventory and the entities having been filled by an
' earlier step.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports OposScanner_CCO
Public Class frmMain


    ''' <summary>
    ''' Result of GetScannedType. Customer_Inv means the number was found as a customer in the
    ''' inventory database, and Customer_Ass means it was found only in the asset database; the two
    ''' drive different check-out rules in DoCheckOut.
    ''' </summary>
    Private Enum BarcodeType
        Customer_Inv
        Customer_Ass
        Employee_Ass
        Asset
        Inventory
        InvalidBarcode
    End Enum

    ''' <summary>
    ''' Holds the last description lookup made by the two grid loaders; only the description column
    ''' of row 0 is read.
    ''' </summary>
    Private m_dtItemDesc As New DataTable
    ''' <summary>
    ''' Tags and item numbers already put on the grid in this session. PreImportTransaction skips
    ''' any asset already listed here, so scanning the same asset twice writes nothing the second
    ''' time until the collection is replaced by the check-in menu, txtEmployee_Enter in check-out
    ''' mode, or the first scan after View Report.
    ''' </summary>
    Private m_strAssetTags As New StringCollection
    ''' <summary>
    ''' Set True when txtEmployee gets focus in check-out mode and False when txtAssetTag gets focus
    ''' after a person has been entered.
    ''' </summary>
    Private m_blnEmployeeFocused As Boolean = True
    ''' <summary>
    ''' True when the current check-out person is an asset-database employee and False for a
    ''' customer. GetEmployeeEntity, GetCustomerEntity and GetInventoryCustomerEntity set it, and it
    ''' decides which entity PreImportTransaction, ImportCheckOutAssetTransaction and
    ''' GetCheckedOutItem read.
    ''' </summary>
    Private m_blnEmployee As Boolean = True
    ''' <summary>
    ''' transaction_id of the newest row found by the last HasOutstanding call;
    ''' cboExtendTime_SelectedIndexChanged moves the due time of that row.
    ''' </summary>
    Private m_intTransactionID As Integer
    ''' <summary>
    ''' Holder id on the newest transaction when that row is a check-out, or -1 when the id column
    ''' cannot be converted. PreImportTransaction compares it with the current person's id.
    ''' </summary>
    Private m_intEmployeeIdOfOutStanding As Integer
    ''' <summary>
    ''' Text for the grid's person column, such as "To employee: " followed by first and last name;
    ''' set before LoadCheckOutItemsOnGrid runs.
    ''' </summary>
    Private m_strEmployeeName As String
    Private m_blnEmployeeScanned As Boolean = True
    ''' <summary>
    ''' True when the last classified item code was found in the inventory database rather than as
    ''' an asset; IsInventory reads it and switches gConnectionString to match.
    ''' </summary>
    Private m_blnItemInventory As Boolean = False
    ''' <summary>
    ''' Entities are built from the first matching row of each lookup and stay set between scans, so
    ''' later steps read whatever the last successful lookup left.
    ''' </summary>
    Private m_assetEntity As AssetEntity
    Private m_employeeEntity As EmployeeEntity
    Private m_customerEntity As CustomerEntity
    Private m_inventoryCustomerEntity As InventoryCustomerEntity
    Private m_inventoryItemEntity As InventoryItemEntity
    Private m_inventoryInventoryEntity As InventoryInventoryEntity
    ''' <summary>
    ''' Declared WithEvents so their DataEvent handlers run; EnableScanner opens them by the logical
    ''' names "USBScanner" and "HandScanner".
    ''' </summary>
    Private WithEvents m_USBScanner As New OposScanner_CCO.OPOSScanner
    Private WithEvents m_HandScanner As New OposScanner_CCO.OPOSScanner

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        Me.Text = Application.ProductName & "    Version - " & Application.ProductVersion
        ' gActivatedForm is set to CheckIn just before the mode test below, so the form always
        ' opens in check-in mode with the check-out controls hidden.
        gActivatedForm = FormStatus.CheckIn
        Me.gridDetails.ScrollBars = ScrollBars.Both

        ' The default of 0 stays when the key is missing, since CType of Nothing to Integer gives
        ' 0, and also when the value is not numeric, since the throw lands in the empty Catch.
        g_intBackDate = 0
        Try
            g_intBackDate = CType(Configuration.ConfigurationManager.AppSettings("BackDate"), Integer)
        Catch ex As Exception

        End Try

        If gActivatedForm = FormStatus.CheckIn Then
            ShowCheckOutControl(False)
            lblTransactionType.Text = "Check In"
            txtAssetTag.Focus()
        Else
            ShowCheckOutControl(True)
            lblTransactionType.Text = "Check Out"
            ShowExtendTime(False)
            txtEmployee.Focus()
        End If

        ' Claims and enables both scanners so scans start arriving as soon as the form is shown.
        Me.EnableScanner()

        Me.btnCheckInMenu.BackColor = Color.Blue
        Me.btnCheckOutMenu.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Switches to check-in mode. Replacing m_strAssetTags means any asset shown in an earlier
    ''' session is processed again when scanned.
    ''' </summary>
    Private Sub btnCheckInMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckInMenu.Click
        gActivatedForm = FormStatus.CheckIn
        lblTransactionType.Text = "Check In"
        Me.ShowCheckOutControl(False)
        Me.columnDateAcquired.Visible = False
        Me.lblMsg.Text = ""
        Me.txtAssetTag.Text = ""
        Me.txtAssetTag.Focus()
        Me.gridDetails.Rows.Clear()
        Me.m_strAssetTags = New StringCollection
        Me.btnCheckInMenu.BackColor = Color.Blue
        Me.btnCheckOutMenu.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Switches to check-out mode and moves focus to txtEmployee; when focus actually moves there,
    ''' txtEmployee_Enter clears the fields, grid and tag list for the new person.
    ''' </summary>
    Private Sub btnCheckOutMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckOutMenu.Click
        gActivatedForm = FormStatus.CheckOut
        Me.lblTransactionType.Text = "Check Out"
        Me.ShowCheckOutControl(True)
        Me.columnDateAcquired.Visible = False
        Me.ShowExtendTime(False)
        Me.lblMsg.Text = ""
        Me.txtEmployee.Focus()
        Me.gridDetails.Rows.Clear()
        Me.btnCheckInMenu.BackColor = Color.White
        Me.btnCheckOutMenu.BackColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Leaving or closing the form releases both scanners.
    ''' </summary>
    Private Sub frmMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave, Me.FormClosed
        CloseScanner()
    End Sub

    ''' <summary>
    ''' Reads every transaction row for the asset, sorts them newest first by trans_date, and
    ''' reports whether the newest is a check-out. It also stores that row's transaction_id in
    ''' m_intTransactionID and, for a check-out, the holder's customer_id or employee_id in
    ''' m_intEmployeeIdOfOutStanding. Example: newest row is gCheckOut with employee_id 7, so it
    ''' returns True and the field becomes 7. With no rows it returns False and leaves both fields
    ''' as they were.
    ''' </summary>
    Private Function HasOutstanding(ByVal intEmployeeId As Integer, ByVal intAssetId As Integer, ByVal isCustomer As Boolean) As Boolean
        Dim dt As New DataTable

        Dim paraAssetId As New SqlClient.SqlParameter("@asset_id", intAssetId)

        dt = clsasset_transactions.GetDataTable(paraAssetId)
        ' Only the DefaultView is sorted, so the newest row must be read through
        ' DefaultView.Item(0), not dt.Rows(0).
        dt.DefaultView.Sort = "trans_date DESC"
        If dt.Rows.Count > 0 Then
            Dim strTransType As String = CType(dt.DefaultView.Item(0).Item("trans_type"), String)
            m_intTransactionID = CType(dt.DefaultView.Item(0).Item("transaction_id"), Integer)
            ' The stored type is trimmed and compared as text with gCheckOut's string form, so
            ' spaces around the stored value do not prevent a match.
            If strTransType.Trim = gCheckOut.ToString Then
                If isCustomer Then
                    Try
                        ' A DBNull or non-numeric id makes CType throw, and -1 is stored instead.
                        m_intEmployeeIdOfOutStanding = CType(dt.DefaultView.Item(0).Item("customer_id"), Integer)
                    Catch ex As Exception
                        m_intEmployeeIdOfOutStanding = -1
                    End Try

                Else
                    Try
                        m_intEmployeeIdOfOutStanding = CType(dt.DefaultView.Item(0).Item("employee_id"), Integer)
                    Catch ex As Exception
                        m_intEmployeeIdOfOutStanding = -1
                    End Try
                End If

                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Decides whether a check-in code is an asset or an inventory item by querying both databases:
    ''' non-disposed assets with that tag, and inventory items with that item number. It sets
    ''' m_blnItemInventory and loads m_inventoryItemEntity from the inventory row. It returns True
    ''' or throws: a match in both databases throws a duplicate error, and a match in neither
    ''' disables the scanners and throws.
    ''' </summary>
    Private Function DoPreCheckIn(ByVal strBarCode As String) As Boolean

        Dim dtAsset As DataTable
        Dim dtInventory As DataTable
        Dim intAssetCount As Integer = 0
        Dim intInventoryCount As Integer = 0

        ' gConnectionString is global state read by the data classes, so it has to be switched
        ' before each query.
        gConnectionString = gConnectionStringPelmeviaAsset
        Dim lstAsset As New List(Of SqlClient.SqlParameter)
        lstAsset.Add(New SqlClient.SqlParameter("@asset_tag", strBarCode))
        lstAsset.Add(New SqlClient.SqlParameter("@is_disposed", "F"))

        dtAsset = clsasset.GetDataTable(lstAsset.ToArray())
        intAssetCount = dtAsset.Rows.Count

        gConnectionString = gConnectionStringPelmeviaInventory
        Dim paramItemNumber As New SqlClient.SqlParameter("@item_number", strBarCode)
        dtInventory = clsinventoryitem.GetDataTable(paramItemNumber)
        intInventoryCount = dtInventory.Rows.Count

        ' Runs even when no inventory row matched; GetInventoryItemEntity then leaves the earlier
        ' m_inventoryItemEntity in place.
        GetInventoryItemEntity(dtInventory)

        If (intAssetCount > 0 And intInventoryCount = 0) Then
            m_blnItemInventory = False
        ElseIf (intAssetCount = 0 And intInventoryCount > 0) Then
            m_blnItemInventory = True
        ElseIf (intAssetCount > 0 And intInventoryCount > 0) Then
            Throw New Exception("There is a duplicate barcodes in Asset and Inventory(Item) tables. Please correct it.")
        Else
            ' DoCheckIn's Catch shows the message, and DoScannerEvent enables the scanners again
            ' after DoCheckIn returns.
            DisableScanner()
            Throw New Exception("Invalid asset tag or the item relates to this asset tag was disposed.")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Handles one check-in code from txtAssetTag. When a quantity entry is still pending, the scan
    ''' either raises the pending count (same code again) or writes the pending count first.
    ''' DoPreCheckIn then classifies the code: inventory runs the quantity loop before writing, and
    ''' an asset is written at once. Any exception closes the keyboard form, sets gIsError and shows
    ''' the message.
    ''' </summary>
    Private Sub DoCheckIn()
        gIsError = False
        Dim strEnteredData As String = Me.txtAssetTag.Text.Trim

        If strEnteredData.Length = 0 Then
            ShowMsgBox("Please enter asset tag")
            Exit Sub
        End If

        ' A non-Nothing gFrmNumericKeyBoard means a quantity entry from an earlier inventory scan
        ' is still pending.
        If Not gFrmNumericKeyBoard Is Nothing Then
            ' IsInventory here reflects the previous scan, because DoPreCheckIn has not run yet
            ' for this code.
            If IsInventory() Then
                gKeyBoardResult = ""
                ' With AutoDisable off the scanners keep delivering labels, so the quantity can be
                ' counted by scanning the item repeatedly.
                m_USBScanner.AutoDisable = False
                m_HandScanner.AutoDisable = False
                ' Example: gLatestBarcode "A1" with gLatestQty 2, and "A1" is scanned again: the
                ' count becomes 3, the keyboard box shows 3, and nothing is written.
                If gLatestBarcode = strEnteredData Then
                    gLatestQty = gLatestQty + 1
                    gFrmNumericKeyBoard.txtData.Text = gLatestQty
                    Exit Sub
                Else
                    ' A different code arrived: the old count goes into gKeyBoardResult and
                    ' PreImportTransaction writes it for gLatestBarcode, which still holds the old
                    ' code and item, before the count restarts at 1 and the new code falls through
                    ' to the Try below.
                    gKeyBoardResult = gLatestQty
                    gLatestQty = 1
                    gFrmNumericKeyBoard.txtData.Text = gLatestQty
                    PreImportTransaction()
                End If
            Else
                ' When the last classification was not inventory, the new code goes straight to
                ' PreImportTransaction and DoPreCheckIn is skipped.
                gLatestBarcode = strEnteredData
                PreImportTransaction()
                gLatestBarcode = ""
                Exit Sub
            End If
        End If

        Try

            If DoPreCheckIn(strEnteredData) Then
                Dim qty As Integer
                ' IsInventory now reflects this code, since DoPreCheckIn has just set
                ' m_blnItemInventory.
                If IsInventory() Then
                    gKeyBoardResult = ""
                    gLatestBarcode = strEnteredData
                    gLatestQty = 1
                    ' The scanners are enabled before the modal keyboard opens, so further scans
                    ' of the same item reach the counting branch above while it is shown.
                    EnableScanner()
                    ' Leaves the loop once the quantity parses as an Integer; gIsError, an empty
                    ' result or "0" leave the method without writing anything.
                    Do
                        If gFrmNumericKeyBoard Is Nothing Then
                            gFrmNumericKeyBoard = New frmNumericKeyBoard
                            gFrmNumericKeyBoard.Text = "Please enter quantity for this item"
                            gFrmNumericKeyBoard.ShowDialog()
                        End If
                        If gIsError = True Then
                            Exit Sub
                        End If
                        If String.IsNullOrEmpty(gKeyBoardResult) Or gKeyBoardResult.Trim = "0" Then
                            Exit Sub
                        End If
                        Try
                            qty = Integer.Parse(gKeyBoardResult)
                            gLatestBarcode = strEnteredData
                            Exit Do
                        Catch ex As Exception
                            ShowMsgBox("Incorrect number format")
                        End Try

                    Loop
                    ' Writes with gKeyBoardResult as the quantity, then clears gLatestBarcode and
                    ' the shared form reference so the next scan starts a fresh entry.
                    PreImportTransaction()
                    gLatestBarcode = ""
                    gFrmNumericKeyBoard = Nothing
                Else
                    ' An asset scan closes any leftover keyboard form, so the next inventory scan
                    ' opens a new one.
                    If Not gFrmNumericKeyBoard Is Nothing Then
                        gFrmNumericKeyBoard.Close()
                        gFrmNumericKeyBoard.Dispose()
                        gFrmNumericKeyBoard = Nothing
                    End If
                    gLatestBarcode = strEnteredData
                    PreImportTransaction()
                    gLatestBarcode = ""
                End If
            End If
        Catch ex As Exception
            ' The form is closed and released here too, so a failed scan does not leave a pending
            ' quantity entry behind.
            If Not gFrmNumericKeyBoard Is Nothing Then
                gFrmNumericKeyBoard.Close()
                gFrmNumericKeyBoard.Dispose()
                gFrmNumericKeyBoard = Nothing
            End If
            gIsError = True
            ShowMsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Classifies a check-out code by trying, in this order: employee number and customer number in
    ''' the asset database, non-disposed asset tag, customer number in the inventory database, and
    ''' item number in the inventory database, each with record_status 1. The first hit wins, so a
    ''' code that is both an employee number and an asset tag is treated as an employee. It also
    ''' fills the matching entity and updates txtEmployee, lblEmployeeName or txtAssetTag as a side
    ''' effect.
    ''' </summary>
    Private Function GetScannedType(ByVal strbarCode As String) As BarcodeType
        Dim paramCustomerNumber As SqlClient.SqlParameter
        Dim paramAssetTag As SqlClient.SqlParameter
        Dim dtCustomer As DataTable
        Dim dtInventoryCustomer As DataTable
        Dim dtAssetTag As DataTable
        Dim dtInventoryItem As DataTable

        Dim lstParam As New List(Of SqlClient.SqlParameter)

        gConnectionString = gConnectionStringPelmeviaAsset

        'Search Asset employee by employee number in asset db
        lstParam = New List(Of SqlClient.SqlParameter)
        lstParam.Add(New SqlClient.SqlParameter("@employee_number", strbarCode))
        lstParam.Add(New SqlClient.SqlParameter("@record_status", 1))

        Dim dtAssetEmployee As DataTable = clsemployees.GetDataTable(lstParam.ToArray())

        Dim result As Boolean = dtAssetEmployee.Rows.Count > 0

        'If Yes Then return barcode type is employee
        If result Then
            ' GetEmployeeEntity also sets m_blnEmployee to True.
            GetEmployeeEntity(dtAssetEmployee)
            txtEmployee.Text = strbarCode
            lblEmployeeName.Text = "Emp: " & m_employeeEntity.FirstName & " " & m_employeeEntity.LastName
            Return BarcodeType.Employee_Ass
        End If

        'search if it is customer number in asset db
        lstParam = New List(Of SqlClient.SqlParameter)
        lstParam.Add(New SqlClient.SqlParameter("@customer_number", strbarCode))
        lstParam.Add(New SqlClient.SqlParameter("@record_status", 1))
        dtCustomer = clscustomer.GetDataTable(lstParam.ToArray())

        If dtCustomer.Rows.Count > 0 Then
            ' Sets m_customerEntity and m_blnEmployee False; the asset customer entity is what
            ' ImportCheckOutAssetTransaction and GetCheckedOutItem read for customers.
            GetCustomerEntity(dtCustomer)
            txtEmployee.Text = strbarCode
            lblEmployeeName.Text = "Cust: " & m_customerEntity.Name
            gConnectionString = gConnectionStringPelmeviaInventory
            lstParam = New List(Of SqlClient.SqlParameter)
            lstParam.Add(New SqlClient.SqlParameter("@customer_number", strbarCode))
            lstParam.Add(New SqlClient.SqlParameter("@record_status", 1))

            ' The same number is also looked up in the inventory database. A hit there returns
            ' Customer_Inv while m_customerEntity from the asset lookup stays set, so this
            ' customer can take both assets and inventory items.
            dtInventoryCustomer = clsinventorycustomer.GetDataTable(lstParam.ToArray())

            If dtInventoryCustomer.Rows.Count > 0 Then
                GetInventoryCustomerEntity(dtInventoryCustomer)
                txtEmployee.Text = strbarCode
                lblEmployeeName.Text = "Cust: " & m_inventoryCustomerEntity.Name
                ' Clears an asset tag left over from the previous scan.
                txtAssetTag.Text = ""
                Return BarcodeType.Customer_Inv
            Else
                ' Only this branch switches back to the asset database. The Customer_Inv,
                ' Inventory and InvalidBarcode results leave gConnectionString on the inventory
                ' database. This customer has no inventory entity, so none from before stays.
                gConnectionString = gConnectionStringPelmeviaAsset
                m_inventoryCustomerEntity = Nothing
                Return BarcodeType.Customer_Ass

            End If

        Else

            'if is is neither employee nor customer, search it in asset db and check asset tag
            lstParam = New List(Of SqlClient.SqlParameter)
            lstParam.Add(New SqlClient.SqlParameter("@asset_tag", strbarCode))
            lstParam.Add(New SqlClient.SqlParameter("@is_disposed", "F"))
            lstParam.Add(New SqlClient.SqlParameter("@record_status", 1))
            ' Only non-disposed tags with record_status 1 count as assets for check-out.
            dtAssetTag = clsasset.GetDataTable(lstParam.ToArray())

            If dtAssetTag.Rows.Count > 0 Then
                txtAssetTag.Text = strbarCode
                Return BarcodeType.Asset
            Else
                gConnectionString = gConnectionStringPelmeviaInventory
                lstParam = New List(Of SqlClient.SqlParameter)
                lstParam.Add(New SqlClient.SqlParameter("@customer_number", strbarCode))
                lstParam.Add(New SqlClient.SqlParameter("@record_status", 1))
                dtInventoryCustomer = clsinventorycustomer.GetDataTable(lstParam.ToArray())
                If dtInventoryCustomer.Rows.Count > 0 Then
                    GetInventoryCustomerEntity(dtInventoryCustomer)
                    ' This customer has no asset entity, so none from before stays.
                    m_customerEntity = Nothing
                    txtEmployee.Text = strbarCode
                    lblEmployeeName.Text = "Cust: " & m_inventoryCustomerEntity.Name
                    Return BarcodeType.Customer_Inv
                Else
                    lstParam = New List(Of SqlClient.SqlParameter)
                    lstParam.Add(New SqlClient.SqlParameter("@item_number", strbarCode))
                    lstParam.Add(New SqlClient.SqlParameter("@record_status", 1))

                    dtInventoryItem = clsinventoryitem.GetDataTable(lstParam.ToArray())

                    ' An item found here switches later steps to inventory handling through
                    ' m_inventoryItemEntity.
                    If dtInventoryItem.Rows.Count > 0 Then
                        txtAssetTag.Text = strbarCode
                        GetInventoryItemEntity(dtInventoryItem)
                        Return BarcodeType.Inventory
                    Else
                        Return BarcodeType.InvalidBarcode
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Processes one check-out scan. If a quantity entry is pending and a different code arrives,
    ''' the pending count for the previous code is written first. GetScannedType then decides: a
    ''' person scan sets who receives items, an asset scan needs a person and is written at once,
    ''' and an inventory scan needs an inventory customer and asks for a quantity. Employee scans
    ''' also load the View Report list and may offer more time for overdue items.
    ''' </summary>
    Private Sub DoCheckOut(ByVal strEnteredData As String)
        gIsError = False
        gKeyBoardResult = ""
        Me.lblMsg.Text = ""

        Try
            If Not gFrmNumericKeyBoard Is Nothing Then
                ' Example: gLatestBarcode "B7" with gLatestQty 4, then "C2" scanned: 4 is written
                ' for B7, gLatestBarcode becomes "C2" with count 0, and if C2 is inventory the
                ' branch below raises the count to 1.
                If gLatestBarcode <> strEnteredData And gLatestBarcode <> "" Then
                    gKeyBoardResult = gLatestQty
                    PreImportTransaction()
                    gLatestBarcode = strEnteredData
                    gLatestQty = 0
                    gKeyBoardResult = ""
                End If
            End If

            Dim res As BarcodeType = GetScannedType(strEnteredData)
            Select Case res
                Case BarcodeType.Asset
                    m_blnItemInventory = False
                    ' A customer of the inventory database alone has no asset customer entity.
                    If txtEmployee.Text.Trim.Length = 0 Or (Not m_blnEmployee And m_customerEntity Is Nothing) Then
                        ShowMsgBox("Please scan your employee/customer number")
                        txtEmployee.Focus()
                        Exit Sub
                    End If

                    ' With no quantity entry pending, the asset is written directly; with one
                    ' pending, PreImportTransaction runs with gLatestBarcode as the block at the
                    ' top left it, and then the keyboard form is closed and released.
                    If gFrmNumericKeyBoard Is Nothing Then
                        gLatestBarcode = strEnteredData
                        PreImportTransaction()

                    Else
                        PreImportTransaction()
                        gFrmNumericKeyBoard.Close()
                        gFrmNumericKeyBoard.Dispose()
                        gFrmNumericKeyBoard = Nothing
                    End If
                Case BarcodeType.Inventory
                    m_blnItemInventory = True
                    ' Inventory items can be checked out only to a customer of the inventory
                    ' database. An employee scan leaves m_blnEmployee True and blocks them.
                    If txtEmployee.Text.Trim.Length = 0 Or m_blnEmployee Or m_inventoryCustomerEntity Is Nothing Then
                        ShowMsgBox("Please scan your customer number")
                        txtEmployee.Focus()
                        Exit Sub
                    End If
                    ' Each pass of the loop opens a new modal keyboard; once a quantity parses,
                    ' the loop ends and PreImportTransaction writes it.
                    If gFrmNumericKeyBoard Is Nothing Then
                        gLatestBarcode = strEnteredData
                        txtAssetTag.Text = strEnteredData
                        gLatestQty = 1
                        Do
                            ' The scanners are enabled before each dialog, so repeat scans of this
                            ' item reach the Else branch below and raise the count while the
                            ' dialog is open.
                            EnableScanner()
                            gFrmNumericKeyBoard = New frmNumericKeyBoard
                            gFrmNumericKeyBoard.Text = "Please enter quantity for this item"
                            gFrmNumericKeyBoard.ShowDialog()
                            If gIsError = True Then
                                Exit Sub
                            End If
                            If String.IsNullOrEmpty(gKeyBoardResult) Or gKeyBoardResult.Trim = "0" Then
                                Exit Sub
                            End If
                            Dim qty As Integer
                            Try
                                qty = Integer.Parse(gKeyBoardResult)
                                gLatestBarcode = gKeyBoardResult
                                Exit Do
                            Catch ex As Exception
                                ShowMsgBox("Incorrect number format")
                            End Try
                        Loop
                        PreImportTransaction()
                        gLatestBarcode = ""
                        gFrmNumericKeyBoard = Nothing
                    Else
                        ' The keyboard is already open: a repeat scan of the same item adds one to
                        ' the count shown. Example: count 2 and the same code scanned, so 3 is
                        ' shown.
                        If gLatestBarcode = strEnteredData Then
                            gLatestQty = gLatestQty + 1
                            gFrmNumericKeyBoard.txtData.Text = gLatestQty
                        End If
                    End If
                ' m_blnEmployee False means asset check-outs need m_customerEntity, which is set
                ' only if the same number also exists as a customer in the asset database.
                Case BarcodeType.Customer_Inv
                    txtEmployee.BackColor = Color.LightGray
                    m_blnEmployee = False
                    btnViewReport.Enabled = False
                    txtAssetTag.Focus()
                ' Calling the click handler directly fills the grid with the assets this customer
                ' still holds.
                Case BarcodeType.Customer_Ass
                    'trigger view report
                    txtEmployee.BackColor = Color.LightGray
                    m_blnEmployee = False
                    btnViewReport.Enabled = True
                    btnViewReport_Click(Nothing, Nothing)
                    txtAssetTag.Focus()
                ' The report loads first. Then, if an overdue item is still held, the scanners
                ' pause while frmExtendTime asks for hours, and a positive gExtendTime moves the
                ' due time of each overdue item.
                Case BarcodeType.Employee_Ass
                    btnViewReport.Enabled = True
                    txtEmployee.BackColor = Color.LightGray
                    btnViewReport_Click(Nothing, Nothing)

                    ' Set after the report call, although GetEmployeeEntity already set it during
                    ' GetScannedType.
                    m_blnEmployee = True


                    If HasOutStandingItem(strEnteredData) Then
                        DisableScanner()
                        Dim extendTimeForm As New frmExtendTime
                        extendTimeForm.ShowDialog()
                        If gExtendTime > 0 Then
                            Try
                                ExtendTimeForOutstandingItem(strEnteredData, gExtendTime)
                                ShowMsgBox("You have extended time for outstanding items")
                            Catch ex As Exception
                                ShowMsgBox(ex.Message)
                            End Try
                        End If
                        EnableScanner()

                    Else
                        txtAssetTag.Focus()

                        gIsError = True
                    End If
                    txtAssetTag.Focus()
                Case BarcodeType.InvalidBarcode
                    ShowMsgBox("Invalid Barcode!")
            End Select

        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Writes the transaction for gLatestBarcode in the current mode. Check-in adds an inventory
    ''' quantity or checks an asset in. Check-out removes an inventory quantity for the inventory
    ''' customer, or checks an asset out after comparing it with its newest transaction: out to
    ''' someone else means a check-in row is written before the new check-out, and out to the same
    ''' person means the user is asked to extend time instead.
    ''' </summary>
    Private Sub PreImportTransaction()
        Dim blnOutstandingItem As Boolean = False
        Dim blnNewTransaction As Boolean = True
        Dim strAssetTag As String = gLatestBarcode
        ' An empty code stops here, before any lookup or write.
        If strAssetTag.Length = 0 Then
            ShowMsgBox("Please select asset tag")
            txtAssetTag.Focus()
            Exit Sub
        End If

        If gActivatedForm = FormStatus.CheckIn Then
            If IsInventory() Then

                ImportCheckInInventoryTransaction()
            Else
                ' Assets already in m_strAssetTags were handled earlier in this session and are
                ' skipped without a message.
                If Not m_strAssetTags.Contains(strAssetTag) Then
                    m_assetEntity = GetAssetEntity(strAssetTag)
                    If m_assetEntity Is Nothing Then
                        ShowMsgBox("Invalid asset tag")
                        txtAssetTag.Focus()
                        Exit Sub
                    End If
                    ImportCheckInAssetTransaction()
                End If
            End If
            txtAssetTag.Text = ""
            txtAssetTag.Focus()
        Else
            If IsInventory() Then
                ' The grid label uses the inventory customer's name.
                m_strEmployeeName = "To customer: " & m_inventoryCustomerEntity.Name
                ImportCheckOutInventoryTransaction()
            Else
                If Not m_strAssetTags.Contains(strAssetTag) Then
                    m_assetEntity = GetAssetEntity(strAssetTag)
                    If m_assetEntity Is Nothing Then
                        ShowMsgBox("Invalid asset tag")
                        txtAssetTag.Focus()
                        Exit Sub
                    End If
                    ' HasOutstanding also refreshes m_intEmployeeIdOfOutStanding and
                    ' m_intTransactionID, which the comparison below and
                    ' cboExtendTime_SelectedIndexChanged rely on.
                    If m_blnEmployee Then
                        blnOutstandingItem = HasOutstanding(m_employeeEntity.EmployeeId, m_assetEntity.AssetId, False)
                        m_strEmployeeName = "To employee: " & m_employeeEntity.FirstName & " " & m_employeeEntity.LastName
                        ' Example: the asset's newest row is a check-out to employee 12. If
                        ' employee 12 scans it again, it is outstanding and not new, so the extend
                        ' prompt shows; if employee 15 scans it, a check-in row and then a
                        ' check-out to 15 are written.
                        If m_intEmployeeIdOfOutStanding = m_employeeEntity.EmployeeId Then
                            blnNewTransaction = False
                        End If
                    Else
                        blnOutstandingItem = HasOutstanding(m_customerEntity.CustomerId, m_assetEntity.AssetId, True)
                        m_strEmployeeName = "To customer: " & m_customerEntity.Name
                        If m_intEmployeeIdOfOutStanding = m_customerEntity.CustomerId Then
                            blnNewTransaction = False
                        End If
                    End If

                    If blnOutstandingItem Then
                        If blnNewTransaction Then
                            ' The check-in row for the previous holder is written before the new
                            ' check-out row.
                            Me.UpdateCheckInStatus()
                            Me.ImportCheckOutAssetTransaction()
                            txtAssetTag.Text = ""
                            txtAssetTag.Focus()
                        Else
                            ShowMsgBox("This item has not been returned yet. Please extend time for it.")
                            ' Enabling the extend combo lets cboExtendTime_SelectedIndexChanged
                            ' move the due time of transaction m_intTransactionID.
                            ShowExtendTime(True)

                        End If

                    Else
                        Me.ImportCheckOutAssetTransaction()
                        txtAssetTag.Text = ""
                        txtAssetTag.Focus()
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts a check-in row for m_assetEntity dated now, used by PreImportTransaction to close a
    ''' check-out held by another person just before the new check-out is written. It does not touch
    ''' the asset's is_checked_out flag; the following ImportCheckOutAssetTransaction sets that to
    ''' T. Condition, cost, serial number and record status are copied from m_assetEntity, and the
    ''' due date is one day ahead.
    ''' </summary>
    Private Sub UpdateCheckInStatus()
        Dim entryDated As Date = Date.Now
        Dim assetTransaction As New AssetTransactionsEntity
        assetTransaction.TransType = gCheckIn
        assetTransaction.AssetId = m_assetEntity.AssetId
        assetTransaction.LocationId = m_assetEntity.LocationId
        assetTransaction.OtherLocationId = 0
        assetTransaction.DepartmentId = m_assetEntity.DepartmentId
        assetTransaction.EntryDate = entryDated
        assetTransaction.TransDate = entryDated
        assetTransaction.MaintDate = entryDated
        assetTransaction.DateAcquired = entryDated.AddDays(1)
        assetTransaction.MaintComplete = "F"
        assetTransaction.ConditionId = m_assetEntity.ConditionId
        assetTransaction.Cost = m_assetEntity.PurchaseCost
        assetTransaction.SerialNumber = m_assetEntity.SerialNumber
        assetTransaction.RecordStatus = m_assetEntity.RecordStatus
        assetTransaction.RecordSource = gDeviceName
        assetTransaction.CompanyId = m_assetEntity.CompanyId

        ' Passes 1 in the fifth position, where ImportCheckOutAssetTransaction passes the user id.
        clsasset_transactions.Insert(assetTransaction.TransType, _
                                     assetTransaction.AssetId, _
                                     assetTransaction.LocationId, _
                                     Nothing, _
                                     1, _
                                     assetTransaction.DepartmentId, _
                                     Nothing, _
                                     Nothing, _
                                     entryDated, _
                                     assetTransaction.TransDate, _
                                     assetTransaction.DateAcquired, _
                                     assetTransaction.MaintDate, _
                                     assetTransaction.MaintComplete, _
                                     assetTransaction.ConditionId, _
                                     assetTransaction.Cost, _
                                     Nothing, _
                                     Nothing, _
                                     Nothing, _
                                     assetTransaction.SerialNumber, _
                                     assetTransaction.RecordStatus, _
                                     assetTransaction.RecordSource, _
                                     assetTransaction.CompanyId)
    End Sub

    ''' <summary>
    ''' Puts the entered quantity back into stock: it raises qty_available on the item row,
    ''' recomputes qty_in_house as qty_available minus qty_checked_out, raises the quantity on the
    ''' first inventory row for the item, adds a grid row and inserts an add transaction. Any
    ''' failure, including a non-numeric gKeyBoardResult, is shown as a message; steps already
    ''' completed are not undone here.
    ''' </summary>
    Private Sub ImportCheckInInventoryTransaction()

        Try
            Dim entryDate = Date.Now
            ' Example: qty_available 10, qty_checked_out 3 and 4 entered, so qty_available becomes
            ' 14 and qty_in_house 11.
            Dim iQty As Integer = Integer.Parse(gKeyBoardResult)

            ' The cached entity is changed too, so the new values are what the parameters below
            ' send.
            m_inventoryItemEntity.QtyAvailable += iQty

            Dim paramItem As New List(Of SqlClient.SqlParameter)
            paramItem.Add(New SqlClient.SqlParameter("@date_updated", entryDate))
            paramItem.Add(New SqlClient.SqlParameter("@qty_available", m_inventoryItemEntity.QtyAvailable))
            paramItem.Add(New SqlClient.SqlParameter("@qty_in_house", m_inventoryItemEntity.QtyAvailable - m_inventoryItemEntity.QtyCheckedOut))
            clsinventoryitem.Update(m_inventoryItemEntity.ItemId, paramItem.ToArray())

            ' Needs m_inventoryItemEntity; when no inventory row exists
            ' GetInventoryInventoryEntity returns Nothing, and the member access throws into the
            ' Catch after the item row was already updated.
            m_inventoryInventoryEntity = GetInventoryInventoryEntity()
            clsinventoryinventory.Update(m_inventoryInventoryEntity.InventoryId, New SqlClient.SqlParameter("@quantity", m_inventoryInventoryEntity.Quantity + iQty))

            ' The grid row is added after the stock updates and before the transaction insert.
            LoadCheckInItemsOnGrid(entryDate)

            Dim inventoryTrans As New InventoryTransactionEntity

            inventoryTrans.TransType = gAdd
            inventoryTrans.ItemId = m_inventoryItemEntity.ItemId
            inventoryTrans.LocationId = m_inventoryInventoryEntity.LocationId
            inventoryTrans.UserId = gInventoryUserID
            inventoryTrans.LineItemId = 0
            inventoryTrans.InventoryId = m_inventoryInventoryEntity.InventoryId
            inventoryTrans.ActionType = 0
            inventoryTrans.EntryDate = entryDate
            inventoryTrans.TransDate = entryDate
            inventoryTrans.DateAcquired = entryDate
            inventoryTrans.AdjustType = ""
            inventoryTrans.Quantity = iQty
            inventoryTrans.CurrentQty = 0
            ' The whole entered quantity is recorded as remaining on this add transaction.
            inventoryTrans.RemainingQty = iQty
            inventoryTrans.Cost = 0
            inventoryTrans.OtherId = 0
            inventoryTrans.CustomerId = 0
            inventoryTrans.SupplierId = m_inventoryItemEntity.SupplierId
            inventoryTrans.SerialNumber = ""
            inventoryTrans.DateCode = ""
            inventoryTrans.Po = ""
            inventoryTrans.Lot = ""
            inventoryTrans.Pallet = ""
            inventoryTrans.PoId = 0
            inventoryTrans.InvoiceId = 0
            inventoryTrans.PrintLabelNo = 0
            inventoryTrans.AdjustTransCode = ""
            inventoryTrans.RecordStatus = 1
            inventoryTrans.RecordSource = gDeviceName
            inventoryTrans.CompanyId = m_inventoryItemEntity.CompanyId
            inventoryTrans.IsReceiveOrShip = "F"
            inventoryTrans.OtherTransactionId = 0

            clsinventoryinventory_transactions.Insert(inventoryTrans.ItemId, _
                                                      inventoryTrans.LocationId, _
                                                      inventoryTrans.UserId, _
                                                      inventoryTrans.LineItemId, _
                                                      inventoryTrans.InventoryId, _
                                                      inventoryTrans.TransType, _
                                                      inventoryTrans.ActionType, _
                                                      inventoryTrans.EntryDate, _
                                                      inventoryTrans.TransDate, _
                                                      inventoryTrans.DateAcquired, _
                                                      "", _
                                                      inventoryTrans.Quantity, _
                                                      inventoryTrans.CurrentQty, _
                                                      inventoryTrans.RemainingQty, _
                                                      inventoryTrans.Cost, _
                                                      inventoryTrans.OtherId, _
                                                      inventoryTrans.CustomerId, _
                                                      inventoryTrans.SupplierId, _
                                                      inventoryTrans.SerialNumber, _
                                                      inventoryTrans.DateCode, _
                                                      inventoryTrans.Po, _
                                                      inventoryTrans.Lot, _
                                                      inventoryTrans.Pallet, _
                                                      inventoryTrans.PoId, _
                                                      inventoryTrans.InvoiceId, _
                                                      inventoryTrans.AdjustReasonId, _
                                                      inventoryTrans.PrintLabelNo, _
                                                      inventoryTrans.AdjustTransCode, _
                                                      inventoryTrans.RecordStatus, _
                                                      inventoryTrans.RecordSource, _
                                                      inventoryTrans.CompanyId, _
                                                      inventoryTrans.IsReceiveOrShip, _
                                                      "", _
                                                      inventoryTrans.OtherTransactionId)

        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Takes the entered quantity out of stock, in the same order as the check-in version with
    ''' every quantity subtracted. It inserts a remove transaction for the inventory customer with a
    ''' negative RemainingQty and a due date checkout_duration days ahead. Failures are shown as a
    ''' message, and steps already completed stay written.
    ''' </summary>
    Private Sub ImportCheckOutInventoryTransaction()

        Try
            Dim entryDate = Date.Now
            ' Example: qty_available 10, qty_checked_out 3 and 4 taken, so qty_available becomes 6
            ' and qty_in_house 3.
            Dim iQty As Integer = Integer.Parse(gKeyBoardResult)

            m_inventoryItemEntity.QtyAvailable -= iQty

            Dim paramItem As New List(Of SqlClient.SqlParameter)
            paramItem.Add(New SqlClient.SqlParameter("@date_updated", entryDate))
            paramItem.Add(New SqlClient.SqlParameter("@qty_available", m_inventoryItemEntity.QtyAvailable))
            paramItem.Add(New SqlClient.SqlParameter("@qty_in_house", m_inventoryItemEntity.QtyAvailable - m_inventoryItemEntity.QtyCheckedOut))
            clsinventoryitem.Update(m_inventoryItemEntity.ItemId, paramItem.ToArray())

            m_inventoryInventoryEntity = GetInventoryInventoryEntity()
            ' The inventory row's quantity drops by the same amount as qty_available.
            clsinventoryinventory.Update(m_inventoryInventoryEntity.InventoryId, New SqlClient.SqlParameter("@quantity", m_inventoryInventoryEntity.Quantity - iQty))

            LoadCheckOutItemsOnGrid(entryDate)

            Dim inventoryTrans As New InventoryTransactionEntity

            inventoryTrans.TransType = gRemove
            inventoryTrans.ItemId = m_inventoryItemEntity.ItemId
            inventoryTrans.LocationId = m_inventoryInventoryEntity.LocationId
            inventoryTrans.UserId = gInventoryUserID
            inventoryTrans.LineItemId = 0
            inventoryTrans.InventoryId = m_inventoryInventoryEntity.InventoryId
            inventoryTrans.ActionType = 0
            inventoryTrans.EntryDate = entryDate
            inventoryTrans.TransDate = entryDate
            ' Example: checkout_duration 7 gives a due date seven days after the entry time.
            inventoryTrans.DateAcquired = entryDate.AddDays(m_inventoryItemEntity.CheckoutDuration)
            inventoryTrans.AdjustType = ""
            inventoryTrans.Quantity = iQty
            inventoryTrans.CurrentQty = 0
            inventoryTrans.RemainingQty = -iQty
            inventoryTrans.Cost = 0
            inventoryTrans.OtherId = 0
            ' Needs m_inventoryCustomerEntity; a Nothing entity throws into the Catch after the
            ' stock rows were already updated.
            inventoryTrans.CustomerId = m_inventoryCustomerEntity.CustomerId
            inventoryTrans.SupplierId = m_inventoryItemEntity.SupplierId
            inventoryTrans.SerialNumber = ""
            inventoryTrans.DateCode = ""
            inventoryTrans.Po = ""
            inventoryTrans.Lot = ""
            inventoryTrans.Pallet = ""
            inventoryTrans.PoId = 0
            inventoryTrans.InvoiceId = 0
            inventoryTrans.PrintLabelNo = 0
            inventoryTrans.AdjustTransCode = ""
            inventoryTrans.RecordStatus = 2
            inventoryTrans.RecordSource = gDeviceName
            inventoryTrans.CompanyId = m_inventoryItemEntity.CompanyId
            inventoryTrans.IsReceiveOrShip = "F"
            inventoryTrans.OtherTransactionId = 0

            clsinventoryinventory_transactions.Insert(inventoryTrans.ItemId, _
                                                      inventoryTrans.LocationId, _
                                                      inventoryTrans.UserId, _
                                                      inventoryTrans.LineItemId, _
                                                      inventoryTrans.InventoryId, _
                                                      inventoryTrans.TransType, _
                                                      inventoryTrans.ActionType, _
                                                      inventoryTrans.EntryDate, _
                                                      inventoryTrans.TransDate, _
                                                      inventoryTrans.DateAcquired, _
                                                      "", _
                                                      inventoryTrans.Quantity, _
                                                      inventoryTrans.CurrentQty, _
                                                      inventoryTrans.RemainingQty, _
                                                      inventoryTrans.Cost, _
                                                      inventoryTrans.OtherId, _
                                                      inventoryTrans.CustomerId, _
                                                      inventoryTrans.SupplierId, _
                                                      inventoryTrans.SerialNumber, _
                                                      inventoryTrans.DateCode, _
                                                      inventoryTrans.Po, _
                                                      inventoryTrans.Lot, _
                                                      inventoryTrans.Pallet, _
                                                      inventoryTrans.PoId, _
                                                      inventoryTrans.InvoiceId, _
                                                      inventoryTrans.AdjustReasonId, _
                                                      inventoryTrans.PrintLabelNo, _
                                                      inventoryTrans.AdjustTransCode, _
                                                      inventoryTrans.RecordStatus, _
                                                      inventoryTrans.RecordSource, _
                                                      inventoryTrans.CompanyId, _
                                                      inventoryTrans.IsReceiveOrShip, _
                                                      "", _
                                                      inventoryTrans.OtherTransactionId)
        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the asset as not checked out, writes a check-in row, then calls
    ''' ChangeAssetTransactionStatus with gCheckOut, in that order.
    ''' </summary>
    Private Sub ImportCheckInAssetTransaction()
        Try
            Dim entryDate As Date = Date.Now
            ' Adding the grid row also records the tag in m_strAssetTags, so a later scan of this
            ' asset in the session is skipped; it happens before any database write.
            LoadCheckInItemsOnGrid(entryDate)

            clsasset.Update(m_assetEntity.AssetId, _
                           New SqlClient.SqlParameter() _
                           { _
                            New SqlClient.SqlParameter("@date_updated", entryDate), _
                            New SqlClient.SqlParameter("@is_checked_out", "F") _
                           })

            Dim assetTransaction As New AssetTransactionsEntity
            assetTransaction.TransType = gCheckIn
            assetTransaction.AssetId = m_assetEntity.AssetId
            assetTransaction.LocationId = m_assetEntity.LocationId
            assetTransaction.OtherLocationId = 0
            assetTransaction.DepartmentId = m_assetEntity.DepartmentId
            assetTransaction.EntryDate = entryDate
            assetTransaction.TransDate = entryDate
            assetTransaction.MaintDate = entryDate
            assetTransaction.DateAcquired = entryDate
            assetTransaction.MaintComplete = "F"
            assetTransaction.ConditionId = m_assetEntity.ConditionId
            assetTransaction.Cost = m_assetEntity.PurchaseCost
            assetTransaction.SerialNumber = m_assetEntity.SerialNumber
            assetTransaction.RecordStatus = 1
            assetTransaction.RecordSource = gDeviceName
            assetTransaction.CompanyId = m_assetEntity.CompanyId

            ' Unlike the check-out insert, this one passes Nothing in the customer and employee
            ' positions and 0 where the check-out passes ConditionId, so the row names no holder.
            clsasset_transactions.Insert(assetTransaction.TransType, _
                                         assetTransaction.AssetId, _
                                         assetTransaction.LocationId, _
                                         Nothing, _
                                         1, _
                                         assetTransaction.DepartmentId, _
                                         Nothing, _
                                         Nothing, _
                                         entryDate, _
                                         assetTransaction.TransDate, _
                                         Nothing, _
                                         Nothing, _
                                         Nothing, _
                                         0, _
                                         Nothing, _
                                         Nothing, _
                                         Nothing, _
                                         Nothing, _
                                         assetTransaction.SerialNumber, _
                                         assetTransaction.RecordStatus, _
                                         assetTransaction.RecordSource, _
                                         assetTransaction.CompanyId)

            clsasset_transactions.ChangeAssetTransactionStatus(m_assetEntity.AssetId, gCheckOut)
        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the grid row, flags the asset as checked out, and inserts a check-out row due one day
    ''' after now that names either the employee or the asset customer depending on m_blnEmployee.
    ''' LoadCheckOutItemsOnGrid runs outside the Try, so its exceptions reach the caller instead of
    ''' a message box here.
    ''' </summary>
    Private Sub ImportCheckOutAssetTransaction()
        Dim entryDate As Date = Date.Now
        LoadCheckOutItemsOnGrid(entryDate)


        Try
            If Not m_assetEntity Is Nothing Then
                clsasset.Update(m_assetEntity.AssetId, _
                           New SqlClient.SqlParameter() _
                           { _
                            New SqlClient.SqlParameter("@date_updated", entryDate), _
                            New SqlClient.SqlParameter("@is_checked_out", "T") _
                           })

                Dim assetTransaction As New AssetTransactionsEntity
                assetTransaction.TransType = gCheckOut
                assetTransaction.AssetId = m_assetEntity.AssetId
                assetTransaction.LocationId = m_assetEntity.LocationId
                assetTransaction.OtherLocationId = 0
                assetTransaction.DepartmentId = m_assetEntity.DepartmentId
                assetTransaction.EntryDate = entryDate
                assetTransaction.TransDate = entryDate
                assetTransaction.MaintDate = entryDate
                assetTransaction.DateAcquired = entryDate.AddDays(1)
                assetTransaction.MaintComplete = "F"
                assetTransaction.ConditionId = 0
                assetTransaction.Cost = m_assetEntity.PurchaseCost
                assetTransaction.SerialNumber = m_assetEntity.SerialNumber
                assetTransaction.RecordStatus = 1
                assetTransaction.RecordSource = gDeviceName
                assetTransaction.CompanyId = m_assetEntity.CompanyId
                assetTransaction.UserId = gUserLogonID

                ' The id that does not apply is sent as 0 rather than Nothing.
                Dim customerId As Integer? = 0
                Dim employeeId As Integer? = 0
                If m_blnEmployee Then
                    employeeId = m_employeeEntity.EmployeeId
                Else
                    customerId = m_customerEntity.CustomerId

                End If
                clsasset_transactions.Insert(assetTransaction.TransType, _
                             assetTransaction.AssetId, _
                             assetTransaction.LocationId, _
                             Nothing, _
                             assetTransaction.UserId, _
                             assetTransaction.DepartmentId, _
                             Nothing, _
                             Nothing, _
                             entryDate, _
                             assetTransaction.TransDate, _
                             assetTransaction.DateAcquired, _
                             Nothing, _
                             Nothing, _
                             assetTransaction.ConditionId, _
                             assetTransaction.Cost, _
                             customerId, _
                             employeeId, _
                             Nothing, _
                             assetTransaction.SerialNumber, _
                             assetTransaction.RecordStatus, _
                             assetTransaction.RecordSource, _
                             assetTransaction.CompanyId)
            End If

        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an AssetEntity from the first row with the tag, with no disposed or status filter,
    ''' unlike the lookups in DoPreCheckIn and GetScannedType. A DBNull serial number becomes an
    ''' empty string, and the other columns are copied without a DBNull check. Returns Nothing when
    ''' no row matches, which PreImportTransaction reports as an invalid tag.
    ''' </summary>
    Private Function GetAssetEntity(ByVal strAssetTag As String) As AssetEntity
        Dim dt As New DataTable

        Dim paramAssetTag As SqlClient.SqlParameter = New SqlClient.SqlParameter("@asset_tag", strAssetTag)
        dt = clsasset.GetDataTable(paramAssetTag)

        If dt.Rows.Count > 0 Then


            Dim entity As New AssetEntity()
            entity.AssetId = dt.Rows(0).Item("asset_id")
            entity.AssetTag = strAssetTag
            entity.CompanyId = dt.Rows(0).Item("company_id")
            entity.LocationId = dt.Rows(0).Item("location_id")
            entity.DepartmentId = dt.Rows(0).Item("department_id")
            entity.ConditionId = dt.Rows(0).Item("condition_id")
            If dt.Rows(0).Item("serial_number") Is DBNull.Value Then
                entity.SerialNumber = ""
            Else
                entity.SerialNumber = CType(dt.Rows(0).Item("serial_number"), String)
            End If

            entity.RecordStatus = dt.Rows(0).Item("record_status")
            entity.ItemId = dt.Rows(0).Item("item_id")
            Return entity
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up the inventory row for the item id in m_inventoryItemEntity, so that entity has to
    ''' be set first. When several rows exist only the first is used, and Nothing is returned when
    ''' there are none.
    ''' </summary>
    Private Function GetInventoryInventoryEntity() As InventoryInventoryEntity
        Dim dt As New DataTable

        Dim paramItemId As New SqlClient.SqlParameter("@item_id", m_inventoryItemEntity.ItemId)
        dt = clsinventoryinventory.GetDataTable(paramItemId)

        If dt.Rows.Count > 0 Then

            Dim inventoryInventoryEntity As New InventoryInventoryEntity
            inventoryInventoryEntity.ItemId = m_inventoryItemEntity.ItemId
            inventoryInventoryEntity.InventoryId = dt.Rows(0).Item("inventory_id")
            inventoryInventoryEntity.Quantity = dt.Rows(0).Item("quantity")
            inventoryInventoryEntity.LocationId = dt.Rows(0).Item("location_id")
            Return inventoryInventoryEntity
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Copies the first row into m_inventoryItemEntity and returns that field. On an empty table
    ''' the field keeps its earlier value, possibly Nothing, and that value is returned.
    ''' </summary>
    Private Function GetInventoryItemEntity(ByVal dtItem As DataTable) As InventoryItemEntity


        If dtItem.Rows.Count > 0 Then


            m_inventoryItemEntity = New InventoryItemEntity

            m_inventoryItemEntity.ItemId = CType(dtItem.Rows(0).Item("item_id"), Integer)
            m_inventoryItemEntity.QtyAvailable = dtItem.Rows(0).Item("qty_available")
            m_inventoryItemEntity.QtyInHouse = dtItem.Rows(0).Item("qty_in_house")
            m_inventoryItemEntity.ItemNumber = dtItem.Rows(0).Item("item_number")
            ' Concatenating "" turns a DBNull description into an empty string.
            m_inventoryItemEntity.Description = dtItem.Rows(0).Item("description") & ""
            m_inventoryItemEntity.CompanyId = dtItem.Rows(0).Item("company_id")
            m_inventoryItemEntity.RecordStatus = dtItem.Rows(0).Item("record_status")
            m_inventoryItemEntity.SupplierId = dtItem.Rows(0).Item("supplier_id")
            m_inventoryItemEntity.QtyCheckedOut = dtItem.Rows(0).Item("qty_checked_out")
            m_inventoryItemEntity.CheckoutDuration = dtItem.Rows(0).Item("checkout_duration")

        End If
        Return m_inventoryItemEntity
    End Function
    ''' <summary>
    ''' Copies the first employee row into m_employeeEntity and marks the person as an employee; an
    ''' empty table changes nothing.
    ''' </summary>
    Private Sub GetEmployeeEntity(ByVal dtEmployee As DataTable)

        If dtEmployee.Rows.Count > 0 Then
            m_employeeEntity = New EmployeeEntity
            m_employeeEntity.EmployeeId = dtEmployee.Rows(0).Item("employee_id")
            m_employeeEntity.EmployeeNumber = dtEmployee.Rows(0).Item("employee_number")
            m_employeeEntity.FirstName = dtEmployee.Rows(0).Item("first_name")
            m_employeeEntity.LastName = dtEmployee.Rows(0).Item("last_name")
            m_employeeEntity.DepartmentId = dtEmployee.Rows(0).Item("department_id")
            m_blnEmployee = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the first asset-database customer row into m_customerEntity and marks the person as a
    ''' customer; an empty table changes nothing.
    ''' </summary>
    Private Sub GetCustomerEntity(ByVal dtCustomer As DataTable)
        If dtCustomer.Rows.Count > 0 Then

            m_customerEntity = New CustomerEntity
            m_customerEntity.CustomerId = dtCustomer.Rows(0).Item("customer_id")
            m_customerEntity.CustomerNumber = dtCustomer.Rows(0).Item("customer_number")
            m_customerEntity.Name = dtCustomer.Rows(0).Item("name")
            m_blnEmployee = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the first inventory-database customer row into m_inventoryCustomerEntity and also
    ''' sets m_blnEmployee False; an empty table changes nothing.
    ''' </summary>
    Private Sub GetInventoryCustomerEntity(ByVal dtCustomer As DataTable)
        If dtCustomer.Rows.Count > 0 Then

            m_inventoryCustomerEntity = New InventoryCustomerEntity
            m_inventoryCustomerEntity.CustomerId = dtCustomer.Rows(0).Item("customer_id")
            m_inventoryCustomerEntity.CustomerNumber = dtCustomer.Rows(0).Item("customer_number")
            m_inventoryCustomerEntity.Name = dtCustomer.Rows(0).Item("name")
            m_blnEmployee = False
        End If

    End Sub

    ''' <summary>
    ''' Moving SelectedIndex back to 0 raises SelectedIndexChanged when the index actually changes;
    ''' for index 0 the handler only enables the scanners again.
    ''' </summary>
    Private Sub ShowExtendTime(ByVal isShowed As Boolean)
        Me.cboExtendTime.SelectedIndex = 0
        Me.lblExtendTime.Enabled = isShowed
        Me.cboExtendTime.Enabled = isShowed
        Me.cboExtendTime.Focus()
    End Sub
    ''' <summary>
    ''' Inserts one row at the top of the grid for the current item: row number, entry time, an
    ''' empty due-date cell, quantity, tag or item number, description and an empty person cell. The
    ''' quantity is gKeyBoardResult for inventory and 1 for assets. An asset tag already listed is
    ''' not added again, while inventory items get a row for every entry. Nothing is added when the
    ''' description lookup returns no row.
    ''' </summary>
    Private Sub LoadCheckInItemsOnGrid(ByVal entrydate As Date)
        Me.gridDetails.ClearSelection()
        Dim iRowCount As Integer = gridDetails.RowCount
        Dim strDate As String = entrydate.ToString
        Dim strItemDes As String = ""
        Dim intItemId As Integer = 0
        Dim iQty As Integer = 0
        Dim strAssetTag As String = ""

        ' Numbers count up from the current row count even though rows are inserted at index 0, so
        ' with 3 rows shown the new top row is numbered 4.
        iRowCount = iRowCount + 1
        ' IsInventory also points gConnectionString at the database that the description query
        ' below needs.
        If IsInventory() Then
            intItemId = m_inventoryItemEntity.ItemId
            strAssetTag = m_inventoryItemEntity.ItemNumber
            Dim paramItemId As New SqlClient.SqlParameter("@item_id", intItemId)
            m_dtItemDesc = clsinventoryitem.GetDataTable(paramItemId)
            iQty = Integer.Parse(gKeyBoardResult)
        Else
            intItemId = m_assetEntity.ItemId
            strAssetTag = m_assetEntity.AssetTag
            Dim paramItemId As New SqlClient.SqlParameter("@item_id", intItemId)
            m_dtItemDesc = clsitem.GetDataTable(paramItemId)
            iQty = 1
        End If
        If m_dtItemDesc.Rows.Count > 0 Then

            strItemDes = m_dtItemDesc.Rows(0).Item("description") & ""
            ' Adding the tag here is what later makes PreImportTransaction skip this asset.
            If Not m_strAssetTags.Contains(strAssetTag) Then
                m_strAssetTags.Add(strAssetTag)
                Dim arrGridData As String() = {iRowCount, strDate, "", iQty, strAssetTag, strItemDes, ""}

                gridDetails.Rows.Insert(0, arrGridData)
            Else
                If IsInventory() Then
                    Dim arrGridData As String() = {iRowCount, strDate, "", iQty, strAssetTag, strItemDes, ""}
                    gridDetails.Rows.Insert(0, arrGridData)
                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Works like LoadCheckInItemsOnGrid but fills the person column with m_strEmployeeName and
    ''' first clears the grid when the View Report list is showing. The row count is read before
    ''' that clear, so after a five-row report the first check-out row is numbered 6.
    ''' </summary>
    Private Sub LoadCheckOutItemsOnGrid(ByVal entrydate As Date)
        Me.gridDetails.ClearSelection()
        Dim iRowCount As Integer = gridDetails.RowCount
        Dim strDate As String = entrydate.ToString
        Dim strItemDes As String = ""
        Dim intItemId As Integer = 0
        Dim iQty As Integer = 0
        Dim strAssetTag As String = ""
        If gIsViewReportClicked Then
            gridDetails.Rows.Clear()
        End If
        iRowCount = iRowCount + 1
        If IsInventory() Then
            intItemId = m_inventoryItemEntity.ItemId
            strAssetTag = m_inventoryItemEntity.ItemNumber
            Dim paramItemId As New SqlClient.SqlParameter("@item_id", intItemId)
            m_dtItemDesc = clsinventoryitem.GetDataTable(paramItemId)
            iQty = Integer.Parse(gKeyBoardResult)
        Else
            intItemId = m_assetEntity.ItemId
            strAssetTag = m_assetEntity.AssetTag
            Dim paramItemId As New SqlClient.SqlParameter("@item_id", intItemId)
            m_dtItemDesc = clsitem.GetDataTable(paramItemId)
            iQty = 1
        End If


        If m_dtItemDesc.Rows.Count > 0 Then

            strItemDes = m_dtItemDesc.Rows(0).Item("description") & ""
            If Not m_strAssetTags.Contains(strAssetTag) Then
                m_strAssetTags.Add(strAssetTag)

                Dim arrGridData As String() = {iRowCount, strDate, "", iQty, strAssetTag, strItemDes, m_strEmployeeName}

                gridDetails.Rows.Insert(0, arrGridData)
            Else
                If IsInventory() Then
                    Dim arrGridData As String() = {iRowCount, strDate, "", iQty, strAssetTag, strItemDes, m_strEmployeeName}
                    gridDetails.Rows.Insert(0, arrGridData)

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Shows or hides the person entry, customer column, extend-time controls and View Report
    ''' button, which only check-out mode uses.
    ''' </summary>
    Private Sub ShowCheckOutControl(ByVal isShowed As Boolean)
        Me.txtEmployee.Visible = isShowed
        Me.lblEmployee.Visible = isShowed
        Me.lblEmployeeName.Visible = isShowed
        Me.columnCustomer.Visible = isShowed

        Me.lblExtendTime.Visible = isShowed
        Me.cboExtendTime.Visible = isShowed
        Me.btnViewReport.Visible = isShowed

    End Sub

    ''' <summary>
    ''' Manual entry: the typed value has to parse as an Integer, so only numeric codes can be keyed
    ''' in, and it is then handled exactly like a scan. An empty entry does nothing.
    ''' </summary>
    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboard.Click
        gConnectionString = gConnectionStringPelmeviaAsset
        gKeyBoardResult = ""

        Dim kbf As New frmNumericKeyBoard

        kbf.txtData.Text = ""
        kbf.ShowDialog()

        If String.IsNullOrEmpty(gKeyBoardResult) Then

        Else
            Try
                Integer.Parse(gKeyBoardResult.Trim)

            Catch ex As Exception
                ShowMsgBox("Incorrect number format")

                Exit Sub
            End Try

            DoScannerEvent(gKeyBoardResult.Trim)
        End If


    End Sub

    ''' <summary>
    ''' Entering the person field begins a new entry: in either mode it clears both text boxes and
    ''' disables View Report, and in check-out mode it also clears the name, grid, tag list and
    ''' extend controls.
    ''' </summary>
    Private Sub txtEmployee_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmployee.Enter
        txtAssetTag.Text = ""
        Me.txtEmployee.Text = ""
        btnViewReport.Enabled = False

        gConnectionString = gConnectionStringPelmeviaAsset

        If gActivatedForm <> FormStatus.CheckIn Then
            Me.lblEmployeeName.Text = ""
            m_strAssetTags = New StringCollection
            gridDetails.Rows.Clear()
            Me.txtEmployee.BackColor = Color.White
            ShowExtendTime(False)
            m_blnEmployeeFocused = True
            m_blnEmployeeScanned = True
        End If

        EnableScanner()

    End Sub

    ''' <summary>
    ''' In check-out mode focus is sent back to txtEmployee until a person has been entered.
    ''' </summary>
    Private Sub txtAssetTag_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAssetTag.Enter
        gConnectionString = gConnectionStringPelmeviaAsset
        If gActivatedForm <> FormStatus.CheckIn Then
            If txtEmployee.Text.Trim.Length = 0 Then
                txtEmployee.Focus()
            Else
                m_blnEmployeeFocused = False
            End If
        End If

        m_blnEmployeeScanned = False
        ShowExtendTime(False)
        EnableScanner()
    End Sub

    ''' <summary>
    ''' Opens and claims each scanner only when it is not already claimed, waiting up to 1000 ms for
    ''' the claim, then enables data events with AutoDisable on, so each scanner delivers one label
    ''' and then stays off until enabled again. ClearInput drops anything already queued.
    ''' DoScannerEvent calls this again after every scan for that reason.
    ''' </summary>
    Private Sub EnableScanner()
        If m_USBScanner.Claimed = False Then
            m_USBScanner.Open("USBScanner")
            m_USBScanner.ClaimDevice(1000)
        End If
        If m_HandScanner.Claimed = False Then
            m_HandScanner.Open("HandScanner")
            m_HandScanner.ClaimDevice(1000)
        End If

        m_USBScanner.DeviceEnabled = True
        m_USBScanner.DataEventEnabled = True
        m_USBScanner.AutoDisable = True
        m_USBScanner.DecodeData = True

        m_HandScanner.DeviceEnabled = True
        m_HandScanner.DataEventEnabled = True
        m_HandScanner.AutoDisable = True
        m_HandScanner.DecodeData = True

        Me.m_USBScanner.ClearInput()
        Me.m_HandScanner.ClearInput()
    End Sub

    ''' <summary>
    ''' Keeps the claims but stops input, so scans are not processed while dialogs or menus are
    ''' open.
    ''' </summary>
    Private Sub DisableScanner()
        m_USBScanner.ClearInput()
        m_USBScanner.DeviceEnabled = False
        m_USBScanner.DataEventEnabled = False
        m_HandScanner.ClearInput()
        m_HandScanner.DataEventEnabled = False
        m_HandScanner.DeviceEnabled = False
    End Sub

    ''' <summary>
    ''' Releases the claims and closes both devices; EnableScanner reopens a device whenever Claimed
    ''' is False.
    ''' </summary>
    Private Sub CloseScanner()
        m_USBScanner.DeviceEnabled = False
        m_USBScanner.ReleaseDevice()
        m_USBScanner.Close()
        m_HandScanner.DeviceEnabled = False
        m_HandScanner.ReleaseDevice()
        m_HandScanner.Close()
    End Sub

    ''' <summary>
    ''' Reads m_blnItemInventory and, as a side effect, points gConnectionString at the matching
    ''' database; several callers depend on that switch before they query.
    ''' </summary>
    Private Function IsInventory() As Boolean
        If m_blnItemInventory Then
            gConnectionString = gConnectionStringPelmeviaInventory
            Return True
        End If
        gConnectionString = gConnectionStringPelmeviaAsset
        Return False
    End Function


    ''' <summary>
    ''' Fills the grid with the assets still held by the current employee or asset customer. For
    ''' each asset in the items-out list that IsItemCheckedIn says this person still holds, it reads
    ''' the detail rows, keeping the values of the last one, inserts a grid row at the top, and
    ''' paints it pink when the due time is 720 minutes or more in the past. lblMsg then reports no
    ''' items, overdue items, or nothing.
    ''' </summary>
    Private Sub GetCheckedOutItem(ByVal strEmployeeNumber As String)
        Dim i As Integer = Me.gridDetails.RowCount
        gConnectionString = gConnectionStringPelmeviaAsset
        Dim itemCount As Integer = 0
        Dim strAssetTag As String
        Dim strDescription As String
        Dim entryDate As Date
        Dim strStatus As String = ""
        Dim strAcquiredDate As String
        Dim strTransDate As String
        ' Each asset counts as quantity 1 in the grid.
        itemCount = 1
        Dim params(1) As SqlClient.SqlParameter
        Dim assetID As Integer
        Dim dtItemsOut As DataTable
        Dim dtTransact As DataTable
        Dim minutesPastAcquired As Integer
        Dim intPersonId As Integer
        If m_blnEmployee Then
            m_strEmployeeName = "To employee: " & m_employeeEntity.FirstName & " " & m_employeeEntity.LastName
            intPersonId = m_employeeEntity.EmployeeId
        Else
            m_strEmployeeName = "To customer: " & m_customerEntity.Name
            intPersonId = m_customerEntity.CustomerId
        End If
        dtItemsOut = clsasset_transactions.GetItemsOutListForCustomer(intPersonId, gCheckOut)

        Dim isHasOverDue As Boolean = False
        If dtItemsOut.Rows.Count > 0 Then
            Dim iRow As Object
            Dim row As Object

            For Each iRow In dtItemsOut.Rows

                assetID = iRow("asset_id")
                If Not IsItemCheckedIn(assetID, intPersonId) Then
                    dtTransact = clsasset_transactions.GetRecordDetail(intPersonId, m_blnEmployee, gCheckOut, assetID)
                    For Each row In dtTransact.Rows
                        entryDate = row("entry_date")
                        strAssetTag = row("asset_tag")
                        If row("description") Is DBNull.Value Then
                            strDescription = ""
                        Else
                            strDescription = row("description")
                        End If
                        If row("date_acquired") Is DBNull.Value Then
                            ' A missing due date or transaction date falls back to entry_date.
                            strAcquiredDate = row("entry_date")
                        Else
                            strAcquiredDate = row("date_acquired")
                        End If
                        If row("trans_date") Is DBNull.Value Then
                            strTransDate = row("entry_date")
                        Else
                            strTransDate = row("trans_date")
                        End If

                    Next
                    i = i + 1
                    Dim arrGridData As String() = {i, entryDate, strAcquiredDate, itemCount, strAssetTag, strDescription, m_strEmployeeName}
                    gridDetails.Rows.Insert(0, arrGridData)
                    ' Example: due at 08:00 and now 20:30 gives 750 minutes, at least 720, so the
                    ' row turns pink; at 19:59 it is 719 and stays plain.
                    minutesPastAcquired = CType(DateDiff(DateInterval.Minute, CType(strAcquiredDate, Date), DateTime.Now), Integer)
                    If minutesPastAcquired >= 720 Then
                        gridDetails.Rows(0).DefaultCellStyle.BackColor = Color.Pink
                        isHasOverDue = True
                    End If
                End If

            Next

            lblMsg.ForeColor = Color.Black
            ' The count covers the whole grid, including rows that were there before this call.
            If gridDetails.RowCount = 0 Then
                lblMsg.Text = "No item checked out."
            ElseIf isHasOverDue Then
                lblMsg.Text = "Overdue items."
                lblMsg.ForeColor = Color.Red
            Else
                lblMsg.Text = ""
            End If

        Else
            lblMsg.Text = "No item checked out."
        End If
        ' Lets the grid and label repaint before the caller continues.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' For an employee, moves the due time of every overdue check-out still held by them to now
    ''' plus extendHour hours and stamps trans_date with now; an item is overdue when its due time
    ''' is earlier than now. Customers get no change. Example: extendHour 24 at 10:00 sets the due
    ''' time to 10:00 the next day.
    ''' </summary>
    Private Sub ExtendTimeForOutstandingItem(ByVal strEmployeeNumber As String, ByVal extendHour As Integer)
        Dim iRowCount As Integer = Me.gridDetails.RowCount
        gConnectionString = gConnectionStringPelmeviaAsset
        Dim strAssetTag As String = ""
        Dim iCount As Integer = 0
        Dim strDescription As String = ""
        Dim dtTransact As DataTable
        Dim dateAcquired As Date
        Dim transactionId As Integer
        Dim assetID As Integer
        Dim entryDate As DateTime
        Dim params(1) As SqlClient.SqlParameter

        If m_blnEmployee Then
            iCount = 1
            dtTransact = clsasset_transactions.GetItemsOutList(m_employeeEntity.EmployeeId, gCheckOut)
            Dim iRow As Object
            For Each iRow In dtTransact.Rows
                assetID = iRow("asset_id")
                entryDate = iRow("trans_date")
                ' A missing date_acquired falls back to trans_date.
                dateAcquired = If(iRow("date_acquired") Is DBNull.Value, entryDate, iRow("date_acquired"))
                ' Date.Compare returns 1 only when now is later than the due time.
                If Not IsItemCheckedIn(assetID, m_employeeEntity.EmployeeId) AndAlso Date.Compare(Date.Now, dateAcquired) = 1 Then
                    transactionId = iRow("transaction_id")
                    params = New SqlClient.SqlParameter(1) {}
                    params(0) = New SqlClient.SqlParameter("@date_acquired", Date.Now.AddHours(extendHour))
                    params(1) = New SqlClient.SqlParameter("@trans_date", Date.Now)
                    clsasset_transactions.Update(transactionId, params)
                End If
            Next
        Else


        End If


    End Sub

    ''' <summary>
    ''' Returns True as soon as one check-out row for the employee, with record_status 1, is for an
    ''' asset IsItemCheckedIn still sees with this employee and whose due time has passed. It always
    ''' returns False for customers, since that branch queries nothing.
    ''' </summary>
    Private Function HasOutStandingItem(ByVal strEmployeeNumber As String) As Boolean
        Dim iRowCount As Integer = Me.gridDetails.RowCount
        gConnectionString = gConnectionStringPelmeviaAsset
        Dim strAssetTag As String = ""
        Dim iCount As Integer = 0
        Dim strDescription As String = ""
        Dim dtTransact As DataTable
        Dim params() As SqlClient.SqlParameter
        Dim assetID As Integer
        Dim entryDate As Date
        Dim dateAcquired As Date
        If m_blnEmployee Then
            iCount = 1
            params = New SqlClient.SqlParameter(2) {}
            params(0) = New SqlClient.SqlParameter("@employee_id", m_employeeEntity.EmployeeId)
            params(1) = New SqlClient.SqlParameter("@trans_type", gCheckOut)
            params(2) = New SqlClient.SqlParameter("@record_status", 1)
            dtTransact = clsasset_transactions.GetDataTable(params)
            Dim iRow As Object


            For Each iRow In dtTransact.Rows
                assetID = iRow("asset_id")
                entryDate = iRow("entry_date")
                ' A missing date_acquired falls back to entry_date, as in the View Report list.
                dateAcquired = If(iRow("date_acquired") Is DBNull.Value, entryDate, iRow("date_acquired"))
                If Not IsItemCheckedIn(assetID, m_employeeEntity.EmployeeId) AndAlso Date.Compare(Date.Now, dateAcquired) = 1 Then
                    Return True
                End If


            Next
        Else


        End If
        Return False

    End Function
    ''' <summary>
    ''' Reads the newest row for the asset whose trans_type is 300 or 350, ordered by trans_date,
    ''' and returns False only when that row is a gCheckOut naming this id as customer_id or
    ''' employee_id. The id is compared against both columns, so an employee and a customer with the
    ''' same id both match. No row, a row of the other type, or any database error returns True.
    ''' </summary>
    Private Function IsItemCheckedIn(ByVal intAssetId As Integer, ByVal intCustomerId As Integer) As Boolean

        Dim bIsCheckedIn = True

        Try

            Dim strSQLCheckInOut As String

            ' AND binds tighter than OR, so the WHERE clause reads as this asset with trans_type
            ' 300, or this asset with trans_type 350.
            strSQLCheckInOut = "SELECT TOP (1) transaction_id, trans_type, asset_id, location_id, other_location_id, user_id, department_id, " + _
                              "reason_id, action_type, entry_date, trans_date, date_acquired, maint_date, maint_complete, condition_id, cost," + _
                              " customer_id, employee_id, supplier_id, serial_number, record_status, record_source, company_id" + _
                              " FROM" + _
                              " asset_transactions" + _
                                  " WHERE(asset_id = @asset_id) And (trans_type = 300)" + _
                                  " Or (asset_id = @asset_id) And (trans_type = 350)" + _
                                       " ORDER BY trans_date DESC"
            ' Uses the current gConnectionString, so callers switch to the asset database first.
            Using sqlConnection As SqlConnection = New SqlConnection(gConnectionString)
                Dim command = New SqlCommand(strSQLCheckInOut, sqlConnection)
                sqlConnection.Open()
                With command
                    .Parameters.AddWithValue("@asset_id", intAssetId).Value = intAssetId


                End With
                Dim reader As SqlDataReader = command.ExecuteReader()
                While reader.Read()
                    If reader("trans_type") = gCheckOut Then
                        If reader("customer_id") Is DBNull.Value = False Then
                            If reader("customer_id") = intCustomerId Then
                                bIsCheckedIn = False
                            End If
                        End If

                        If reader("employee_id") Is DBNull.Value = False Then
                            If reader("employee_id") = intCustomerId Then
                                bIsCheckedIn = False
                            End If
                        End If
                    End If
                    ' Only the first row, which is the newest, is examined.
                    Exit While
                End While
                reader.Close()
                sqlConnection.Close()
            End Using

        Catch ex As Exception

        End Try
        Return bIsCheckedIn
    End Function

    ''' <summary>
    ''' Choosing any entry other than index 0 moves the due time of transaction m_intTransactionID,
    ''' set by HasOutstanding during the last asset check-out attempt, to now plus 12, 24 or 48
    ''' hours, and stamps trans_date and entry_date with now. The hours are read from the entry's
    ''' text: containing "12" gives 12, otherwise containing "24" gives 24, and anything else gives
    ''' 48. It also adds a grid row for m_assetEntity.
    ''' </summary>
    Private Sub cboExtendTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboExtendTime.SelectedIndexChanged

        Dim extendTimeString As String = cboExtendTime.SelectedItem.ToString
        Dim currentDateTime As DateTime
        Dim extendTime As DateTime
        Dim entryDate As DateTime = DateTime.Now
        currentDateTime = DateTime.Now
        If cboExtendTime.SelectedIndex <> 0 Then
            If extendTimeString.Contains("12") Then
                extendTime = currentDateTime.AddHours(12)
            ElseIf extendTimeString.Contains("24") Then
                extendTime = currentDateTime.AddHours(24)
            Else
                extendTime = currentDateTime.AddHours(48)
            End If
            LoadCheckOutItemsOnGrid(entryDate)
            clsasset_transactions.Update(m_intTransactionID, _
                                        New SqlClient.SqlParameter() _
                                        { _
                                         New SqlClient.SqlParameter("@date_acquired", extendTime), _
                                         New SqlClient.SqlParameter("@trans_date", entryDate), _
                                         New SqlClient.SqlParameter("@entry_date", entryDate) _
                                        })
        End If

        EnableScanner()

    End Sub

    ''' <summary>
    ''' Single entry point for scans and keyed codes: it resets gConnectionString to the asset
    ''' database and dispatches by mode. In check-out mode the first scan after View Report clears
    ''' the report rows and the tag list. The scanners are enabled again at the end because
    ''' AutoDisable turned them off after the data event.
    ''' </summary>
    Private Sub DoScannerEvent(ByVal strScannedData As String)
        gConnectionString = gConnectionStringPelmeviaAsset
        If gActivatedForm = FormStatus.CheckIn Then
            Me.txtAssetTag.Text = strScannedData
            Me.DoCheckIn()

        Else
            If gIsViewReportClicked Then
                gridDetails.Rows.Clear()
                Me.m_strAssetTags = New StringCollection
                gIsViewReportClicked = False
                columnDateAcquired.Visible = False
            End If
            ShowExtendTime(False)
            Try
                Me.DoCheckOut(strScannedData.Trim)

            Catch ex As Exception
                ShowMsgBox(ex.Message)

            End Try

        End If


        EnableScanner()
    End Sub

    Private Sub m_USBScanner_DataEvent(ByVal Status As Integer) Handles m_USBScanner.DataEvent

        ' Character 131 becomes a space before trimming, and ClearInput empties the device buffer
        ' before the scan is processed.
        Dim strScannedData As String = Me.m_USBScanner.ScanDataLabel.Replace(ChrW(131), " ").Trim
        Me.m_USBScanner.ClearInput()
        DoScannerEvent(strScannedData)
    End Sub

    Private Sub m_HandScanner_DataEvent(ByVal Status As Integer) Handles m_HandScanner.DataEvent
        Dim strScannedData As String = Me.m_HandScanner.ScanDataLabel.Replace(ChrW(131), " ").Trim
        Me.m_HandScanner.ClearInput()
        DoScannerEvent(strScannedData)
    End Sub

    ''' <summary>
    ''' Scanners stay off while the About box is open and come back on the next EnableScanner call,
    ''' such as clicking either text box.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        DisableScanner()
        Dim aboutBox As New frmAboutBox
        aboutBox.ShowDialog()

    End Sub

    Private Sub ConfigurationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationsToolStripMenuItem.Click
        Using frm As New frmKeypadAlpha
            frm.Text = "Please enter an admin password:"

            ' The configuration form opens only when the trimmed keypad entry equals
            ' gAdminPassword.
            If frm.ShowDialog() = DialogResult.OK Then
                If frm.Value.Trim = gAdminPassword Then
                    Dim configurationBox As New frmConfiguration
                    configurationBox.ShowDialog()
                Else
                    ShowMsgBox("Incorrect password. Please try again.")
                End If
            End If
        End Using

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub LogOutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOutToolStripMenuItem.Click
        ' The form is hidden rather than closed, so the scanners stay claimed but disabled while
        ' the logon form is shown.
        DisableScanner()
        Me.Hide()
        Dim logF As New frmLogon
        logF.StartPosition = FormStartPosition.CenterParent
        logF.Show(Me)
    End Sub

    Private Sub ReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportsToolStripMenuItem.Click
        DisableScanner()
        Dim reportF As New frmCustomerReport
        reportF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any click on the menu bar stops scanning; clicking either text box starts it again.
    ''' </summary>
    Private Sub menuStrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuStrip.Click
        DisableScanner()
    End Sub
    Private Sub txtEmployee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmployee.Click
        lblMsg.Text = ""
        EnableScanner()
    End Sub

    Private Sub txtAssetTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAssetTag.Click
        EnableScanner()
    End Sub

    ''' <summary>
    ''' Opening the extend combo stops scanning; the selection handler enables the scanners again.
    ''' </summary>
    Private Sub cboExtendTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExtendTime.Click
        DisableScanner()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with the current person's outstanding assets, shows the due-date column,
    ''' and sets gIsViewReportClicked so the next scan or check-out grid update clears these rows
    ''' first. The DoEvents call lets the wait message paint before the lookups run, and lbltime
    ''' shows how long the load took.
    ''' </summary>
    Private Sub btnViewReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewReport.Click
        Dim begin As Date = Now
        Me.lblMsg.ForeColor = Color.Black
        Me.lblMsg.Text = "Please wait retrieving details..."
        System.Windows.Forms.Application.DoEvents()
        DisableScanner()
        Cursor.Current = Cursors.WaitCursor
        gridDetails.Rows.Clear()
        Me.columnDateAcquired.Visible = True
        GetCheckedOutItem(txtEmployee.Text)
        gridDetails.ClearSelection()
        gIsViewReportClicked = True
        EnableScanner()
        Cursor.Current = Cursors.Default
        Dim endTime As Date = Now
        Dim duration As TimeSpan = endTime - begin
        ' Whole seconds, so a 65-second load shows 65.
        lbltime.Text = Int(duration.TotalSeconds) & ""
    End Sub

    Private Sub gridDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridDetails.DoubleClick
        If Me.gridDetails.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim strAssetTag As String = CStr(Me.gridDetails.SelectedRows(0).Cells(0).Value)
    End Sub

    ''' <summary>
    ''' Clearing the selection after every insert keeps new top rows from appearing highlighted.
    ''' </summary>
    Private Sub gridDetails_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles gridDetails.RowsAdded
        gridDetails.ClearSelection()
    End Sub

    Private Sub AssetOutstandingReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AssetOutstandingReportToolStripMenuItem.Click
        Dim reportF As New frmAssetReport
        reportF.ShowDialog()
    End Sub
End Class
