' Lets the user queue Excel sheets and load their rows into user-defined tables through the DI API
' company object. On load the UDT list fills one combo. Picking a file fills the sheet combo, and
' Add queues a file, sheet and table triple in the list view. Process then reads each queued
' sheet, shows it in its own child display window and adds its rows one by one to the chosen
' table. Each row's outcome is reported back to that window by row index.
Imports Lorsavel.ExcelConnStrings

Public Class frmUdtMigration
    ''' <summary>
    ''' Created once per Process run and overwritten for each queued item, so it holds only the item
    ''' currently being migrated.
    ''' </summary>
    Private oData As importUdtVO

    Private Sub frmUdtMigration_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadUDTs()
    End Sub

    Private Sub LoadUDTs()
        Try
            Dim oLoader As New dataLoaders
            Dim oUDT As DataTable = oLoader.LoadUdts()
            cmbUdt.DataSource = oUDT
            cmbUdt.DisplayMember = "TableName"

        Catch ex As Exception
            LogAndShowError("LoadUDTs", ex)
        End Try

    End Sub


    Private Sub btnFindFile_Click(sender As Object, e As EventArgs) Handles btnFindFile.Click
        Try
            'clear the listview...
            If ListV.Items.Count > 0 Then
                ' Answering No leaves the list and the file untouched; otherwise the list is
                ' cleared before the dialog opens, even if the dialog is then cancelled.
                If MsgBox("List will be cleared. Continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Open file") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ListV.Items.Clear()
            OpenExcelFiles.ShowDialog()

        Catch ex As Exception
            LogAndShowError("btnFindFile_Click", ex)

        End Try

    End Sub

    Private Sub OpenExcelFiles_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenExcelFiles.FileOk
        Try

            ' Runs only when the dialog is confirmed, so sheets are reloaded just for a chosen
            ' file.
            txtFile.Text = OpenExcelFiles.FileName
            LoadSheets()
        Catch ex As Exception
            LogAndShowError("OpenExcelFiles_FileOk", ex)
        End Try
    End Sub

    Private Sub LoadSheets()
        Dim oLoader As New Lorsavel.Loaders

        Try
            Dim oSheets As DataTable = oLoader.GetExcelSheets(ExcelVer.Excel12, txtFile.Text, True).Data

            cmbSheetName.DataSource = oSheets
            cmbSheetName.DisplayMember = "TABLE_NAME"

        Catch ex As Exception
            LogAndShowError("LoadSheets", ex)
        End Try

    End Sub

    Private Sub btnAddData_Click(sender As Object, e As EventArgs) Handles btnAddData.Click
        AddItem()
    End Sub

    Private Sub AddItem()

        Try
            Dim oItem As New ListViewItem
            oItem.Text = txtFile.Text
            ' Stores the value at position 2 of the selected sheet row, not the displayed
            ' TABLE_NAME. DoMigrate later passes this value to LoadExcel as the sheet.
            oItem.SubItems.Add(cmbSheetName.SelectedItem(2).ToString)
            ' Position 0 of the UDT row becomes the table name passed to UserTables.Item.
            oItem.SubItems.Add(cmbUdt.SelectedItem(0))
            ListV.Items.Add(oItem)

        Catch ex As Exception
            LogAndShowError("AddItem", ex)

        End Try

    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        DoMigrate()
    End Sub

    Private Sub DoMigrate()
        Dim oLoader As New Lorsavel.Loaders

        Try
            oData = New importUdtVO

            For i As Integer = 0 To ListV.Items.Count - 1
                oData.TableName = ListV.Items(i).SubItems(ColToTable.Index).Text
                ' Reads with the shared gExcelVer setting, while LoadSheets passes Excel12
                ' explicitly.
                oData.Data = oLoader.LoadExcel(gExcelVer, ListV.Items(i).Text, ListV.Items(i).SubItems(ColFromSheet.Index).Text).Data
                ' One display window per queued item, so status updates for each item's rows land
                ' in the window for that item.
                oData.frmDisplay = New frmDisplayExcelData
                oData.frmDisplay.MdiParent = Me.MdiParent
                oData.frmDisplay.SetDataSource(oData.Data)
                oData.frmDisplay.Text = oData.TableName
                oData.frmDisplay.Show()

                ' Row failures are handled inside, so the loop moves on to the next item. An
                ' exception while loading a sheet ends the whole run.
                ProcessUdtMigration(oData)
            Next


        Catch ex As Exception
            LogAndShowError("DoMigrate", ex)
        End Try


    End Sub

    Private Sub ProcessUdtMigration(pData As importUdtVO)
        Dim oUdt As SAPbobsCOM.UserTable = Nothing
        Dim lRetVal As Integer
        Dim sErrMsg As String
        Dim i As Integer

        Try
            ' One UserTable object is refilled and added for every row.
            oUdt = oCompany.UserTables.Item(pData.TableName)

            For i = 0 To pData.Data.Rows.Count - 1
                'Setup the header
                For c As Integer = 0 To pData.Data.Columns.Count - 1
                    'column names starting with # are info/action columns (state, errors, etc)
                    If pData.Data.Columns(c).ColumnName.Substring(0, 1) <> "#" Then
                        Dim oValue As Object = pData.Data.Rows(i).Item(c)
                        ' A blank Excel cell is logged and written as an empty string; for
                        ' example, an empty cell in row 3 logs the column and row 3.
                        If IsDBNull(oValue) Then
                            Log.LogData("Null value detected in excel. Col: " & pData.Data.Columns(c).ColumnName & "Row: " & i)
                            oValue = ""
                        End If
                        'place all system columns here (code, name,...)
                        Select Case pData.Data.Columns(c).ColumnName.ToUpper
                            Case "CODE"
                                oUdt.Code = oValue
                            Case "NAME"
                                oUdt.Name = oValue
                            Case Else
                                'these are UDF of the table
                                oUdt.UserFields.Fields.Item(pData.Data.Columns(c).ColumnName).Value = oValue
                        End Select
                    End If
                Next

                'Do the add. DI API returns 0 if all done...
                lRetVal = oUdt.Add

                ' A failed add marks only that row as Failed and continues with the next row.
                If lRetVal <> 0 Then
                    sErrMsg = "Error adding to UDT " & pData.TableName & ". Error: " & oCompany.GetLastErrorCode() & "-" & oCompany.GetLastErrorDescription

                    Log.LogData(sErrMsg)
                    StatusBar_SetMessage(sErrMsg, MsgType.MsgError, 5000)
                    pData.frmDisplay.SetRowStatus(i, frmDisplayExcelData.RowStatus.Failed, oCompany.GetLastErrorCode() & "-" & oCompany.GetLastErrorDescription)
                Else
                    pData.frmDisplay.SetRowStatus(i, frmDisplayExcelData.RowStatus.Success, "Ok")
                End If
            Next

        Catch ex As Exception
            ' i names the row being filled when the exception occurred. The rows after it are not
            ' attempted.
            LogAndShowError("Error. " & ex.Message & ". Row " & i, ex)
        Finally
            ' Releases the COM object whether the loop finished or threw.
            Util_ReleaseObject(oUdt)

        End Try

    End Sub

    Private Sub ListV_KeyDown(sender As Object, e As KeyEventArgs) Handles ListV.KeyDown
        If e.KeyCode = Keys.Delete Then
            If ListV.SelectedItems.Count > 0 Then
                ' Only the first selected entry is removed per key press.
                ListV.Items.Remove(ListV.SelectedItems(0))
            End If
        End If
    End Sub

End Class
