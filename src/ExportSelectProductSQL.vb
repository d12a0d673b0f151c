#Region " Option "
Option Strict Off
Option Explicit On
#End Region

#Region " Imports "
Imports MySql.Data.MySqlClient
#End Region

''' <summary>
''' Builds MySQL statements, run through a shared CDBUtil helper, that pick products for export and
''' stage them in working tables whose names end with GlobalVariable.LoginComputerID. The List
''' functions feed a cascade of picks (shop, then group, then department, then product), where -1
''' means no filter. CreateSelectProductCodeTemp must run before selected codes and shops are
''' stored. CreateExportSelectProductDataTemp must run before those codes are resolved into
''' ExportSelectedProductData rows. The last three queries report on the staged rows and on
''' selections that did not resolve.
''' </summary>
Public Class ExportSelectProductSQL

#Region " Variables "
    ''' <summary>
    ''' Shared by every method; List returns a DataTable and sqlExecute runs a statement, both on
    ''' the connection passed in.
    ''' </summary>
    Private DBUtil As New POSMySQL.POSControl.CDBUtil
#End Region

#Region " Public Function "

    ''' <summary>
    ''' Includes ProductLevelID 1 even when it is not flagged IsShop, whereas
    ''' ListProductLevelForExportSelectProduct always leaves ID 1 out.
    ''' </summary>
    Public Function GetAllShopIncludeMainShop(ByVal objCnn As MySqlConnection) As DataTable

        Dim objRS As DataTable, strSql As String

        strSql = "Select ProductLevelID, ProductLevelName From ProductLevel Where Deleted = 0 AND (IsShop = 1 OR ProductLevelID = 1) "
        objRS = DBUtil.List(strSql, objCnn)
        Return objRS

    End Function

    ''' <summary>
    ''' Ties on ProductLevelOrder fall back to code, then name.
    ''' </summary>
    Public Function ListProductLevelForExportSelectProduct(ByVal objCnn As MySqlConnection) As System.Data.DataTable
        Dim objRS As DataTable, strSql As String

        strSql = "Select ProductLevelID, ProductLevelName, ProductLevelCode " & _
            "From ProductLevel Where Deleted = 0 AND IsShop = 1 AND ProductLevelID <> 1 Order by ProductLevelOrder, ProductLevelCode, ProductLevelName "

        objRS = DBUtil.List(strSql, objCnn)
        Return objRS
    End Function

    ''' <summary>
    ''' Skips deleted groups and groups with AddingFromBranch set; shopID is concatenated into the
    ''' SQL as a number.
    ''' </summary>
    Public Function ListProductGroupForExportSelectProduct(ByVal objCnn As MySqlConnection, ByVal shopID As Integer) As System.Data.DataTable
        Dim objRS As DataTable, strSql As String

        strSql = "Select ProductGroupID, ProductGroupName, ProductGroupCode " & _
            "From ProductGroup Where Deleted = 0 AND ProductLevelID = " & shopID & _
            " AND AddingFromBranch = 0 Order by ProductGroupOrdering, ProductGroupCode, ProductGroupName "

        objRS = DBUtil.List(strSql, objCnn)
        Return objRS
    End Function

    ''' <summary>
    ''' groupID -1 lists every department of the shop's qualifying groups. The join also drops
    ''' departments whose parent group is deleted or AddingFromBranch. Sorting by group fields first
    ''' keeps departments clustered under their group.
    ''' </summary>
    Public Function ListProductDeptForExportSelectProduct(ByVal objCnn As MySqlConnection, _
            ByVal shopID As Integer, ByVal groupID As Integer) As System.Data.DataTable
        Dim objRS As DataTable, strSql As String, strWhereGroup As String

        ' For example, groupID 5 gives " AND pd.ProductGroupID = 5 "; the padding spaces stop the
        ' clause from running into "Order by".
        If groupID = -1 Then
            strWhereGroup = " "
        Else
            strWhereGroup = " AND pd.ProductGroupID = " & groupID & " "
        End If

        strSql = "Select pd.ProductDeptID, pd.ProductDeptCode, pd.ProductDeptName " & _
               "From ProductGroup pg, ProductDept pd Where pg.Deleted = 0 AND pg.ProductLevelID = " & shopID & _
               " AND pg.AddingFromBranch = 0 AND  pd.ProductGroupID = pg.ProductGroupID AND pd.Deleted = 0 AND pd.AddingFromBranch = 0 " & strWhereGroup & _
                "Order by pg.ProductGroupOrdering, pg.ProductGroupCode, pg.ProductGroupName, " & _
                " pd.ProductDeptOrdering, pd.ProductDeptCode, pd.ProductDeptName"

        objRS = DBUtil.List(strSql, objCnn)
        Return objRS
    End Function

    ''' <summary>
    ''' groupID and deptID filter independently, so a deptID outside groupID returns nothing.
    ''' Joining ProductSet to ProductType supplies ComponentLevel and drops products with no
    ''' matching type.
    ''' </summary>
    Public Function ListProductForExportSelectProduct(ByVal objCnn As MySqlConnection, _
        ByVal shopID As Integer, ByVal groupID As Integer, ByVal deptID As Integer) As System.Data.DataTable
        Dim objRS As DataTable, strSql As String, strWhereDept As String, strWhereGroup As String

        If groupID = -1 Then
            strWhereGroup = " "
        Else
            strWhereGroup = " AND pd.ProductGroupID = " & groupID & " "
        End If

        If deptID = -1 Then
            strWhereDept = " "
        Else
            strWhereDept = " AND p.ProductDeptID = " & deptID & " "
        End If

        strSql = "Select p.ProductID, p.ProductCode, p.ProductName, p.ProductSet, pt.ComponentLevel " & _
              "From ProductGroup pg, ProductDept pd, Products p, ProductType pt Where pg.Deleted = 0 AND pg.ProductLevelID = " & shopID & _
              " AND pg.AddingFromBranch = 0 AND  pd.ProductGroupID = pg.ProductGroupID AND pd.Deleted = 0 AND pd.AddingFromBranch = 0 " & _
              "AND  p.ProductDeptID = pd.ProductDeptID AND p.Deleted = 0 AND p.AddingFromBranch = 0 " & _
              "AND  p.ProductSet = pt.ProductTypeID " & strWhereDept & strWhereGroup & _
              "Order by pg.ProductGroupOrdering, pg.ProductGroupCode, pg.ProductGroupName,  pd.ProductDeptOrdering, pd.ProductDeptCode, pd.ProductDeptName, " & _
                " p.ProductOrdering, p.ProductCode, p.ProductName "

        objRS = DBUtil.List(strSql, objCnn)
        Return objRS
    End Function

    ''' <summary>
    ''' Joins the shop's staged ProductIDs into an IN-list string: rows 12 and 40 give "12, 40, ",
    ''' which is trimmed to "12, 40". Returns "" when nothing is staged.
    ''' </summary>
    Public Function ListGroupOfProductIDFromExportSelectProductDataTemp(ByVal objCnn As MySqlConnection, ByVal shopID As Integer) As String
        Dim strGroup As String, mRowCount As Integer, objRS As DataTable, strSql As String

        strSql = "Select ProductID From ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " Where ProductLevelID = " & shopID
        objRS = DBUtil.List(strSql, objCnn)
        strGroup = ""
        For mRowCount = 0 To objRS.Rows.Count - 1
            strGroup = strGroup & objRS.Rows(mRowCount).Item("ProductID") & ", "
        Next mRowCount

        If strGroup = "" Then
            Return ""
        Else
            Return Mid(strGroup, 1, Len(strGroup) - 2)
        End If

    End Function

    ''' <summary>
    ''' Dropping first means no leftover rows or old schema survive. The index is added on
    ''' ProductCode, the column that the report joins match on. No value is returned, so callers get
    ''' 0.
    ''' </summary>
    Public Function CreateExportSelectProductDataTemp(ByVal objCnn As MySqlConnection) As Integer
        Dim strSql As String

        strSql = "Drop Table If Exists ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)

        strSql = "Create Table If Not Exists ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " (ProductLevelID int NOT NULL, " & _
            "ProductID int NOT NULL, ProductCode varchar(50) NULL,  " & _
            " ProductName varchar(200) NULL, ProductSetType int NOT NULL, ComponentLevel int NOT NULL); "
        DBUtil.sqlExecute(strSql, objCnn)

        strSql = "ALTER TABLE ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " ADD INDEX ProductCodeIndex (ProductCode);"
        DBUtil.sqlExecute(strSql, objCnn)
    End Function

    ''' <summary>
    ''' Does nothing when the table is absent, because of If Exists.
    ''' </summary>
    Public Function DropExportSelectProductDataTemp(ByVal objCnn As MySqlConnection) As Integer
        Dim strSql As String

        strSql = "Drop Table If Exists ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)

    End Function

    ''' <summary>
    ''' Keeps the table and its index, so the table must already exist.
    ''' </summary>
    Public Function ClearDataInExportSelectProductDataTemp(ByVal objCnn As MySqlConnection) As Integer
        Dim strSql As String

        strSql = "Delete From ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)
    End Function


    ''' <summary>
    ''' Matches each staged code to Products, then follows department and group to the owning shop.
    ''' A row is kept only when that shop is in groupOfSelectShop, a comma-separated ID list. An
    ''' empty list becomes "= -1" instead of an invalid "IN ()". A code shared by products in
    ''' several selected shops yields one row per product, and no Deleted filters apply here.
    ''' </summary>
    Public Function InsertDataIntoExportSelectProductDataTempFromSelectProductCodeTemp(ByVal objCnn As MySqlConnection, ByVal groupOfSelectShop As String) As Integer
        Dim strSql As String, strWhereShop As String

        If groupOfSelectShop = "" Then
            strWhereShop = " AND pg.ProductLevelID = -1 "
        Else
            strWhereShop = " AND pg.ProductLevelID IN (" & groupOfSelectShop & ") "
        End If

        strSql = "Insert INTO ExportSelectedProductData" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & "(ProductLevelID, ProductID, ProductCode,  ProductName, ProductSetType, ComponentLevel) " & _
            "Select pg.ProductLevelID, p.ProductID, p.ProductCode, p.ProductName, p.ProductSet,  pt.ComponentLevel " & _
            "From SelectedProductCode" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & _
            " sp, Products p, ProductDept pd, ProductGroup pg,  ProductType pt " & _
            "Where sp.ProductCode = p.ProductCode AND p.ProductDeptId = pd.ProductDeptID AND " & _
            " pd.ProductGroupID = pg.ProductGroupID AND p.ProductSet = pt.ProductTypeID " & strWhereShop

        DBUtil.sqlExecute(strSql, objCnn)

    End Function

    ''' <summary>
    ''' SelectedProductShop stores each shop with its index in the input array, which the reports
    ''' sort by.
    ''' </summary>
    Public Function CreateSelectProductCodeTemp(ByVal objCnn As MySqlConnection) As Integer
        Dim strSql As String

        strSql = "Drop Table If Exists SelectedProductCode" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)
        strSql = "Create Table If Not Exists SelectedProductCode" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " (ProductCode varchar(50) NULL); "
        DBUtil.sqlExecute(strSql, objCnn)

        strSql = "Drop Table If Exists SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)
        strSql = "Create Table If Not Exists SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " (ShopID int NOT NULL, ShopOrdering int NOT NULL); "
        DBUtil.sqlExecute(strSql, objCnn)

    End Function

    Public Function DropSelectProductCodeTemp(ByVal objCnn As MySqlConnection) As Integer
        Dim strSql As String

        strSql = "Drop Table If Exists SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)

        strSql = "Drop Table If Exists SelectedProductCode" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)
    End Function

    Public Function ClearDataInSelectProductCodeTemp(ByVal objCnn As MySqlConnection) As Integer
        Dim strSql As String

        strSql = "Delete From SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)

        strSql = "Delete From SelectedProductCode" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(strSql, objCnn)
    End Function

    ''' <summary>
    ''' Entries of -1 are skipped but still use up their index, so {3, -1, 7} inserts (3, 0) and (7,
    ''' 2). An empty array, or one holding only -1, exits before any SQL is built, so no empty
    ''' VALUES list is sent.
    ''' </summary>
    Public Function InsertDataIntoSelectProductShopTemp(ByVal objCnn As MySqlConnection, ByVal selShopID() As Integer) As Integer
        Dim mCount As Integer, strValue As String, strSql As String

        If selShopID.Length = 0 Then Exit Function

        strValue = ""
        For mCount = 0 To selShopID.Length - 1
            If selShopID(mCount) <> -1 Then
                strValue = strValue & "(" & selShopID(mCount) & ", " & mCount & "), "
            End If
        Next mCount
        If strValue = "" Then Exit Function
        strValue = Mid(strValue, 1, Len(strValue) - 2)

        strSql = "Insert INTO SelectedProductShop" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " (ShopID, ShopOrdering) VALUES " & _
            strValue & "; "
        DBUtil.sqlExecute(strSql, objCnn)

    End Function

    Public Function InsertDataIntoSelectProductCodeTemp(ByVal objCnn As MySqlConnection, ByVal selProductCode() As String) As Integer
        Dim mCount As Integer, strValue As String, strSql As String

        If selProductCode.Length = 0 Then Exit Function

        Using objCmd As MySqlCommand = New MySqlCommand()
            objCmd.Connection = objCnn
            strValue = ""
            For mCount = 0 To selProductCode.Length - 1
                strValue = strValue & "(@ProductCode" & mCount & "), "
                objCmd.Parameters.AddWithValue("@ProductCode" & mCount, selProductCode(mCount))
            Next mCount
            strValue = Mid(strValue, 1, Len(strValue) - 2)

            strSql = "Insert INTO SelectedProductCode" & _
                Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " (ProductCode) VALUES " & _
                strValue & "; "
            objCmd.CommandText = strSql
            objCmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Finds the distinct non-deleted material codes of the given ProductIDs and deletes them from
    ''' SelectedProductCode. It then reinserts them, so each material appears once even if it was
    ''' already selected. The ID list must be non-empty. When no materials are found, the method
    ''' exits without touching the table.
    ''' </summary>
    Public Function Insert2ndComponentProductIntoSelectProductCodeTemp(ByVal objCnn As MySqlConnection, ByVal groupOf2ndComLvProductID As String) As Integer
        Dim mCount As Integer, strValue As String, strSql As String, objRS As DataTable
        Dim mProductCodeList() As String

        strSql = "Select Distinct p2.ProductCode From Products p, ProductComponent pc, Products p2 Where p.ProductID = pc.ProductID AND p.ProductID IN (" & groupOf2ndComLvProductID & ") AND " & _
            " p2.ProductID = pc.MaterialID AND p2.Deleted = 0 "
        objRS = DBUtil.List(strSql, objCnn)
        strValue = ""
        ' ReDim to -1 gives a zero-length array, which the loop grows one slot per row.
        ReDim mProductCodeList(-1)
        For mCount = 0 To objRS.Rows.Count - 1
            strValue = strValue & "@ProductCode" & mCount & ", "
            ' Preserve keeps the earlier codes, so index mCount always matches parameter
            ' @ProductCode & mCount.
            ReDim Preserve mProductCodeList(mProductCodeList.Length)
            mProductCodeList(mProductCodeList.Length - 1) = objRS.Rows(mCount).Item("ProductCode")
        Next mCount

        If strValue = "" Then Exit Function
        strValue = Mid(strValue, 1, Len(strValue) - 2)

        strSql = " Delete From SelectedProductCode" & _
            Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " Where ProductCode In (" & strValue & ") "
        Using objCmd As MySqlCommand = New MySqlCommand(strSql, objCnn)
            For mCount = 0 To mProductCodeList.Length - 1
                objCmd.Parameters.AddWithValue("@ProductCode" & mCount, mProductCodeList(mCount))
            Next mCount
            objCmd.ExecuteNonQuery()
        End Using

        ' Reuses the same array, so the insert's parameter numbering matches the delete's.
        InsertDataIntoSelectProductCodeTemp(objCnn, mProductCodeList)

    End Function

    ''' <summary>
    ''' Only shops present in SelectedProductShop appear, sorted by selection order and then
    ''' ProductCode; shopID -1 returns every selected shop.
    ''' </summary>
    Public Function ListExportSelectedProductDetail(ByVal objCnn As MySqlConnection, ByVal shopID As Integer) As System.Data.DataTable

        Dim objRS As DataTable, strSql As String, strWhereShop As String

        If shopID <> -1 Then
            strWhereShop = " AND pl.ProductLevelID = " & shopID & " "
        Else
            strWhereShop = " "
        End If

        strSql = "Select pl.ProductLevelName as ShopName, es.* From ProductLevel pl, SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & _
            " ss,  ExportSelectedProductData" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & _
            " es Where ss.ShopID = es.ProductLevelID AND pl.ProductLevelID = ss.ShopID " & strWhereShop & _
            "Order by ss.ShopOrdering, pl.ProductLevelID, es.ProductCode "

        objRS = DBUtil.List(strSql, objCnn)
        Return objRS

    End Function

    ''' <summary>
    ''' The first join has no key relation, so every shop pairs with every non-empty staged code.
    ''' The LEFT JOIN with IS NULL then keeps only the pairs that have no export row. For example, 2
    ''' shops and 3 codes with 4 matches return 2 rows.
    ''' </summary>
    Public Function ListProductCodeNotInSelectedShop(ByVal objCnn As MySqlConnection, ByVal shopID As Integer) As System.Data.DataTable
        Dim objRS As DataTable, strSql As String, strWhereShop As String

        If shopID <> -1 Then
            strWhereShop = " AND pl.ProductLevelID = " & shopID & " "
        Else
            strWhereShop = " "
        End If

        strSql = "Select pl.ProductLevelName as ShopName, ss.ShopID, p.ProductCode " & _
            "From ProductLevel pl INNER JOIN SelectedProductCode" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " p  ON p.ProductCode <> '' AND pl.ProductLevelID <> 0 " & _
            " INNER JOIN SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " ss ON pl.ProductLevelID = ss.ShopID " & _
            " LEFT OUTER JOIN ExportSelectedProductData" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " es ON p.ProductCode = es.ProductCode AND " & _
            " ss.ShopID = es.ProductLevelID Where es.ProductCode IS NULL " & strWhereShop & _
            "Order by ss.ShopOrdering, pl.ProductLevelID, p.ProductCode "

        objRS = DBUtil.List(strSql, objCnn)
        Return objRS

    End Function

    ''' <summary>
    ''' List the product from 2nd component level product but its material product is not in the same shop
    ''' </summary>
    Public Function List2ndComponentLevelProductNotInSameShop(ByVal objCnn As MySqlConnection, ByVal shopID As Integer) As System.Data.DataTable
        ' Returns one row per outside material, but only the parent's code and name are selected,
        ' so a parent product repeats. Rows are ordered by the material's code, p.ProductCode,
        ' within each shop.
        Dim objRS As DataTable, strSql As String, strWhereShop As String

        If shopID <> -1 Then
            strWhereShop = " AND es.ProductLevelID = " & shopID & " "
        Else
            strWhereShop = " "
        End If
        strSql = "Select pl.ProductLevelName as ShopName, es.ProductLevelID as ShopID, es.ProductCode, es.ProductName From ExportSelectedProductData" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & _
            " es, ProductComponent pc, " & _
            " Products p, ProductDept pd, ProductGroup pg, ProductLevel pl, " & _
            " SelectedProductShop" & Global.pRoMiSe_ManageData.GlobalVariable.LoginComputerID & " ss Where es.ComponentLevel = 2 AND es.ProductID = pc.ProductID AND " & _
           " pc.MaterialID = p.ProductID AND p.Deleted = 0 AND p.ProductDeptID = pd.ProductDeptID AND " & _
           " pd.ProductGroupID = pg.ProductGroupID AND pg.ProductLevelID <> es.ProductLevelID AND " & _
           " pl.ProductLevelID = es.ProductLevelID AND es.ProductLevelID = ss.ShopID " & strWhereShop & _
           "Order by ss.ShopOrdering, p.ProductCode "
        objRS = DBUtil.List(strSql, objCnn)
        Return objRS
    End Function

#End Region

End Class
