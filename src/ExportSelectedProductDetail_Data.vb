''' <summary>
''' Carries one selected product's code, name, ID, set type and component level in public fields. A
''' shared factory fills all five in a single call.
''' </summary>
Class ExportSelectedProductDetail_Data

    Public ProductCode As String
    Public ProductName As String
    Public ProductID As Integer
    Public ProductSetType As Integer
    Public ComponentLevel As Integer

    ''' <summary>
    ''' Each argument is copied to the field of the same name, except componentLv, which goes to
    ''' ComponentLevel.
    ''' </summary>
    Public Shared Function NewExportSelectedProductData(ByVal productID As Integer, ByVal productCode As String, ByVal productName As String, _
                                  ByVal productSetType As Integer, ByVal componentLv As Integer) As ExportSelectedProductDetail_Data
        Dim exportDt As ExportSelectedProductDetail_Data

        exportDt = New ExportSelectedProductDetail_Data
        exportDt.ProductID = productID
        exportDt.ProductCode = productCode
        exportDt.ProductName = productName
        exportDt.ProductSetType = productSetType
        exportDt.ComponentLevel = componentLv

        Return exportDt
    End Function
End Class
