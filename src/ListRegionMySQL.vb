Imports MySql.Data.MySqlClient

''' <summary>
''' Regions, their shops and the data types a program may send. Shop lists are ordered by
''' RegionID, because the forms group consecutive rows of one region.
''' </summary>
Public Class ListRegionMySQL
    Private Const ShopColumns As String = "Select pr.RegionID, pr.RegionName, pl.ProductLevelID, pl.ProductLevelName, pr.IPAddress, pr.DatabaseName " & _
                                          "From ProductRegion pr, ProductLevel pl Where pr.ProductLevelID = pl.ProductLevelID AND pl.Deleted = 0 "

    Public Function ListDataTypeFor(objCnn As MySqlConnection, dataTypeFor As Integer) As DataTable
        Dim strSQL As String = "Select tt.DataTypeID, tt.DataTypeName, tt.DataTypeDescription From TransferDataTypeFor tf, TransferDataType tt " & _
                               "Where tf.DataTypeFor = @p0 AND tf.DataTypeID = tt.DataTypeID Order by tt.DataTypeID "
        Return ListSQL(strSQL, objCnn, Nothing, dataTypeFor)
    End Function

    ''' <summary>
    ''' regionIDList is a list such as "1, 3".
    ''' </summary>
    Public Function ListShopNameInRegion(objCnn As MySqlConnection, regionIDList As String) As DataTable
        Dim ids() As Object = IDList(regionIDList)
        Return ListSQL(ShopColumns & "AND pr.RegionID IN (" & ParameterList(0, ids.Length) & ") Order by pr.RegionID, pl.ProductLevelID ", objCnn, Nothing, ids)
    End Function

    Public Function ListShopNameNotInCurrentRegion(objCnn As MySqlConnection, regionID As Integer) As DataTable
        Return ListSQL(ShopColumns & "AND pr.RegionID <> @p0 Order by pr.RegionID, pl.ProductLevelID ", objCnn, Nothing, regionID)
    End Function

    ''' <summary>
    ''' Shops of the region that have at least one terminal with a database of its own.
    ''' </summary>
    Public Function ListShopInRegionHasDatabaseAtTerminal(objCnn As MySqlConnection, regionID As Integer) As DataTable
        Dim strSQL As String = "Select Distinct pl.ProductLevelID, pl.ProductLevelName From ProductRegion pr, ProductLevel pl, ComputerName c " & _
                               "Where pr.RegionID = @p0 AND pr.ProductLevelID = pl.ProductLevelID AND pl.Deleted = 0 AND " & _
                               " c.ProductLevelID = pl.ProductLevelID AND c.DatabaseName <> '' Order by pl.ProductLevelID "
        Return ListSQL(strSQL, objCnn, Nothing, regionID)
    End Function

    ''' <summary>
    ''' True when the computer is a terminal of a shop in the region.
    ''' </summary>
    Public Function IsComputerAccessShopInRegion(objCnn As MySqlConnection, regionID As Integer, computerID As Integer) As Boolean
        Dim strSQL As String = "Select c.ComputerID From ComputerName c, ProductRegion pr " & _
                               "Where c.ComputerID = @p0 AND c.ProductLevelID = pr.ProductLevelID AND pr.RegionID = @p1 "
        Return ListSQL(strSQL, objCnn, Nothing, computerID, regionID).Rows.Count > 0
    End Function
End Class
