''' <summary>
''' Typed DataSet of the Asset Outstanding Report: one AssetOutstanding row for each checked-out
''' asset, with its holder and dates as the report shows them.
''' </summary>
Public Class dsAssetOutstandingItem
    Inherits DataSet

    ''' <summary>
    ''' The table is created with the DataSet, so the constructor can add it to Tables and callers
    ''' reach it without looking it up by name.
    ''' </summary>
    Public ReadOnly Property AssetOutstanding As New AssetOutstandingDataTable

    Public Sub New()
        Me.DataSetName = "dsAssetOutstandingItem"
        Me.Tables.Add(AssetOutstanding)
    End Sub

    Public Class AssetOutstandingDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("AssetOutstanding")
            ' Every column is typed String, so dates are kept as the text the caller gives them
            ' and sort as text, not by date.
            For Each strColumn As String In {"EmployeeName", "AssetTag", "AssetDescription", "CheckedOutDate", "AcquiredDate"}
                Me.Columns.Add(strColumn, GetType(String))
            Next
        End Sub

        Public Function NewAssetOutstandingRow() As AssetOutstandingRow
            ' The cast holds because NewRow builds its row through the NewRowFromBuilder override
            ' below.
            Return CType(Me.NewRow(), AssetOutstandingRow)
        End Function

        Public Sub AddAssetOutstandingRow(ByVal row As AssetOutstandingRow)
            Me.Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AssetOutstandingRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            ' This type matches the one NewRowFromBuilder creates, so the table reports the row
            ' type it actually makes.
            Return GetType(AssetOutstandingRow)
        End Function

    End Class

    Public Class AssetOutstandingRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

    End Class

End Class
