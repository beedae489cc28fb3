''' <summary>
''' Holds one asset's data as auto-implemented properties with no validation, computation or
''' behavior, so any rule tying fields together lives in callers. Unset fields keep their .NET
''' defaults: 0 for numbers, Nothing for strings and Date.MinValue for dates.
''' </summary>
Public Class AssetEntity
    Public Property AssetId As Integer
    Public Property AssetTag As String
    Public Property SerialNumber As String
    Public Property ItemId As Integer
    Public Property DepartmentId As Integer
    Public Property PurchaseDate As Date
    Public Property PurchaseCost As Decimal
    Public Property SalvageValue As Decimal
    Public Property ConditionId As Integer
    Public Property LocationId As Integer
    ''' <summary>
    ''' The depreciation dates, totals and DepreciatedValue are independent properties, and nothing
    ''' here recomputes DepreciatedValue from PurchaseCost, SalvageValue or TotalDepreciation, so a
    ''' caller changing one must update the others itself.
    ''' </summary>
    Public Property DepreciationBeginDate As Date
    Public Property DepreciationEndDate As Date
    Public Property LastDepreciationDate As Date
    Public Property TotalDepreciation As Decimal
    Public Property CurrentDepreciation As Decimal
    Public Property DepreciatedValue As Decimal
    ''' <summary>
    ''' Flags such as this one, IsDisposed and IsCheckedOut are typed String rather than Boolean,
    ''' and no accepted values are enforced here.
    ''' </summary>
    Public Property ShouldDepreciate As String
    Public Property Po As String
    Public Property WarrantyBeginDate As Date
    Public Property WarrantyEndDate As Date
    Public Property WarrantyProvider As String
    Public Property IsDisposed As String
    Public Property IsCheckedOut As String
    Public Property LastAuditDate As Date
    ''' <summary>
    ''' ParentId is a plain Integer rather than Integer?, so an unassigned value reads as 0 and
    ''' cannot be told apart from an explicit 0.
    ''' </summary>
    Public Property ParentId As Integer
    Public Property TransactAsWhole As String
    Public Property LinkingIndicator As Integer
    Public Property LinkingIsChildCheckedOut As String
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
    Public Property RecordStatus As Short
    Public Property CompanyId As Integer
    Public Property DateUpdated As Date
End Class
