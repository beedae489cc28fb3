' Lets the user view, edit, test and save two SQL Server connection strings, one for asset data
' and one for inventory data, kept in global variables. Load splits each global string into host,
' database, login and password boxes. Save rebuilds both strings with SqlConnectionStringBuilder,
' writes them to two appSettings keys of the executable's config file, and then updates the
' globals. The test buttons try a connection from whatever is typed, without saving. A checkbox
' mirrors the asset host, login and password into the inventory boxes, and clicking any box opens
' a keypad dialog to edit it.
Imports System.Data.SqlClient
Imports System.Configuration


Public Class frmConfiguration

    ''' <summary>
    ''' Closes the form without saving, so any edits not saved with btnSave are dropped.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the eight fields by splitting each global connection string on ";" and then on "=",
    ''' but for the passwords, which a connection string builder reads.
    ''' </summary>
    Private Sub frmConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' strConnection holds the asset string here and is reused for the inventory string further
        ' down.
        Dim strConnection As String = gConnectionStringPelmeviaAsset
        Dim strParts() As String
        Dim strDataSourceParts() As String
        Dim strInitialCatalogParts() As String
        Dim strUserIdParts() As String

        Dim pos As Integer
        Dim InitialCatalog As String
        Dim DataSource As String
        Dim UserId As String

        ' Example: "Data Source=srv;Initial Catalog=db;User ID=sa;Password=p" splits into four
        ' parts. The first three fill DataSource, InitialCatalog and UserId, and the password part
        ' matches no branch. If a key appears twice, the later part overwrites the earlier one.
        strParts = Split(strConnection, ";")
        For pos = 0 To strParts.Length - 1
            If InStr(strParts(pos), "Data Source") > 0 Then
                DataSource = strParts(pos)
            ElseIf InStr(strParts(pos), "Initial Catalog") > 0 Then
                InitialCatalog = strParts(pos)
            ElseIf InStr(strParts(pos), "User ID") > 0 Then
                UserId = strParts(pos)
            End If
        Next

        ' Data Source, Initial Catalog and User ID must each be present with an "=", otherwise
        ' indexing (1) below fails.
        ' Index (1) is the text between the first and second "=", so "User ID=sa" gives "sa".
        strDataSourceParts = Split(DataSource, "=")
        strInitialCatalogParts = Split(InitialCatalog, "=")
        strUserIdParts = Split(UserId, "=")

        ' If chkSameServer is already checked, each assignment to an asset box raises its
        ' TextChanged handler, which copies the value into the inventory box. The inventory
        ' assignments below then overwrite those copies.
        Me.txtHostAsset.Text = strDataSourceParts(1)
        Me.txtDatabaseAsset.Text = strInitialCatalogParts(1)
        Me.txtLoginAsset.Text = strUserIdParts(1)
        ' The password is read whole, with any "=" or quoted ";" in it.
        Me.txtPassAsset.Text = New SqlConnectionStringBuilder(strConnection).Password

        ' The key variables are not reset here, so a host, database or login missing from the
        ' inventory string keeps the value found in the asset string.
        strConnection = gConnectionStringPelmeviaInventory
        strParts = Split(strConnection, ";")
        For pos = 0 To strParts.Length - 1
            If InStr(strParts(pos), "Data Source") > 0 Then
                DataSource = strParts(pos)
            ElseIf InStr(strParts(pos), "Initial Catalog") > 0 Then
                InitialCatalog = strParts(pos)
            ElseIf InStr(strParts(pos), "User ID") > 0 Then
                UserId = strParts(pos)
            End If
        Next

        strDataSourceParts = Split(DataSource, "=")
        strInitialCatalogParts = Split(InitialCatalog, "=")
        strUserIdParts = Split(UserId, "=")

        Me.txtHostInventory.Text = strDataSourceParts(1)
        Me.txtDatabaseInventory.Text = strInitialCatalogParts(1)
        Me.txtLoginInventory.Text = strUserIdParts(1)
        ' Uses the full inventory string, not the split parts, for the same reason as the asset
        ' password.
        Me.txtPassInventory.Text = New SqlConnectionStringBuilder(strConnection).Password

    End Sub

    ''' <summary>
    ''' Reads all eight boxes after trimming them. Leading or trailing spaces in a password are
    ''' dropped before it is stored.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strSrAsset, strDbAsset, strLgnAsset, strPassAsset As String
        Dim strSrInventory, strDbInventory, strLgnInventory, strPassInventory As String

        Dim strResultAsset, strResultInventory As String

        strSrAsset = Me.txtHostAsset.Text.Trim
        strDbAsset = Me.txtDatabaseAsset.Text.Trim
        strLgnAsset = Me.txtLoginAsset.Text.Trim
        strPassAsset = Me.txtPassAsset.Text.Trim

        strSrInventory = Me.txtHostInventory.Text.Trim
        strDbInventory = Me.txtDatabaseInventory.Text.Trim
        strLgnInventory = Me.txtLoginInventory.Text.Trim
        strPassInventory = Me.txtPassInventory.Text.Trim

        ' The builder quotes a value with ";" or "=" in it, so it stays one value.
        strResultAsset = New SqlConnectionStringBuilder With {.DataSource = strSrAsset, .InitialCatalog = strDbAsset, .PersistSecurityInfo = True, .UserID = strLgnAsset, .Password = strPassAsset}.ConnectionString
        strResultInventory = New SqlConnectionStringBuilder With {.DataSource = strSrInventory, .InitialCatalog = strDbInventory, .PersistSecurityInfo = True, .UserID = strLgnInventory, .Password = strPassInventory}.ConnectionString

        Try
            Dim appSettings As AppSettingsSection
            Dim config As System.Configuration.Configuration
            ' Opens the running executable's own config file. Both keys must already exist in
            ' appSettings. If one is missing, Settings returns Nothing, the .Value assignment
            ' throws, and the Catch shows the message before anything is written.
            config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            appSettings = config.AppSettings
            appSettings.Settings("PelmeviaAssetConnectionString").Value = strResultAsset
            appSettings.Settings("PelmeviaInventoryConnectionString").Value = strResultInventory
            config.Save()
            ' Drops the cached appSettings section, so later ConfigurationManager reads see the
            ' new values.
            ConfigurationManager.RefreshSection(appSettings.SectionInformation.Name)

            ' The globals change only after config.Save succeeds. If any earlier step throws, they
            ' keep their old values. gConnectionString is given the asset string.
            gConnectionString = strResultAsset
            gConnectionStringPelmeviaAsset = strResultAsset
            gConnectionStringPelmeviaInventory = strResultInventory
            SaveConfiguration()

            ShowMsgBox("Saved successfully!")

        Catch ex As Exception
            ShowMsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When checked, copies host, login and password, but not the database, and locks those three
    ''' inventory boxes. Unchecking unlocks them but keeps the copied values.
    ''' </summary>
    Private Sub chkSameServer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSameServer.CheckedChanged

        If Me.chkSameServer.Checked Then
            Me.txtHostInventory.Text = Me.txtHostAsset.Text
            Me.txtLoginInventory.Text = Me.txtLoginAsset.Text
            Me.txtPassInventory.Text = Me.txtPassAsset.Text
        End If

        Me.txtHostInventory.Enabled = Not Me.chkSameServer.Checked
        Me.txtLoginInventory.Enabled = Not Me.chkSameServer.Checked
        Me.txtPassInventory.Enabled = Not Me.chkSameServer.Checked

    End Sub

    ''' <summary>
    ''' While chkSameServer is checked, this handler and the two that follow keep the locked
    ''' inventory boxes in step with each asset edit, whether typed or set by the keypad.
    ''' </summary>
    Private Sub txtHostAsset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHostAsset.TextChanged
        If Me.chkSameServer.Checked Then
            Me.txtHostInventory.Text = Me.txtHostAsset.Text
        End If
    End Sub

    Private Sub txtLoginAsset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoginAsset.TextChanged
        If Me.chkSameServer.Checked Then
            Me.txtLoginInventory.Text = Me.txtLoginAsset.Text
        End If
    End Sub

    Private Sub txtPassAsset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassAsset.TextChanged
        If Me.chkSameServer.Checked Then
            Me.txtPassInventory.Text = Me.txtPassAsset.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds the connection string from the current box contents rather than the saved globals, so
    ''' settings can be tested before they are saved.
    ''' </summary>
    Private Sub btnTestConnAsset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnAsset.Click
        Dim strConn, strSr, strDb, strLgn, strPass As String
        Dim SqlConn As SqlConnection

        strSr = Me.txtHostAsset.Text.Trim
        strDb = Me.txtDatabaseAsset.Text.Trim
        strLgn = Me.txtLoginAsset.Text.Trim
        strPass = Me.txtPassAsset.Text.Trim

        strConn = New SqlConnectionStringBuilder With {.DataSource = strSr, .InitialCatalog = strDb, .PersistSecurityInfo = True, .UserID = strLgn, .Password = strPass}.ConnectionString

        SqlConn = New SqlConnection(strConn)

        Try

            SqlConn.Open()
            ShowMsgBox("Connected successfully!")

        Catch ex As Exception
            ShowMsgBox(ex.Message)
        Finally
            ' Runs whether Open succeeded or threw. Close on a connection that never opened does
            ' not throw, so Dispose is always reached.
            SqlConn.Close()
            SqlConn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Tests the inventory boxes in the same way. While chkSameServer is checked, these boxes hold
    ''' the mirrored asset host, login and password.
    ''' </summary>
    Private Sub btnTestConnInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnInventory.Click
        Dim strConn, strSr, strDb, strLgn, strPass As String
        Dim SqlConn As SqlConnection

        strSr = Me.txtHostInventory.Text.Trim
        strDb = Me.txtDatabaseInventory.Text.Trim
        strLgn = Me.txtLoginInventory.Text.Trim
        strPass = Me.txtPassInventory.Text.Trim

        strConn = New SqlConnectionStringBuilder With {.DataSource = strSr, .InitialCatalog = strDb, .PersistSecurityInfo = True, .UserID = strLgn, .Password = strPass}.ConnectionString

        SqlConn = New SqlConnection(strConn)

        Try

            SqlConn.Open()
            ShowMsgBox("Connected successfully!")

        Catch ex As Exception
            ShowMsgBox(ex.Message)
        Finally
            SqlConn.Close()
            SqlConn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the keypad with the current text already filled in. Only an OK result replaces the
    ''' text, and Using disposes the dialog either way.
    ''' </summary>
    Private Sub txtHostAsset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHostAsset.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtHostAsset.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtHostAsset.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The same keypad edit for the asset database box, which chkSameServer never mirrors.
    ''' </summary>
    Private Sub txtDatabaseAsset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatabaseAsset.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtDatabaseAsset.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtDatabaseAsset.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Because this assignment raises TextChanged, a login entered here is mirrored to the
    ''' inventory login when chkSameServer is checked.
    ''' </summary>
    Private Sub txtLoginAsset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoginAsset.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtLoginAsset.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtLoginAsset.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A password entered here is mirrored to the inventory password in the same way.
    ''' </summary>
    Private Sub txtPassAsset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassAsset.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtPassAsset.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtPassAsset.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' While chkSameServer is checked this box is disabled, so it raises no Click and the keypad
    ''' cannot open for it.
    ''' </summary>
    Private Sub txtHostInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHostInventory.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtHostInventory.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtHostInventory.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The inventory database box stays enabled in every checkbox state, because only host, login
    ''' and password are mirrored.
    ''' </summary>
    Private Sub txtDatabaseInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatabaseInventory.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtDatabaseInventory.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtDatabaseInventory.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Like the inventory host box, this handler only runs while the box is enabled, that is, while
    ''' chkSameServer is unchecked.
    ''' </summary>
    Private Sub txtPassInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassInventory.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtPassInventory.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtPassInventory.Text = keypad.Value
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The inventory login keypad follows the same rule. A value entered here is overwritten if
    ''' chkSameServer is checked later.
    ''' </summary>
    Private Sub txtLoginInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoginInventory.Click
        Using keypad As New frmKeypadAlpha
            keypad.Value = txtLoginInventory.Text
            If keypad.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtLoginInventory.Text = keypad.Value
            End If
        End Using
    End Sub
End Class
