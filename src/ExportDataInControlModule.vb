''' <summary>
''' Lists data types for export in UI controls. The loader fetches the types for headquarters or for
''' other sites, and fills a missing name or description from clsImportExportData by DataTypeID. It
''' then writes each type both as a row of a caller-owned DataTable and as a ListBox entry. The
''' table must first get its columns from CreateColumnForExportDataTypeDataTable, because rows are
''' filled by column name. Two further helpers add one type as a ListView item.
''' </summary>
Module ExportDataInControlModule

    ' *************************************** CREATE/INSERT DATATABLE SECTION
    Public Sub CreateColumnForExportDataTypeDataTable(ByVal dtData As DataTable)
        ' Columns added by name alone get the String type, so DataTypeID is held as text; clearing
        ' first lets the same table be set up again without duplicate-column errors.
        dtData.Columns.Clear()

        dtData.Columns.Add("DataTypeID")
        dtData.Columns.Add("DataTypeName")
        dtData.Columns.Add("DataTypeDescription")
    End Sub

    Public Sub InsertDataIntoExportDataTypeDataTable(ByVal dtData As DataTable, _
                                                ByVal dataTypeID As Integer, _
                                                ByVal dataTypeName As String, _
                                                ByVal dataTypeDescription As String)
        Dim drowData As DataRow

        ' Requires the three columns created above; Item throws if a named column is missing from
        ' the table.
        drowData = dtData.NewRow()

        drowData.Item("DataTypeID") = dataTypeID
        drowData.Item("DataTypeName") = dataTypeName
        drowData.Item("DataTypeDescription") = dataTypeDescription
        dtData.Rows.Add(drowData)
    End Sub


    ' *************************************** LOAD LISTBOX DATA FUNCTIONS SECTION
    Public Sub LoadExportDataInListBox(ByVal exportFor As ProgramFor, _
                                       ByVal lstData As ListBox, _
                                       ByVal dtData As DataTable)
        Dim dt As DataTable
        Dim i As Integer
        Dim strDataTypeDescription As String
        Dim strDataTypeName As String
        Dim expError As Exception
        Dim expError2 As Exception

        ' Both are cleared and then filled in the same loop, so ListBox item i matches dtData row
        ' i.
        lstData.Items.Clear()
        dtData.Rows.Clear()
        ' ProgramFor.HeadQuarter passes 1 to ListDataTypeFor; every other value passes 2.
        If exportFor = ProgramFor.HeadQuarter Then
            dt = clsListRegion.ListDataTypeFor(manageConn, 1)
        Else
            dt = clsListRegion.ListDataTypeFor(manageConn, 2)
        End If

        For i = 0 To dt.Rows.Count - 1
            ' A null value, or an error reading the column such as a missing column, gives an
            ' empty name, which sends the lookup below to find it by DataTypeID.
            Try
                If Not IsDBNull(dt.Rows(i).Item("DataTypeName")) Then
                    strDataTypeName = dt.Rows(i).Item("DataTypeName")
                Else
                    strDataTypeName = ""
                End If
            Catch expError
                strDataTypeName = ""
            End Try
            If strDataTypeName = "" Then
                strDataTypeName = clsImportExportData.ReturnDataTypeName(dt.Rows(i).Item("DataTypeID"))
            End If

            ' Same fallback as the name: a null, unreadable or empty description is looked up by
            ' DataTypeID.
            Try
                If Not IsDBNull(dt.Rows(i).Item("DataTypeDescription")) Then
                    strDataTypeDescription = dt.Rows(i).Item("DataTypeDescription")
                Else
                    strDataTypeDescription = ""
                End If
            Catch expError2
                strDataTypeDescription = ""
            End Try
            If strDataTypeDescription = "" Then
                strDataTypeDescription = clsImportExportData.ReturnDataTypeDescription(dt.Rows(i).Item("DataTypeID"))
            End If

            InsertDataIntoExportDataTypeDataTable(dtData, dt.Rows(i).Item("DataTypeID"), strDataTypeName, strDataTypeDescription)
            lstData.Items.Add(strDataTypeName)
        Next
    End Sub


    ' *************************************** INSERT LISTVIEW DATA FUNCTIONS SECTION
    Public Sub InsertDataTypeAndDescriptionIntoListview(ByVal lvwData As ListView, _
                                               ByVal dataTypeID As Integer, _
                                               ByVal dataTypeName As String, _
                                               ByVal dataTypeDescription As String)
        Dim lstItem As ListViewItem

        ' The item's own text stays empty, so the name lands in subitem 1, the description in 2
        ' and the ID in 3; the ListView columns must follow that order.
        lstItem = New ListViewItem
        lstItem.SubItems.Add(dataTypeName)
        lstItem.SubItems.Add(dataTypeDescription)
        lstItem.SubItems.Add(dataTypeID)
        lvwData.Items.Add(lstItem)
    End Sub

    Public Sub InsertDataTypeIntoListview(ByVal lvwData As ListView, _
                                               ByVal dataTypeID As Integer, _
                                               ByVal dataTypeName As String)
        Dim lstItem As ListViewItem

        ' Same layout without a description: the name is in subitem 1 and the ID in subitem 2.
        lstItem = New ListViewItem
        lstItem.SubItems.Add(dataTypeName)
        lstItem.SubItems.Add(dataTypeID)
        lvwData.Items.Add(lstItem)
    End Sub

End Module
