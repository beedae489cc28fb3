Imports System.Configuration

''' <summary>
''' Program-wide state shared by the forms and data classes, the configuration loaded at start and
''' the program's entry point.
''' </summary>
Module mdlVariables

    Public Enum FormStatus
        CheckIn
        CheckOut
    End Enum

    ' Asset transaction types.
    Public Const gCheckIn As Integer = 300
    Public Const gCheckOut As Integer = 350
    ' Inventory transaction types.
    Public Const gAdd As Integer = 1
    Public Const gRemove As Integer = 2

    Public gConnectionString As String
    Public gConnectionStringPelmeviaAsset As String
    Public gConnectionStringPelmeviaInventory As String
    Public gAdminPassword As String
    Public gDeviceName As String = Environment.MachineName
    Public gUserLogonID As Long
    Public gInventoryUserID As Integer = 1
    Public gActivatedForm As FormStatus = FormStatus.CheckIn
    Public gErrorMessage As String = ""
    Public gIsError As Boolean
    Public gIsViewReportClicked As Boolean
    Public gExtendTime As Integer
    Public gKeyBoardResult As String = ""
    Public gFrmNumericKeyBoard As frmNumericKeyBoard
    Public gLatestBarcode As String = ""
    Public gLatestQty As Integer
    Public g_intBackDate As Integer

    ''' <summary>
    ''' The folder of the program's exe.
    ''' </summary>
    Public ReadOnly Property AppPath As String
        Get
            Return IO.Path.GetDirectoryName(GetType(mdlVariables).Assembly.Location)
        End Get
    End Property

    Public Sub Main()
        LoadConfiguration()
        Application.EnableVisualStyles()
        Dim logon As New frmLogon
        logon.ShowDialog()
        If gUserLogonID > 0 Then Application.Run(New frmMain)
    End Sub

    ''' <summary>
    ''' Reads the connection strings and the admin password from the exe's appSettings.
    ''' </summary>
    Public Sub LoadConfiguration()
        gConnectionStringPelmeviaAsset = ConfigurationManager.AppSettings("PelmeviaAssetConnectionString")
        gConnectionStringPelmeviaInventory = ConfigurationManager.AppSettings("PelmeviaInventoryConnectionString")
        gAdminPassword = ConfigurationManager.AppSettings("AdminPassword")
        gConnectionString = gConnectionStringPelmeviaAsset
    End Sub

    ''' <summary>
    ''' Writes the connection string globals to the exe's appSettings.
    ''' </summary>
    Public Sub SaveConfiguration()
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        config.AppSettings.Settings("PelmeviaAssetConnectionString").Value = gConnectionStringPelmeviaAsset
        config.AppSettings.Settings("PelmeviaInventoryConnectionString").Value = gConnectionStringPelmeviaInventory
        config.Save()
        ConfigurationManager.RefreshSection("appSettings")
    End Sub

    ''' <summary>
    ''' Shows the message in frmError, which reads gErrorMessage when it loads.
    ''' </summary>
    Public Sub ShowMsgBox(ByVal strMessage As String)
        gErrorMessage = strMessage
        Using frm As New frmError
            frm.ShowDialog()
        End Using
    End Sub

End Module
