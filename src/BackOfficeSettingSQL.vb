Imports MySql.Data.MySqlClient
Imports POSMySQL

Namespace BackOfficeSettingSQL
    Public Module BackOfficeSettingSQL
        ''' <summary>
        ''' Lists every shop level, ordered by ProductLevelID, on the connection the caller
        ''' supplies.
        ''' </summary>
        Public Function ListAllShopData(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
            Return dbUtil.List("SELECT ProductLevelID, ProductLevelCode, ProductLevelName FROM ProductLevel ORDER BY ProductLevelID", objCnn)
        End Function

        ''' <summary>
        ''' The LEFT JOIN keeps shops that have no BuzzeBeeShopConfig row, and for those shops
        ''' BuzzeBee_BranchID comes back as DBNull.
        ''' </summary>
        Public Function ListBuzzeBeeShopConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
            Return dbUtil.List("SELECT a.ProductLevelID, a.ProductLevelCode, a.ProductLevelName, b.BuzzeBee_BranchID " & _
                "FROM ProductLevel a LEFT JOIN BuzzeBeeShopConfig b ON a.ProductLevelID = b.ProductLevelID ORDER BY a.ProductLevelID", objCnn)
        End Function

        ''' <summary>
        ''' Upserts one shop's branch ID on the caller's transaction. It never commits, so the
        ''' caller decides whether to commit or roll back several shops together.
        ''' </summary>
        Public Sub UpdateBuzzeBeeShopConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal objTrans As MySqlTransaction, _
                ByVal intProductLevelID As Integer, ByVal strBuzzeBeeBranchID As String, ByVal intStaffID As Integer, ByVal strUpdateDate As String)
            ' When a unique key already exists, ON DUPLICATE KEY UPDATE turns the insert into an
            ' update of branch, date and staff.
            Dim objCmd As New MySqlCommand("INSERT INTO BuzzeBeeShopConfig (ProductLevelID, BuzzeBee_BranchID, UpdateDate, UpdateStaffID) " & _
                "VALUES (@ProductLevelID, @BranchID, @UpdateDate, @StaffID) ON DUPLICATE KEY UPDATE " & _
                "BuzzeBee_BranchID = VALUES(BuzzeBee_BranchID), UpdateDate = VALUES(UpdateDate), UpdateStaffID = VALUES(UpdateStaffID)", objCnn, objTrans)
            objCmd.Parameters.AddWithValue("@ProductLevelID", intProductLevelID)
            ' Because the value is sent as a parameter, quotes and backslashes are stored exactly
            ' as typed.
            objCmd.Parameters.AddWithValue("@BranchID", strBuzzeBeeBranchID)
            objCmd.Parameters.AddWithValue("@UpdateDate", strUpdateDate)
            objCmd.Parameters.AddWithValue("@StaffID", intStaffID)
            objCmd.ExecuteNonQuery()
        End Sub
    End Module
End Namespace
