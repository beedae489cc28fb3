''' <summary>
''' Holds one inventory item record as a flat set of public auto-implemented properties, with no
''' methods, validation or change tracking, so the code that fills or reads an instance decides what
''' each value means. Ids and amounts use Integer and Decimal, while several flags and the size and
''' weight figures are plain strings. Every property starts at its type's default (0, Nothing or
''' DateTime.MinValue) until assigned, and no property is derived from another.
''' </summary>
Public Class InventoryItemEntity

    #Region "ItemId : System.Int32"
    ''' <summary>
    ''' Being a non-nullable Integer, a new instance reports 0 here until assigned, so 0 is the only
    ''' sign that no id has been set.
    ''' </summary>
    Public Property ItemId As Integer
#End Region

#Region "ItemNumber : System.String"
    Public Property ItemNumber As String 
#End Region

#Region "Description : System.String"
    Public Property Description As String 
#End Region

#Region "DefaultLocationId : System.Int32"
    Public Property DefaultLocationId As Integer
#End Region

#Region "Cost : System.Decimal"
    ''' <summary>
    ''' Cost and Avgcost are independent Decimals; assigning one never recalculates the other.
    ''' </summary>
    Public Property Cost As Decimal
#End Region

#Region "Avgcost : System.Decimal"
    Public Property Avgcost As Decimal
#End Region

#Region "ManufacturerId : System.Int32"
    Public Property ManufacturerId As Integer
#End Region

#Region "CategoryId : System.Int32"
    Public Property CategoryId As Integer
#End Region

#Region "UnitOfMeasure : System.String"
    Public Property UnitOfMeasure As String 
#End Region

#Region "ReorderQty : System.Decimal"
    Public Property ReorderQty As Decimal
#End Region

#Region "AltItemNumber : System.String"
    Public Property AltItemNumber As String 
#End Region

#Region "LinkedFile : System.String"
    Public Property LinkedFile As String 
#End Region

#Region "ListPrice : System.Decimal"
    Public Property ListPrice As Decimal
#End Region

#Region "SalePrice : System.Decimal"
    Public Property SalePrice As Decimal
#End Region

#Region "SupplierId : System.Int32"
    Public Property SupplierId As Integer
#End Region

#Region "MinStockLevel : System.Decimal"
    ''' <summary>
    ''' MinStockLevel and MaxStockLevel are not checked against each other, so a minimum larger than
    ''' the maximum is stored as given.
    ''' </summary>
    Public Property MinStockLevel As Decimal
#End Region

#Region "MaxStockLevel : System.Decimal"
    Public Property MaxStockLevel As Decimal
#End Region

#Region "QtyAvailable : System.Decimal"
    ''' <summary>
    ''' QtyAvailable, QtyCheckedOut and QtyInHouse are stored separately, and changing one leaves
    ''' the other two untouched, so any total must be kept consistent by the caller.
    ''' </summary>
    Public Property QtyAvailable As Decimal
#End Region

#Region "QtyCheckedOut : System.Decimal"
    Public Property QtyCheckedOut As Decimal
#End Region

#Region "QtyInHouse : System.Decimal"
    Public Property QtyInHouse As Decimal
#End Region

#Region "TrackSerialNumbers : System.String"
    ''' <summary>
    ''' The Track flags are Strings rather than Booleans, so any text is accepted, and an unset flag
    ''' is Nothing rather than a false value.
    ''' </summary>
    Public Property TrackSerialNumbers As String 
#End Region

#Region "TrackLots : System.String"
    Public Property TrackLots As String 
#End Region

#Region "TrackDateCodes : System.String"
    Public Property TrackDateCodes As String 
#End Region

#Region "TrackPallets : System.String"
    Public Property TrackPallets As String 
#End Region

#Region "TrackPos : System.String"
    Public Property TrackPos As String 
#End Region

#Region "TrackSuppliers : System.String"
    Public Property TrackSuppliers As String 
#End Region

#Region "TrackCustomers : System.String"
    Public Property TrackCustomers As String 
#End Region

#Region "AllowFractionQty : System.String"
    ''' <summary>
    ''' Because every quantity property is Decimal, fractional values can be stored whatever this
    ''' text holds.
    ''' </summary>
    Public Property AllowFractionQty As String 
#End Region

#Region "Manager : System.String"
    Public Property Manager As String 
#End Region

#Region "CheckoutDuration : System.Int32"
    Public Property CheckoutDuration As Integer
