Imports System.Configuration

''' <summary>
''' Each test opens frmConfiguration through Opened(). Ui.Run returns the message texts an action
''' produced, and the tests compare those texts with the expected lists.
''' </summary>
Public Class ConfigurationTests
    Inherits ProgramTest

    ''' <summary>
    ''' Each connection string is split into four boxes: the host (server and port together), the
    ''' database, the login and the password. The two strings differ in every field except the host,
    ''' so a value that lands in the wrong box shows up.
    ''' </summary>
    Private Const AssetString As String = "Data Source=127.0.0.1,14330;Initial Catalog=asset;Persist Security Info=True;User ID=sa;Password=one"
    Private Const InventoryString As String = "Data Source=127.0.0.1,14330;Initial Catalog=inventory;Persist Security Info=True;User ID=inv;Password=two"

    <Fact>
    Public Sub LoadsEightFieldsAndSavesBothStrings()
        ' The form reads these globals when it opens, so they are set before Opened() is called.
        gConnectionStringPelmeviaAsset = AssetString
        gConnectionStringPelmeviaInventory = InventoryString
        Dim file = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        ' The raw text of the config file is kept here so that the Finally block can write it back
        ' exactly, whatever the save changed.
        Dim original = IO.File.ReadAllText(file.FilePath)
        Try
            Using frm = New frmConfiguration().Opened()
                Assert.Equal({"127.0.0.1,14330", "asset", "sa", "one", "127.0.0.1,14330", "inventory", "inv", "two"},
                             {frm.txtHostAsset.Text, frm.txtDatabaseAsset.Text, frm.txtLoginAsset.Text, frm.txtPassAsset.Text,
                              frm.txtHostInventory.Text, frm.txtDatabaseInventory.Text, frm.txtLoginInventory.Text, frm.txtPassInventory.Text})
                ' Only the inventory database name changes. The saved inventory string should
                ' differ by that one segment, and the asset string should come back unchanged.
                frm.txtDatabaseInventory.Text = "inventory2"
                Assert.Equal({"Saved successfully!"}, Ui.Run(Sub() frm.btnSave.PerformClick()))
            End Using
            Dim expected = InventoryString.Replace("inventory;", "inventory2;")
            Assert.Equal(expected, gConnectionStringPelmeviaInventory)
            Assert.Equal(AssetString, gConnectionString)
            ' The configuration is reopened from disk, so these checks read what the save wrote
            ' rather than a cached object.
            file = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            Assert.Equal(AssetString, file.AppSettings.Settings("PelmeviaAssetConnectionString").Value)
            Assert.Equal(expected, file.AppSettings.Settings("PelmeviaInventoryConnectionString").Value)

            ' A password with "=" or ";" in it loads and saves whole.
            gConnectionStringPelmeviaAsset = AssetString.Replace("Password=one", "Password=one=1")
            Using frm = New frmConfiguration().Opened()
                Assert.Equal("one=1", frm.txtPassAsset.Text)
                ' The password holds both separator characters. Reopening the form afterwards
                ' shows whether the saved string still splits back into the same four parts.
                frm.txtPassAsset.Text = "a;b=c"
                Assert.Equal({"Saved successfully!"}, Ui.Run(Sub() frm.btnSave.PerformClick()))
            End Using
            Using frm = New frmConfiguration().Opened()
                Assert.Equal({"127.0.0.1,14330", "asset", "sa", "a;b=c"}, {frm.txtHostAsset.Text, frm.txtDatabaseAsset.Text, frm.txtLoginAsset.Text, frm.txtPassAsset.Text})
            End Using
        Finally
            IO.File.WriteAllText(file.FilePath, original)
            ' The cached appSettings section is dropped so that LoadConfiguration reads the
            ' restored file. This resets the globals for the tests that run later.
            ConfigurationManager.RefreshSection("appSettings")
            LoadConfiguration()
        End Try
    End Sub

    <Fact>
    Public Sub SameServerMirrorsHostLoginAndPassword()
        Using frm = New frmConfiguration().Opened()
            frm.txtHostAsset.Text = "dbhost"
            ' The box is ticked after the host is typed, and the password is typed after the tick.
            ' This covers both copying on tick and mirroring while ticked. The database box keeps
            ' its own value, "inventory".
            frm.chkSameServer.Checked = True
            frm.txtPassAsset.Text = "secret"
            Assert.Equal({"dbhost", "sa", "secret", "inventory"}, {frm.txtHostInventory.Text, frm.txtLoginInventory.Text, frm.txtPassInventory.Text, frm.txtDatabaseInventory.Text})
            Assert.False(frm.txtHostInventory.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TestConnectionReportsSuccessOrTheError()
        Using frm = New frmConfiguration().Opened()
            ' This needs the loaded connection strings to reach a live server for both databases.
            Assert.Equal({"Connected successfully!"}, Ui.Run(Sub() frm.btnTestConnAsset.PerformClick()))
            Assert.Equal({"Connected successfully!"}, Ui.Run(Sub() frm.btnTestConnInventory.PerformClick()))
            frm.txtPassAsset.Text = "wrong"
            ' StartsWith is used because the server's error text may go on past its first
            ' sentence.
            Assert.StartsWith("Login failed for user 'sa'.", Assert.Single(Ui.Run(Sub() frm.btnTestConnAsset.PerformClick())))
        End Using
    End Sub

End Class
