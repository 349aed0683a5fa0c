Imports SAPbobsCOM

Public Class frmUdtViewDelete
    ''' <summary>
    ''' LoadData sets this and Delete reads it, so a delete only targets a table after LoadData has
    ''' run; before that it is an empty string.
    ''' </summary>
    Dim oSelectedUDT As String = ""

    Private Sub frmUdtViewDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadUDTs()
    End Sub

    Private Sub LoadUDTs()
        Try
            Dim oLoader As New dataLoaders
            Dim oDt As DataTable = oLoader.LoadUdts
            cmbUdt.DataSource = oDt
            ' The combo items are rows of the returned DataTable, which is why LoadData indexes
            ' the selected item by column.
            cmbUdt.DisplayMember = "TableName"
        Catch ex As Exception
            LogAndShowError("LoadUDTs", ex)
        End Try
    End Sub

    Private Sub btnLoadData_Click(sender As Object, e As EventArgs) Handles btnLoadData.Click
        LoadData()
    End Sub

    Private Sub LoadData()
        Try
            Dim oLoader As New dataLoaders

            ' Reads column 0 of the selected DataRowView; with nothing selected, indexing Nothing
            ' throws, and the Catch below reports it.
            oSelectedUDT = cmbUdt.SelectedItem(0)
            If oSelectedUDT = "" Then
                StatusBar_SetMessage("Load an User Defined Table", MsgType.MsgError)
                Exit Sub
            End If

            ' The grid shows whatever LoadTableData returns for the chosen table; Delete later
            ' relies on this grid having a "Code" column.
            dgv.DataSource = oLoader.LoadTableData(oSelectedUDT)

        Catch ex As Exception
            LogAndShowError("LoadData", ex)
        End Try
    End Sub

    Private Sub btnDeleteSelected_Click(sender As Object, e As EventArgs) Handles btnDeleteSelected.Click
        ' The grid is reloaded after deleting so removed rows disappear; LoadData re-reads the
        ' combo, so a table changed after the last load is shown, while Delete used the earlier
        ' one.
        Delete()
        LoadData()
    End Sub

    Private Sub Delete()
        Dim oLogMessage As String
        Dim oUserTable As UserTable = Nothing
        Try
            oUserTable = oCompany.UserTables.Item(oSelectedUDT)
            For i As Integer = 0 To dgv.SelectedRows.Count - 1
                ' GetByKey positions the UserTable on the row whose key equals the grid's Code
                ' value and returns False when no such row exists.
                If oUserTable.GetByKey(dgv.SelectedRows(i).Cells("Code").Value) Then
                    ' A nonzero result from Remove means failure; each failed row is logged and
                    ' shown, and the loop continues with the rest, so the status bar ends up
                    ' holding only the last error.
                    If oUserTable.Remove <> 0 Then
                        'Error deleting
                        oLogMessage = "Error removing from UDT " & oSelectedUDT & ". Code: " & dgv.SelectedRows(i).Cells("Code").Value & ". Error: " & oCompany.GetLastErrorCode & "-" & oCompany.GetLastErrorDescription
                        Log.LogData(oLogMessage)
                        StatusBar_SetMessage(oLogMessage, MsgType.MsgError)
                    End If
                Else
                    'Error getting row
                    oLogMessage = "Cannot get row from UDT " & oSelectedUDT & ". Code: " & dgv.SelectedRows(i).Cells("Code").Value & ". Error: " & oCompany.GetLastErrorCode & "-" & oCompany.GetLastErrorDescription
                    Log.LogData(oLogMessage)
                    StatusBar_SetMessage(oLogMessage, MsgType.MsgError)
                End If
            Next
        Catch ex As Exception
            LogAndShowError("DeleteSelected", ex)
        Finally
            ' Runs even when Item or the loop throws; if Item failed, oUserTable is still Nothing
            ' and Util_ReleaseObject returns at once.
            Util_ReleaseObject(oUserTable)
        End Try
    End Sub
End Class