#End Region

#Region "Width : System.String"
    ''' <summary>
    ''' Width, Height, Length and Weight are text, so a caller must parse them before doing
    ''' arithmetic, and their units sit in separate DimensionUnit and WeightUnit strings.
    ''' </summary>
    Public Property Width As String 
#End Region

#Region "Height : System.String"
    Public Property Height As String 
#End Region

#Region "Length : System.String"
    Public Property Length As String 
#End Region

#Region "DimensionUnit : System.String"
    Public Property DimensionUnit As String 
#End Region

#Region "Weight : System.String"
    Public Property Weight As String 
#End Region

#Region "WeightUnit : System.String"
    Public Property WeightUnit As String 
#End Region

#Region "Usrdefdate1 : System.DateTime"
    ''' <summary>
    ''' The five date slots are non-nullable DateTime, so an unset one reads as DateTime.MinValue
    ''' rather than Nothing.
    ''' </summary>
    Public Property Usrdefdate1 As DateTime
#End Region

#Region "Usrdefdate2 : System.DateTime"
    Public Property Usrdefdate2 As DateTime
#End Region

#Region "Usrdefdate3 : System.DateTime"
    Public Property Usrdefdate3 As DateTime
#End Region

#Region "Usrdefdate4 : System.DateTime"
    Public Property Usrdefdate4 As DateTime
#End Region

#Region "Usrdefdate5 : System.DateTime"
    Public Property Usrdefdate5 As DateTime
#End Region

#Region "Usrdefnumber1 : System.Decimal"
    ''' <summary>
    ''' Each numeric slot defaults to 0, so an unset value and a stored zero look the same.
    ''' </summary>
    Public Property Usrdefnumber1 As Decimal
#End Region

#Region "Usrdefnumber2 : System.Decimal"
    Public Property Usrdefnumber2 As Decimal
#End Region

#Region "Usrdefnumber3 : System.Decimal"
    Public Property Usrdefnumber3 As Decimal
#End Region

#Region "Usrdefnumber4 : System.Decimal"
    Public Property Usrdefnumber4 As Decimal
#End Region

#Region "Usrdefnumber5 : System.Decimal"
    Public Property Usrdefnumber5 As Decimal
#End Region

#Region "Usrdeftext1 : System.String"
    Public Property Usrdeftext1 As String 
#End Region

#Region "Usrdeftext2 : System.String"
    Public Property Usrdeftext2 As String 
#End Region

#Region "Usrdeftext3 : System.String"
    Public Property Usrdeftext3 As String 
#End Region

#Region "Usrdeftext4 : System.String"
    Public Property Usrdeftext4 As String 
#End Region

#Region "Usrdeftext5 : System.String"
    Public Property Usrdeftext5 As String 
#End Region

#Region "Usrdeftext6 : System.String"
    Public Property Usrdeftext6 As String 
#End Region

#Region "Usrdeftext7 : System.String"
    Public Property Usrdeftext7 As String 
#End Region

#Region "Usrdeftext8 : System.String"
    Public Property Usrdeftext8 As String 
#End Region

#Region "Usrdeftext9 : System.String"
    Public Property Usrdeftext9 As String 
#End Region

#Region "Usrdeftext10 : System.String"
    Public Property Usrdeftext10 As String 
#End Region

#Region "RecordStatus : System.Int16"
    ''' <summary>
    ''' Short limits RecordStatus to -32768 through 32767.
    ''' </summary>
    Public Property RecordStatus As Short
#End Region

#Region "CompanyId : System.Int32"
    Public Property CompanyId As Integer
#End Region

#Region "ListId : System.String"
    Public Property ListId As String 
#End Region

#Region "DateUpdated : System.DateTime"
    ''' <summary>
    ''' Nothing in this class sets DateUpdated when another property changes; it stays
    ''' DateTime.MinValue until assigned.
    ''' </summary>
    Public Property DateUpdated As DateTime
#End Region

#Region "AutoSn : System.String"
    Public Property AutoSn As String 
#End Region

#Region "AutoSnValue : System.Decimal"
    ''' <summary>
    ''' AutoSnValue is a plain Decimal with no increment logic here, so advancing it is left to the
    ''' caller.
    ''' </summary>
    Public Property AutoSnValue As Decimal
#End Region

#Region "ItemType : System.Int32"
    Public Property ItemType As Integer
#End Region

End Class
