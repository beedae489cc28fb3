''' <summary>
''' Holds one transaction row that refers to an asset, locations, a user and other parties only by
''' Integer ids, with no object references and no check that those ids exist.
''' </summary>
Public Class AssetTransactionsEntity
    Public Property TransactionId As Integer
    Public Property TransType As Integer
    Public Property AssetId As Integer
    Public Property LocationId As Integer
    Public Property OtherLocationId As Integer
    Public Property UserId As Integer
    Public Property DepartmentId As Integer
    Public Property ReasonId As Integer
    Public Property ActionType As Integer
    Public Property EntryDate As Date
    ''' <summary>
    ''' EntryDate, TransDate and the other Date fields are non-nullable, so an unset one reads as
    ''' Date.MinValue rather than Nothing.
    ''' </summary>
    Public Property TransDate As Date
    Public Property DateAcquired As Date
    Public Property MaintDate As Date
    Public Property MaintComplete As String
    Public Property ConditionId As Integer
    Public Property Cost As Decimal
    Public Property CustomerId As Integer
    Public Property EmployeeId As Integer
    Public Property SupplierId As Integer
    Public Property SerialNumber As String
    Public Property RecordStatus As Short
    Public Property RecordSource As String
    Public Property CompanyId As Integer
End Class
