Imports SAPbobsCOM

''' <summary>
''' Loads the company's UDO and UDT lists and a table's rows, each as a DataTable, by running the
''' queries of DbRes through the DI API.
''' </summary>
Public Class dataLoaders

    ''' <summary>
    ''' The UDOs, the UDO code in the first column.
    ''' </summary>
    Public Function LoadUdos() As DataTable
        Return RunQuery(DbRes.GetString("LoadUdos"))
    End Function

    ''' <summary>
    ''' A row "None", which the forms read as the UDO's main table, then the UDO's child tables.
    ''' </summary>
    Public Function LoadUdoChildTables(pUdoCode As String) As DataTable
        Dim oAllChilds As DataTable = RunQuery(DbRes.GetString("LoadUdoChildTables"))
        Dim oChilds As DataTable = oAllChilds.Clone

        oChilds.Rows.Add("None")
        For Each oRow As DataRow In oAllChilds.Rows
            If CStr(oRow("Code")) = pUdoCode Then oChilds.ImportRow(oRow)
        Next
        Return oChilds
    End Function

    ''' <summary>
    ''' The user tables, the name in the first column.
    ''' </summary>
    Public Function LoadUdts() As DataTable
        Return RunQuery(DbRes.GetString("LoadUdts"))
    End Function

    ''' <summary>
    ''' Every row of the table "@" + pTableName, a name taken from the lists above.
    ''' </summary>
    Public Function LoadTableData(pTableName As String) As DataTable
        Return RunQuery(String.Format(DbRes.GetString("LoadTableData"), pTableName))
    End Function

    Private Function RunQuery(pQuery As String) As DataTable
        Dim oRecordSet As SAPbobsCOM.Recordset = Nothing
        Dim oTable As New DataTable

        Try
            oRecordSet = oCompany.GetBusinessObject(BoObjectTypes.BoRecordset)
            oRecordSet.DoQuery(pQuery)

            For i As Integer = 0 To oRecordSet.Fields.Count - 1
                oTable.Columns.Add(oRecordSet.Fields.Item(i).Name, GetType(Object))
            Next

            oRecordSet.MoveFirst()
            Do While Not oRecordSet.EoF
                Dim oRow As DataRow = oTable.NewRow
                For i As Integer = 0 To oRecordSet.Fields.Count - 1
                    oRow(i) = oRecordSet.Fields.Item(i).Value
                Next
                oTable.Rows.Add(oRow)
                oRecordSet.MoveNext()
            Loop
        Finally
            Util_ReleaseObject(oRecordSet)
        End Try

        Return oTable
    End Function

End Class
