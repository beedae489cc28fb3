''' <summary>
''' Holds the same fields as CustomerEntity except DateUpdated, as plain auto-implemented properties
''' with no logic and no link to that class. Any mapping between the two must copy each shared
''' property and leave DateUpdated out.
''' </summary>
Public Class InventoryCustomerEntity
    Public Property CustomerId As Integer
    Public Property CustomerNumber As String
    Public Property Name As String
    Public Property CompanyName As String
    Public Property Email As String
    Public Property Department As String
    Public Property AllowShorting As String
    ''' <summary>
    ''' DateAdded is a non-nullable Date, so an unset value reads as Date.MinValue.
    ''' </summary>
    Public Property DateAdded As Date
    Public Property Usrdefdate1 As Date
    Public Property Usrdefdate2 As Date
    Public Property Usrdefdate3 As Date
    Public Property Usrdefdate4 As Date
    Public Property Usrdefdate5 As Date
    Public Property Usrdefnumber1 As Decimal
    Public Property Usrdefnumber2 As Decimal
    Public Property Usrdefnumber3 As Decimal
    Public Property Usrdefnumber4 As Decimal
    Public Property Usrdefnumber5 As Decimal
    Public Property Usrdeftext1 As String
    Public Property Usrdeftext2 As String
    Public Property Usrdeftext3 As String
    Public Property Usrdeftext4 As String
    Public Property Usrdeftext5 As String
    Public Property Usrdeftext6 As String
    Public Property Usrdeftext7 As String
    Public Property Usrdeftext8 As String
    Public Property Usrdeftext9 As String
    Public Property Usrdeftext10 As String
    ''' <summary>
    ''' RecordStatus is a Short, and no allowed values are defined or checked here.
    ''' </summary>
    Public Property RecordStatus As Short
    Public Property CompanyId As Integer
    Public Property UpdateUserId As Integer
    Public Property ListId As String
End Class
