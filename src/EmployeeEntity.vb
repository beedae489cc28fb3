''' <summary>
''' Holds one employee record as plain auto-implemented properties with no logic. Unlike the two
''' customer classes, it has no UpdateUserId or ListId, so shared mapping code cannot assume those
''' members exist.
''' </summary>
Public Class EmployeeEntity
    Public Property EmployeeId As Integer
    Public Property EmployeeNumber As String
    Public Property LastName As String
    Public Property FirstName As String
    Public Property Title As String
    Public Property DepartmentId As Integer
    ''' <summary>
    ''' ManagerId is a plain Integer, nothing here checks that it refers to another employee, and an
    ''' unassigned value reads as 0.
    ''' </summary>
    Public Property ManagerId As Integer
    Public Property Email As String
    Public Property DateAdded As Date

    ''' <summary>
    ''' The Usrdef slots come in fixed counts of five dates, five decimals and ten strings, and more
    ''' slots need new properties here.
    ''' </summary>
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

    Public Property CompanyId As Integer
    Public Property RecordStatus As Short
    Public Property DateUpdated As Date
End Class
