' Two shared lookups on the asset table, each opening its own connection from gConnectionString
' and binding its input as a SQL parameter. GetAssetDetail joins asset to item and returns the id,
' tag and item description for one asset_id as a DataTable. GetAssetID looks up an asset by its
' tag, returns the id, and passes the disposed and checked-out flags back through ByRef arguments.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsasset

#Region "Methods"

    ''' <summary>
    ''' Gets a table containing the asset detail for an asset_id
    ''' </summary>
    ''' <param name="asset_id">The Asset id</param>
    ''' <returns>DataTable</returns>
    Friend Shared Function GetAssetDetail(asset_id As Integer) As DataTable
        Dim dtAssetDetail As DataTable
        Try
            Dim strSQL As String = "SELECT [asset].[asset_id], [asset].[asset_tag], [item].[description] FROM [asset] " & _
               " inner join [item]  " & _
               " on [asset].item_id = [item].item_id " & _
               "WHERE [asset_id] = @asset_id"
            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.Parameters.AddWithValue("@asset_id", asset_id)
                    Using objAdapter As New SqlDataAdapter(objCommand)
                        ' The table is named "asset_transactions". If no asset has this id, Fill
                        ' still creates the three columns, so the caller gets an empty table
                        ' rather than Nothing.
                        dtAssetDetail = New DataTable("asset_transactions")
                        objAdapter.Fill(dtAssetDetail)
                    End Using
                End Using
                objConnection.Close()
            End Using
        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' the InnerException.
            Throw New ApplicationException("clsasset.GetAssetDetail: Error retrieving data from table ""asset"": " & ex.Message, ex)
        End Try
        Return dtAssetDetail
    End Function
    ''' <summary>
    ''' Gets the asset's ID and status flags from the asset_tag
    ''' </summary>
    ''' <param name="strAssetTag">The asset_tag to find</param>
    ''' <param name="strIsDisposed">returns whether the asset is disposed</param>
    ''' <param name="strIsCheckedOut">returns whether the asset is checked out</param>
    Friend Shared Function GetAssetID(strAssetTag As String, _
                                      ByRef strIsDisposed As String, _
                                      ByRef strIsCheckedOut As String) As Integer
        Dim strSQL As String = "SELECT asset_id, is_disposed, is_checked_out, record_status FROM asset " & _
                                "WHERE (asset_tag = @asset_tag)"
        ' This starts at 0, so a tag that matches no row returns 0 and leaves both ByRef flags as
        ' the caller passed them.
        Dim intAssetID As Integer
        Dim intRecordStatus As Integer
        ' Unlike GetAssetDetail, this method has no Catch, so errors reach the caller as raised.
        Using objConnection As New SqlConnection(gConnectionString)
            Dim objCommand As New SqlCommand(strSQL, objConnection)
            objConnection.Open()
            With objCommand
                .Parameters.AddWithValue("@asset_tag", strAssetTag).Value = strAssetTag
            End With

            Dim readAsset As SqlDataReader = objCommand.ExecuteReader()

            ' If several rows share the tag, each row overwrites the values from the one before,
            ' so the last row read wins.
            While readAsset.Read
                intAssetID = CInt(readAsset.Item("asset_id"))
                strIsDisposed = CStr(readAsset.Item("is_disposed"))
                strIsCheckedOut = CStr(readAsset.Item("is_checked_out"))
                intRecordStatus = CInt(readAsset.Item("record_status"))
            End While

            readAsset.Close()
            objConnection.Close()
        End Using
        Return intAssetID
    End Function


#End Region

End Class
