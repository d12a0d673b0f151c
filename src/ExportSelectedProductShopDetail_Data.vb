''' <summary>
''' Holds a single public integer field, ProductLevelID.
''' </summary>
Class ExportSelectedProductShopDetail_Data

    Public ProductLevelID As Integer

End Class
