#Region " Option "
Option Strict Off
Option Explicit On
#End Region

#Region " Imports "
Imports MySql.Data.MySqlClient
#End Region

''' <summary>
''' Writes import records to ImportLog and ImportLogDetail through a CDBUtil helper, and reads them
''' back joined to Staffs. InsertImportLog picks and returns the new ImportLogID, which
''' InsertImportLogDetail takes for its detail rows. The two GetImportLogDetail overloads differ
''' only in whether an ImportTime range is applied.
''' </summary>
Public Class ImportLogMySQLClass
#Region " Variables "
    Private DBUtil As POSMySQL.POSControl.CDBUtil = New POSMySQL.POSControl.CDBUtil
#End Region

#Region "Public functions and sub"
    ''' <summary>
    ''' The new ID is Max(ImportLogID) + 1. The text fields are bound as parameters, but exportDate
    ''' goes into the SQL verbatim, so it must already be a MySQL literal. ImportTime is the current
    ''' local time.
    ''' </summary>
    Public Function InsertImportLog(ByVal objCnn As MySqlConnection, ByVal importFrom As String, _
        ByVal importTo As String, ByVal productLevelFrom As Integer, ByVal productLevelTo As Integer, _
        ByVal staffID As Integer, ByVal importText As String, _
        ByVal exportDate As String, ByVal exportStaffID As Integer) As Integer
        Dim objRS As DataTable, insertID As Integer, strSql As String

        strSql = "Select Max(ImportLogID) + 1 as NewID, Count(ImportLogID) as NumRow From ImportLog "
        objRS = DBUtil.List(strSql, objCnn)
        ' NumRow is tested instead of NewID because Max over an empty table is NULL, which comes
        ' back as DBNull; the empty case yields ID 1.
        If objRS.Rows(0).Item("NumRow") = 0 Then
            insertID = 1
        Else
            insertID = objRS.Rows(0).Item("NewID")
        End If

        strSql = "Insert INTO ImportLog" & _
            "(ImportLogID, ImportFrom, ImportTo, ImportDetail, ImportTime, StaffID, FromProductLevelID, " & _
            " ToProductLevelID, ExportDate, ExportStaffID ) VALUES(" & insertID & ", " & _
            "@ImportFrom, @ImportTo, @ImportDetail, " & pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(Now) & ", " & staffID & _
            ", " & productLevelFrom & ", " & productLevelTo & ", " & _
            exportDate & ", " & exportStaffID & " )"
        Using objCmd As MySqlCommand = New MySqlCommand(strSql, objCnn)
            objCmd.Parameters.AddWithValue("@ImportFrom", importFrom)
            objCmd.Parameters.AddWithValue("@ImportTo", importTo)
            objCmd.Parameters.AddWithValue("@ImportDetail", importText)
            objCmd.ExecuteNonQuery()
        End Using
        Return insertID

    End Function

    Public Function InsertImportLogDetail(ByVal objCnn As MySqlConnection, ByVal importLogID As Integer, _
        ByVal importType As Integer) As Integer
        Dim strSql As String

        strSql = "Insert INTO ImportLogDetail" & _
            "(ImportLogID, ImportType ) VALUES(" & importLogID & _
            ", " & importType & " )"
        Return DBUtil.sqlExecute(strSql, objCnn)

    End Function

    ''' <summary>
    ''' The date bounds are inserted verbatim, so they must be quoted MySQL literals, and strOrderBy
    ''' must be empty or a valid trailing clause. Shop -1 produces "&lt;&gt; -1", which keeps the
    ''' Where valid and matches rows not logged with -1.
    ''' </summary>
    Public Function GetImportLogDetail(ByVal objCnn As MySqlConnection, ByVal importFromShopID As Integer, _
        ByVal importDateFrom As String, ByVal importDateTo As String, ByVal strOrderBy As String) As DataTable
        Dim objRS As DataTable, strSql As String, strWhereShop As String

        If importFromShopID = -1 Then
            strWhereShop = " il.FromProductLevelID <> -1 "
        Else
            strWhereShop = " il.FromProductLevelID = " & importFromShopID & " "
        End If

        strSql = "Select il.*, s.StaffCode, s.StaffFirstName, s.StaffLastName From ImportLog il LEFT OUTER JOIN Staffs s ON s.StaffID = il.StaffID Where " & _
            strWhereShop & " AND ImportTime >= " & importDateFrom & " AND " & _
            " ImportTime <= " & importDateTo & " " & strOrderBy
        objRS = DBUtil.List(strSql, objCnn)
        Return objRS

    End Function

    ''' <summary>
    ''' Same query as the overload above, without the ImportTime bounds.
    ''' </summary>
    Public Function GetImportLogDetail(ByVal objCnn As MySqlConnection, ByVal importFromShopID As Integer, ByVal strOrderBy As String) As DataTable
        Dim objRS As DataTable, strSql As String, strWhereShop As String

        If importFromShopID = -1 Then
            strWhereShop = " il.FromProductLevelID <> -1 "
        Else
            strWhereShop = " il.FromProductLevelID = " & importFromShopID & " "
        End If

        strSql = "Select il.*, s.StaffCode, s.StaffFirstName, s.StaffLastName From ImportLog il LEFT OUTER JOIN Staffs s ON s.StaffID = il.StaffID Where " & _
            strWhereShop & strOrderBy
        objRS = DBUtil.List(strSql, objCnn)
        Return objRS

    End Function


    Public Function TestGetMember(ByVal objCnn As MySqlConnection, ByVal memberID As Integer) As DataTable
        Dim objRS As DataTable, strSql As String

        strSql = "Select * From Members Where MemberID = " & memberID
        objRS = DBUtil.List(strSql, objCnn)
        Return objRS

    End Function

#End Region

End Class
