' Copies a shop's product hierarchy (ProductGroup, then ProductDept, then Products, with their
' prices and component groups available for reading) inside one MySQL connection and transaction
' that the caller owns. Every method builds its SQL by joining strings and runs it through the
' shared CDBUtil instance. New keys are taken as the table's Max + 1, or 1 when the table is
' empty. A row is copied by reading the column list with GetTableInfo and passing it to
' DuplicateNewProduct. Old-to-new product IDs are kept in the session temporary table
' MatchProductIDTemp, so CreateMatchProductAndNewProductIDTemp must run before
' InsertMatchProductID and UpdateProductComponentForProductSet, all on the same objCnn.
Imports POSMySQL.POSControl


Public Class DuplicateProductSQL
    ''' <summary>
    ''' Shared query runner used by every method: List returns a DataTable and sqlExecute runs a
    ''' statement, both within the given connection and transaction.
    ''' </summary>
    Private DBUtil As New CDBUtil
    ''' <summary>
    ''' True when any ProductGroup row has this ProductLevelID, including rows already marked
    ''' Deleted, because unlike the code checks below it applies no Deleted filter.
    ''' </summary>
    Public Function IsShopHasProduct(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal shopID As Integer) As Boolean
        Dim l_strSQL As String = "Select * From ProductGroup Where ProductLevelID =  " & shopID
        Dim tbResults As DataTable
        tbResults = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        If tbResults.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Creates a shop as a ProductLevel row with IsShop = 1 and opening hours of 08:00 and 22:00
    ''' today, plus a CompanyProfile row under the same ID with VAT 7, and returns that ID.
    ''' </summary>
    Public Function AddNewShop(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal shopName As String, ByVal shopTypeID As Integer) As Integer
        Dim OpenTime, CloseTime As DateTime
        OpenTime = New DateTime(Now.Year, Now.Month, Now.Day, 8, 0, 0)
        CloseTime = New DateTime(Now.Year, Now.Month, Now.Day, 22, 0, 0)
        Dim l_strSQL As String = "Select Count(ProductLevelID) as RecordCount, Max(ProductLevelID) + 1 as NewShopID  From ProductLevel "
        Dim tbResults As DataTable
        tbResults = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Dim newShopID As Integer
        ' The count check is needed because Max on an empty table yields NULL, and NULL + 1 stays
        ' NULL, which cannot be put into an Integer. With IDs 1, 2 and 5 present the new ID is 6.
        If tbResults.Rows(0).Item("RecordCount") = 0 Then
            newShopID = 1
        Else
            newShopID = tbResults.Rows(0).Item("NewShopID")
        End If
        l_strSQL = "Insert INTO ProductLevel(ProductLevelID, ProductLevelName, IsShop, ShopType, OpenHour, CloseHour) " & " Values( " & newShopID & ", " & GlobalVariable.strN & "'" & pRoMiSeUtil.pRoMiSeUtil.ReplaceSuitableStringForSQL(shopName) & "', 1, " & shopTypeID & ", " & pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(OpenTime) & ", " & pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(CloseTime) & ")"
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
        l_strSQL = "Insert INTO CompanyProfile(CompanyID, CompanyName, CompanyVAT) VALUES(" & newShopID & ", '" & pRoMiSeUtil.pRoMiSeUtil.ReplaceSuitableStringForSQL(shopName) & "', 7)"
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
        Return newShopID
    End Function

    ''' <summary>
    ''' Soft-deletes a shop's catalogue level by level: its groups, then the departments of those
    ''' groups, then the products of those departments. It stops early when a level has no rows.
    ''' </summary>
    Public Function DeleteAllProductFromShop(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal shopID As Integer) As Integer
        Dim l_strSQL As String = "Update ProductGroup Set Deleted = 1 Where ProductLevelID = " & shopID
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)

        ' No Deleted filter here, so groups marked deleted in an earlier run are included and
        ' their departments are marked again.
        l_strSQL = "Select ProductGroupID From ProductGroup Where ProductLevelID = " & shopID
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Dim index As Integer
        Dim strListID As String
        strListID = ""
        ' Builds a comma list such as "3, 7, 9, " from the group IDs.
        For index = 0 To tbResults.Rows.Count - 1
            strListID &= tbResults.Rows(index).Item("ProductGroupID") & ", "
        Next

        ' Leaving when there are no groups avoids sending "()" after IN, which MySQL rejects as
        ' invalid syntax.
        If strListID = "" Then Exit Function
        ' Drops the trailing ", " and wraps the list, so "3, 7, 9, " becomes "(3, 7, 9)" for the
        ' IN clause.
        strListID = "(" & Mid(strListID, 1, Len(strListID) - 2) & ")"

        l_strSQL = "Update ProductDept Set Deleted = 1 Where ProductGroupID IN " & strListID
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)

        l_strSQL = "Select ProductDeptID From ProductDept Where ProductGroupID IN " & strListID
        tbResults = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        strListID = ""
        For index = 0 To tbResults.Rows.Count - 1
            strListID &= tbResults.Rows(index).Item("ProductDeptID") & ", "
        Next

        ' Same guard for departments: with no departments there are no products to mark.
        If strListID = "" Then Exit Function
        strListID = "(" & Mid(strListID, 1, Len(strListID) - 2) & ")"

        l_strSQL = "Update Products Set Deleted = 1 Where ProductDeptID IN " & strListID
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' True when the shop has an active group with this code; deleted groups may reuse a code.
    ''' </summary>
    Public Function IsExistProductGroupCode(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal groupCode As String, ByVal shopID As Integer) As Boolean
        Dim l_strSQL As String = "Select ProductGroupID From ProductGroup Where ProductLevelID = " & shopID & " AND ProductGroupCode = " & GlobalVariable.strN & "'" & pRoMiSeUtil.pRoMiSeUtil.ReplaceSuitableStringForSQL(groupCode) & "' AND Deleted = 0 "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        If tbResults.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function IsExistProductDeptCode(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal deptCode As String, ByVal shopID As Integer) As Boolean
        ' Department codes are scoped to a shop by joining through ProductGroup, since ProductDept
        ' holds only the group ID.
        Dim l_strSQL As String = "Select pd.ProductDeptID From ProductGroup pg, ProductDept pd Where pg.ProductGroupID = pd.ProductGroupID AND pg.ProductLevelID = " & shopID & " AND  pd.ProductDeptCode = " & GlobalVariable.strN & "'" & pRoMiSeUtil.pRoMiSeUtil.ReplaceSuitableStringForSQL(deptCode) & "' AND pd.Deleted = 0 "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        If tbResults.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function IsExistProductCode(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal pCode As String, ByVal shopID As Integer) As Boolean
        ' Product codes need both joins, Products to ProductDept to ProductGroup, to reach the
        ' shop's ProductLevelID. Only active products count.
        Dim l_strSQL As String = " Select p.ProductID  From ProductGroup pg, ProductDept pd, Products p  Where p.ProductDeptID = pd.ProductDeptID AND pd.ProductGroupID = pg.ProductGroupID AND   pg.ProductLevelID = " & shopID & " And p.ProductCode = " & GlobalVariable.strN & "'" & pRoMiSeUtil.pRoMiSeUtil.ReplaceSuitableStringForSQL(pCode) & "' AND p.Deleted = 0 "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        If tbResults.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function GetAllProductGroup(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal shopID As Integer) As DataTable
        ' The three Get methods for the hierarchy return only active rows, one level at a time:
        ' groups of a shop, departments of a group, products of a department.
        Dim l_strSQL As String = "Select * From ProductGroup Where ProductLevelID = " & shopID & " AND Deleted = 0 "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Return tbResults
    End Function
    Public Function GetAllProductDept(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal groupID As Integer) As DataTable
        Dim l_strSQL As String = "Select * From ProductDept Where ProductGroupID = " & groupID & " AND Deleted = 0 "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Return tbResults
    End Function
    Public Function GetAllProducts(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal DeptID As Integer) As DataTable
        Dim l_strSQL As String = "Select * From Products Where ProductDeptID = " & DeptID & " AND Deleted = 0 "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Return tbResults
    End Function
    Public Function GetAllProductPrice(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal pID As Integer) As DataTable
        ' Prices and component groups are read without a Deleted filter.
        Dim l_strSQL As String = "Select * From ProductPrice Where ProductID = " & pID
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Return tbResults
    End Function
    Public Function GetAllPComponentGroup(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal pID As Integer) As DataTable
        Dim l_strSQL As String = "Select * From PComponentGroup Where ProductID = " & pID
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Return tbResults
    End Function
    Public Function GetAllProductComponent(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal pCompGroupID As Integer, ByVal newProductID As Integer) As DataTable
        ' The ProductID column is replaced by the newProductID literal, so the returned rows
        ' already point at the new product and can be inserted for it as they are. PComponentID
        ' and the other columns are kept unchanged.
        Dim l_strSQL As String = "Select PComponentID, " & newProductID & " as ProductID, MaterialID, MaterialAmount, " & _
         " UnitSmallID, ShowOnOrder, PGroupID, DataType From ProductComponent Where PGroupID = " & pCompGroupID
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)
        Return tbResults
    End Function

    ''' <summary>
    ''' Repoints component materials of a product set from old product IDs to their copies.
    ''' strPGroupID must already be a bracketed list such as "(4, 9)", because it is appended
    ''' straight after IN. MatchProductIDTemp must exist and be filled first.
    ''' </summary>
    Public Function UpdateProductComponentForProductSet(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal strPGroupID As String) As Integer
        ' Temporary tables, so that their DROP and CREATE do not commit the work already done in
        ' objTrans.
        Dim l_strSQL As String = "Drop Temporary Table If Exists MatchProductComponentTemp;"
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)

        l_strSQL = "Create Temporary Table If Not Exists MatchProductComponentTemp (PGroupID int Not Null, OldProductID int Not Null, NewProductID int Not Null); "
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)

        ' Takes a snapshot of every (group, old material, new material) pair before any update
        ' runs. With the mapping 12 to 40, a component in group 4 whose MaterialID is 12 yields
        ' the row (4, 12, 40).
        l_strSQL = "Insert INTO MatchProductComponentTemp(PGroupID, OldProductID, NewProductID) Select pc.PGroupID, pc.MaterialID, mt.NewProductID From ProductComponent pc, MatchProductIDTemp mt Where pc.MaterialID = mt.OldProductID AND pc.PGroupID IN " & strPGroupID
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)

        l_strSQL = "Select * From MatchProductComponentTemp "
        Dim tbResults As DataTable = Me.DBUtil.List(l_strSQL, objCnn, objTrans)

        Dim index As Integer
        ' One UPDATE per pair. The same material appearing twice in a group only repeats an
        ' identical update.
        For index = 0 To tbResults.Rows.Count - 1
            l_strSQL = "Update ProductComponent Set MaterialID = " & tbResults.Rows(index).Item("NewProductID") & " " & _
             "Where PGroupID = " & tbResults.Rows(index).Item("PGroupID") & " AND MaterialID = " & tbResults.Rows(index).Item("OldProductID")
            Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
        Next

        ' Dropping the table at the end leaves the session as it was, so the next call starts from
        ' an empty table.
        l_strSQL = "Drop Temporary Table If Exists MatchProductComponentTemp;"
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Dropping before creating means a mapping table left earlier on this connection is replaced
    ''' by an empty one rather than reused with stale pairs.
    ''' </summary>
    Public Function CreateMatchProductAndNewProductIDTemp(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction) As Integer
        Dim l_strSQL As String = "Drop Temporary Table If Exists MatchProductIDTemp;"
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)

        l_strSQL = "Create Temporary Table If Not Exists MatchProductIDTemp (OldProductID int Not Null, NewProductID int Not Null); "
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Call this after all component updates, since UpdateProductComponentForProductSet reads the
    ''' table.
    ''' </summary>
    Public Function DeleteMatchProductAndNewProductIDTemp(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction) As Integer
        Dim l_strSQL As String = "Drop Temporary Table If Exists MatchProductIDTemp;"
        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Records one old-to-new product pair. The temporary table has no key, so inserting the same
    ''' pair twice stores it twice.
    ''' </summary>
    Public Function InsertMatchProductID(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal oldProductID As Integer, ByVal newProductID As Integer) As Integer
        Dim l_strSQL As String = "Insert INTO MatchProductIDTemp(OldProductID, NewProductID) " & _
            " VALUES( " & oldProductID & ", " & newProductID & ")"

        Me.DBUtil.sqlExecute(l_strSQL, objCnn, objTrans)
    End Function

    Public Function GetTableInfo(ByVal TableName As String, ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction) As DataTable
        ' SHOW FIELDS returns one row per column; GenerateSQLForAdd reads its Field and Type
        ' columns. TableName is put into the SQL as it is.
        Dim strSQL As String = "Show FIELDS From " & TableName
        Dim tbResults As DataTable

        tbResults = Me.DBUtil.List(strSQL, objCnn, objTrans)
        Return tbResults
    End Function

    ''' <summary>
    ''' Returns a two-element string array: element 0 is the comma-joined column names and element 1
    ''' is the matching values in the same order. The key column gets newKeyID and the link column
    ''' gets linkColID, both matched case-insensitively. Nulls become NULL and all other values come
    ''' from addData, which must hold every column listed in TableStructure.
    ''' </summary>
    Public Function GenerateSQLForAdd(ByVal TableStructure As DataTable, ByVal addData As DataRow, ByVal strKeyName As String, ByVal newKeyID As Integer, ByVal strLinkColName As String, ByVal linkColID As Integer)
        Dim value(1) As String
        Dim KeyName(TableStructure.Rows.Count - 1) As String
        Dim KeyValue(TableStructure.Rows.Count - 1) As String
        Dim tempValue As String
        Dim usDateFormat As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Dim rowIdx As Integer
        Dim index As Integer = 0
        Dim tempDate As Date
        Dim tempSTRING As String

        For rowIdx = 0 To TableStructure.Rows.Count - 1
            If UCase(TableStructure.Rows(rowIdx).Item("Field")) = UCase(strKeyName) Then
                tempValue = newKeyID
            ElseIf UCase(TableStructure.Rows(rowIdx).Item("Field")) = UCase(strLinkColName) Then
                tempValue = linkColID
            ElseIf IsDBNull(addData.Item(TableStructure.Rows(rowIdx).Item("Field"))) Then
                tempValue = "NULL"
            Else
                'Analyze data type
                If TableStructure.Rows(rowIdx).Item("Type") = "datetime" Then
                    tempDate = addData.Item(TableStructure.Rows(rowIdx).Item("Field"))
                    ' An ODBC timestamp escape, with the date formatted in the invariant culture
                    ' so the text does not depend on the machine's regional settings.
                    tempValue = "{ ts '" & tempDate.ToString("yyyy-MM-dd HH:mm:ss", usDateFormat) & "' }"
                ElseIf TableStructure.Rows(rowIdx).Item("Type") = "date" Then
                    tempDate = addData.Item(TableStructure.Rows(rowIdx).Item("Field"))
                    tempValue = "{ d '" & tempDate.ToString("yyyy-MM-dd", usDateFormat) & "' }"
                Else
                    ' Numbers and text alike are converted to a string and quoted, so 12.5 is sent
                    ' as '12.5' and MySQL converts it to the column type.
                    tempSTRING = addData.Item(TableStructure.Rows(rowIdx).Item("Field"))
                    tempValue = "'" & (pRoMiSeUtil.pRoMiSeUtil.ReplaceSuitableStringForSQL(tempSTRING)) & "'"
                End If
            End If
            KeyName(index) = TableStructure.Rows(rowIdx).Item("Field")
            KeyValue(index) = tempValue
            index += 1
        Next
        value(0) = String.Join(",", KeyName)
        value(1) = String.Join(",", KeyValue)

        Return value
    End Function

    ''' <summary>
    ''' Inserts a copy of AddData into TableName under a freshly chosen key, with the link column
    ''' set to linkColID, and returns the new key. On any error it shows a message box and returns
    ''' -1 without rethrowing, so the caller must check for -1 before committing objTrans.
    ''' </summary>
    Public Function DuplicateNewProduct(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, ByVal AddData As DataRow, ByVal TableName As String, ByVal keyName As String, ByVal linkColName As String, ByVal linkColID As Integer, ByVal tableInfo As DataTable) As Integer
        Dim Values As DataTable, fList(1) As String
        Dim sqlAccess As String
        Dim strSQL As String
        Dim newID As Integer
        Try
            ' The same Max + 1 rule as AddNewShop, applied to any table and key column; both names
            ' go into the SQL as they are.
            strSQL = "Select Count(" & keyName & ") as RecordCount, Max(" & keyName & ") + 1 as NewID  From " & TableName
            Values = Me.DBUtil.List(strSQL, objCnn, objTrans)
            If Values.Rows(0).Item("RecordCount") = 0 Then
                newID = 1
            Else
                newID = Values.Rows(0).Item("NewID")
            End If

            fList = GenerateSQLForAdd(tableInfo, AddData, keyName, newID, linkColName, linkColID)

            sqlAccess = "Insert INTO " & TableName & " (" & fList(0) & ") values (" & fList(1) & ")"
            If Trim(sqlAccess) <> "" Then
                Me.DBUtil.sqlExecute(sqlAccess, objCnn, objTrans)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try

        Return newID
    End Function
End Class
