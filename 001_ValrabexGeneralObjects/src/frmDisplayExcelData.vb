Imports System.windows.forms


Public Class frmDisplayExcelData
    ''' <summary>
    ''' Grid's bound table: a copy of the caller's table plus the "--Result--" column.
    ''' </summary>
    Private oDataSource As DataTable

    ''' <summary>
    ''' Call only after SetDataSource, since it writes the "--Result--" column; failures such as a
    ''' bad row index are logged, not raised.
    ''' </summary>
    Sub SetRowStatus(pRow As Integer, pRowStatus As RowStatus, pMessage As String)
        Try
            dataGV.Rows(pRow).Cells("--Result--").Value = pMessage
            'do the coloring
            For col As Integer = 0 To dataGV.ColumnCount - 1
                ' Only Success or Failed recolour the cells; the message is written either way.
                Select Case pRowStatus
                    Case frmDisplayExcelData.RowStatus.Success
                        dataGV.Rows(pRow).Cells(col).Style.BackColor = Color.LightGreen
                    Case frmDisplayExcelData.RowStatus.Failed
                        dataGV.Rows(pRow).Cells(col).Style.BackColor = Color.OrangeRed
                End Select
            Next

        Catch ex As Exception
            Log.LogError("SetRowStatus", ex)
        End Try
    End Sub

    Sub SetDataSource(pDS As DataTable)
        Try
            'insert the result column
            oDataSource = pDS.Copy
            ' Added to the copy, so the caller's table keeps its original columns.
            oDataSource.Columns.Add("--Result--")
            dataGV.DataSource = oDataSource
        Catch ex As Exception
            Log.LogError("SetDataSource", ex)
        End Try
    End Sub

    Enum RowStatus
        Success
        Failed
    End Enum
End Class
