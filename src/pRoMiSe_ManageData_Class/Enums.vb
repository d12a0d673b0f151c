Namespace Global.pRoMiSe_ManageData_Class
    Public Enum ProgramFor
        HeadQuarter = 0
        Branch = 1
    End Enum

    Public Enum ManageDataTypeMode
        Normal = 0
        Centralization = 1
    End Enum

    Public Enum ProgramCommandData
        None = 0
        Normal = 1
        cmdTransferDataType = 2
        AllRegionFromIDOnlyOnProgram = 3
    End Enum

    Public Enum TransferDirection
        SendFile = 0
    End Enum

    Public Enum EnumTransferDataGroupType
        ExportShopDataGroup = 1
        ImportShopDataGroup = 2
    End Enum

    ''' <summary>
    ''' The DataTypeGroupFor numbers of the data type groups a direct link transfers.
    ''' </summary>
    Public Enum DataGroupFor
        HeadQuarter = 1
        Shop = 2
    End Enum

    ''' <summary>
    ''' One data type of a direct transfer with its date bounds, given as SQL date literals or
    ''' empty for "since the last export".
    ''' </summary>
    Public Class TransferDataCriteria
        Public DataTypeID As Integer
        Public DateFrom As String
        Public DateTo As String

        Public Shared Function NewDataCriteria(ByVal dataTypeID As Integer, ByVal dateFrom As String, ByVal dateTo As String) As TransferDataCriteria
            Return New TransferDataCriteria With {.DataTypeID = dataTypeID, .DateFrom = dateFrom, .DateTo = dateTo}
        End Function
    End Class
End Namespace
