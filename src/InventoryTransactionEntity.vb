''' <summary>
''' Holds one inventory transaction record as public auto-implemented properties with no behaviour,
''' tying it to other records only through Integer id fields such as ItemId, LocationId, PoId,
''' InvoiceId and OtherTransactionId. Nothing here checks that those ids exist or that the
''' quantities agree. Unset Integers and Decimals read as 0, strings as Nothing and dates as
''' DateTime.MinValue.
''' </summary>
Public Class InventoryTransactionEntity

    #Region "TransactionId : System.Int32"
    Public Property TransactionId As Integer
#End Region

#Region "ItemId : System.Int32"
    ''' <summary>
    ''' This has the same Integer type as InventoryItemEntity.ItemId, but no object reference is
    ''' held, so the match is kept only by the values callers assign.
    ''' </summary>
    Public Property ItemId As Integer
#End Region

#Region "LocationId : System.Int32"
    Public Property LocationId As Integer
#End Region

#Region "UserId : System.Int32"
    Public Property UserId As Integer
#End Region

#Region "LineItemId : System.Int32"
    Public Property LineItemId As Integer
#End Region

#Region "InventoryId : System.Int32"
    Public Property InventoryId As Integer
#End Region

#Region "TransType : System.Int32"
    ''' <summary>
    ''' TransType and ActionType are bare Integers with no enum, so any value is accepted.
    ''' </summary>
    Public Property TransType As Integer
#End Region

#Region "ActionType : System.Int32"
    Public Property ActionType As Integer
#End Region

#Region "EntryDate : System.DateTime"
    ''' <summary>
    ''' EntryDate, TransDate and DateAcquired are set independently; none is derived from another.
    ''' </summary>
    Public Property EntryDate As DateTime
#End Region

#Region "TransDate : System.DateTime"
    Public Property TransDate As DateTime
#End Region

#Region "DateAcquired : System.DateTime"
    Public Property DateAcquired As DateTime
#End Region

#Region "AdjustType : System.String"
    Public Property AdjustType As String 
#End Region

#Region "Quantity : System.Decimal"
    ''' <summary>
    ''' Quantity, CurrentQty and RemainingQty are separate Decimals, and nothing here computes
    ''' RemainingQty from the other two.
    ''' </summary>
    Public Property Quantity As Decimal
#End Region

#Region "CurrentQty : System.Decimal"
    Public Property CurrentQty As Decimal
#End Region

#Region "RemainingQty : System.Decimal"
    Public Property RemainingQty As Decimal
#End Region

#Region "Cost : System.Decimal"
    Public Property Cost As Decimal
#End Region

#Region "OtherId : System.Int32"
    Public Property OtherId As Integer
#End Region

#Region "CustomerId : System.Int32"
    Public Property CustomerId As Integer
#End Region

#Region "SupplierId : System.Int32"
    Public Property SupplierId As Integer
#End Region

#Region "SerialNumber : System.String"
    ''' <summary>
    ''' SerialNumber, DateCode, Po, Lot and Pallet are free text and stay Nothing when an entry
    ''' carries none of them.
    ''' </summary>
    Public Property SerialNumber As String 
#End Region

#Region "DateCode : System.String"
    Public Property DateCode As String 
#End Region

#Region "Po : System.String"
    Public Property Po As String 
#End Region

#Region "Lot : System.String"
    Public Property Lot As String 
#End Region

#Region "Pallet : System.String"
    Public Property Pallet As String 
#End Region

#Region "PoId : System.Int32"
    Public Property PoId As Integer
#End Region

#Region "InvoiceId : System.Int32"
    Public Property InvoiceId As Integer
#End Region

#Region "AdjustReasonId : System.Int32"
    Public Property AdjustReasonId As Integer
#End Region

#Region "PrintLabelNo : System.Int32"
    Public Property PrintLabelNo As Integer
#End Region

#Region "AdjustTransCode : System.String"
    Public Property AdjustTransCode As String 
#End Region

#Region "RecordStatus : System.Int16"
    ''' <summary>
    ''' As on the item record, Short limits RecordStatus to -32768 through 32767.
    ''' </summary>
    Public Property RecordStatus As Short
#End Region

#Region "RecordSource : System.String"
    Public Property RecordSource As String 
#End Region

#Region "CompanyId : System.Int32"
    Public Property CompanyId As Integer
#End Region

#Region "IsReceiveOrShip : System.String"
    ''' <summary>
    ''' This flag is text rather than a Boolean, so any value is accepted.
    ''' </summary>
    Public Property IsReceiveOrShip As String 
#End Region

#Region "ReceiptNo : System.String"
    Public Property ReceiptNo As String 
#End Region

#Region "OtherTransactionId : System.Int32"
    ''' <summary>
    ''' A value of 0 here matches the Integer default, so an unset link cannot be told apart from an
    ''' id of 0.
    ''' </summary>
    Public Property OtherTransactionId As Integer
#End Region

End Class
