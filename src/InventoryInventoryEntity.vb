''' <summary>
''' Holds one row pairing an ItemId and a LocationId with Decimal quantities. Nothing here checks
''' that MinStockLevel stays below MaxStockLevel, or what values the PrimaryLocation and LsgridOnly
''' strings hold.
''' </summary>
Public Class InventoryInventoryEntity
    Public Property InventoryId As Integer
    Public Property ItemId As Integer
    Public Property LocationId As Integer
    Public Property Quantity As Decimal
    Public Property MaxStockLevel As Decimal
    Public Property MinStockLevel As Decimal
    Public Property ReorderQty As Decimal
    Public Property RecordStatus As Short
    Public Property CompanyId As Integer
    Public Property PrimaryLocation As String
    Public Property LsgridOnly As String
End Class
