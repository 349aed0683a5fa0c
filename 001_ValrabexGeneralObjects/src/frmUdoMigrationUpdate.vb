''' <summary>
''' Updates existing records of a UDO from Excel sheets through the SAPbobsCOM general service. The
''' user picks a UDO and then adds sheet mappings to a list: one mapping for the main table and any
''' number for its child tables. On Process, DoMigrate loads every listed sheet into a new
''' importUdoVO held in oData and opens a display form for the main data. It then hands off to
''' ProcessUdoMigration, which fetches, fills and updates one record per main-sheet row. Before each
''' save, ProcessUDO_Child fills that record's child lines, and each row's outcome is then marked on
''' the display form.
''' </summary>
Public Class frmUdoMigrationUpdate

    Private oData As importUdoVO


    Private Sub frmUdoMigrationUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Private Sub LoadData()
        Try
            Dim oLoader As New dataLoaders
            Dim dt As DataTable = oLoader.LoadUdos

            ' The UDO table is bound with Code shown, and cmbUdo_SelectedIndexChanged passes field
            ' 0 of the selected row on as the UDO code.
            cmbUdo.DataSource = dt
            cmbUdo.DisplayMember = "Code"

        Catch ex As Exception
            LogAndShowError("LoadData", ex)
        End Try
    End Sub

    Private Sub btnFindFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFile.Click
        Try
            ' Confirmation is asked only when the list has entries. After a Yes the list is
            ' emptied before the dialog opens, so cancelling the dialog still leaves it empty.
            If ListV.Items.Count > 0 Then
                If MsgBox("List will be cleared. Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Open file") = MsgBoxResult.No Then Exit Sub
            End If

            ListV.Items.Clear()

            OpenExcelFiles.ShowDialog()

        Catch ex As Exception
            LogAndShowError("btnFindFile_Click", ex)
        End Try
    End Sub

    Private Sub OpenExcelFiles_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenExcelFiles.FileOk
        Try
            ' The confirmed path is kept in txtFile, which both LoadSheets and AddItem read, so
            ' each added entry takes the file that was current when it was added.
            txtFile.Text = OpenExcelFiles.FileName

            LoadSheets()

        Catch ex As Exception
            LogAndShowError("OpenExcelFiles_FileOk", ex)
        End Try
    End Sub

    Private Sub LoadSheets()
        Dim oLoader As New Lorsavel.Loaders

        Try
            ' Sheet names are read with a fixed Excel12 connection and shown by TABLE_NAME, while
            ' AddItem takes the sheet value from field 2 of the selected row.
            Dim dt As DataTable = oLoader.GetExcelSheets(Lorsavel.ExcelConnStrings.ExcelVer.Excel12, txtFile.Text, True).Data

            cmbSheetName.DataSource = dt
            cmbSheetName.DisplayMember = "TABLE_NAME"

        Catch ex As Exception
            LogAndShowError("LoadSheets", ex)
        End Try
    End Sub

    Private Sub btnAddData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddData.Click
        If CheckBeforeAdd() Then AddItem()
    End Sub

    Private Function CheckBeforeAdd() As Boolean
        Try
            ' An entry whose first child-table field is "None" maps the sheet to the main table. A
            ' child entry needs at least one entry already listed. A main entry is refused once
            ' any listed entry is marked False, so a process never holds more than one main table.
            If CStr(cmbChildTable.SelectedItem(0)) <> "None" Then
                If ListV.Items.Count = 0 Then
                    StatusBar_SetMessage("First item cannot be an UDO child table", MsgType.MsgError, 5000)
                    Return False
                End If
            Else
                For i As Integer = 0 To ListV.Items.Count - 1
                    If ListV.Items(i).SubItems(ColIsChildTable.Index).Text = "False" Then
                        StatusBar_SetMessage("Only one UDO main table can be migrated in a process.", MsgType.MsgError, 5000)
                        Return False
                    End If
                Next
            End If


            Return True
        Catch ex As Exception
            LogAndShowError("CheckBeforeAdd", ex)
            Return False
        End Try
    End Function

    Private Sub AddItem()
        Try
            Dim oItem As New ListViewItem
            oItem.Text = txtFile.Text
            ' These subitems must line up with the ColFromSheet, ColToUDO, ColIsChildTable and
            ' ColChildTableName columns, because DoMigrate reads them back by those column
            ' indexes.
            oItem.SubItems.Add(cmbSheetName.SelectedItem(2).ToString)
            oItem.SubItems.Add(cmbUdo.SelectedItem(0))


            If CStr(cmbChildTable.SelectedItem(0)) = "None" Then
                oItem.SubItems.Add("False")
            Else
                oItem.SubItems.Add("True")
            End If
            oItem.SubItems.Add(cmbChildTable.SelectedItem(0))
            ListV.Items.Add(oItem)

        Catch ex As Exception
            LogAndShowError("btnAddData_Click", ex)
        End Try
    End Sub

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        DoMigrate()
    End Sub

    Private Sub DoMigrate()
        Dim oLoader As New Lorsavel.Loaders

        Try
            ' A fresh importUdoVO is built on every run, so entries from an earlier process are
            ' not carried over, and oData keeps only the latest run.
            oData = New importUdoVO

            For i As Integer = 0 To ListV.Items.Count - 1

                ' Each child entry grows Childs by one slot and loads its own sheet; for example,
                ' two child entries end as Childs(0) and Childs(1). The main entry sets UDOCode
                ' and Data instead.
                If ListV.Items(i).SubItems(ColIsChildTable.Index).Text = "True" Then
                    If oData.Childs Is Nothing Then
                        ReDim oData.Childs(0)
                    Else
                        ReDim Preserve oData.Childs(UBound(oData.Childs) + 1)
                    End If

                    oData.Childs(UBound(oData.Childs)) = New udoChildVo

                    With oData.Childs(UBound(oData.Childs))
                        .ChildTable = ListV.Items(i).SubItems(ColChildTableName.Index).Text
                        .FileName = ListV.Items(i).Text
                        .SheetName = ListV.Items(i).SubItems(ColFromSheet.Index).Text
                        .Data = oLoader.LoadExcel(gExcelVer, .FileName, .SheetName).Data
                    End With
                Else
                    oData.UDOCode = ListV.Items(i).SubItems(ColToUDO.Index).Text
                    oData.Data = oLoader.LoadExcel(gExcelVer, ListV.Items(i).Text, ListV.Items(i).SubItems(ColFromSheet.Index).Text).Data
                    ' The display form is an MDI child of this form's parent, and SetRowStatus
                    ' marks its rows by the same index as Data's rows.
                    oData.frmDisplay = New frmDisplayExcelData
                    oData.frmDisplay.MdiParent = MdiParent

                    oData.frmDisplay.SetDataSource(oData.Data)
                    oData.frmDisplay.Text = oData.UDOCode
                    oData.frmDisplay.Show()
                End If
            Next

            ProcessUdoMigration(oData)
        Catch ex As Exception
            LogAndShowError("DoMigrate", ex)
        End Try
    End Sub 'Do the data migration

    Private Sub ProcessUdoMigration(ByVal pData As importUdoVO)
        Dim row As Integer

        Try
            ' oCmpSrv is set here on every run from oCompany, and a general service for the UDO
            ' code is then requested once per row.
            oCmpSrv = oCompany.GetCompanyService

            'Loop through rows
            For row = 0 To pData.Data.Rows.Count - 1
                Dim oGeneralService As SAPbobsCOM.GeneralService = oCmpSrv.GetGeneralService(pData.UDOCode)
                Dim oGeneralParams As SAPbobsCOM.GeneralDataParams
                Dim oGeneralData As SAPbobsCOM.GeneralData

                ' Each record is read, changed and saved separately; a failure marks only this row
                ' and the loop goes on.
                Try
                    'Get record
                    oGeneralParams = oGeneralService.GetDataInterface(SAPbobsCOM.GeneralServiceDataInterfaces.gsGeneralDataParams)

                    ' Column 0 holds the key whatever its name. On the first pass its value is set
                    ' as Code and the existing record is fetched, so every later column writes
                    ' into that record.
                    For col As Integer = 0 To pData.Data.Columns.Count - 1
                        'Set key
                        If col = 0 Then
                            oGeneralParams.SetProperty("Code", CStr(pData.Data.Rows(row)(col)))
                            oGeneralData = oGeneralService.GetByParams(oGeneralParams)
                        End If

                        ' Columns whose names start with "#" and the Code column are not written.
                        ' The current property value is read before the null check, and its
                        ' runtime type chooses the conversion: Int32 and String values go through
                        ' CInt and CStr, and other values are passed as read from the sheet. An
                        ' empty cell leaves the record's value unchanged.
                        If Not pData.Data.Columns(col).ColumnName.Substring(0, 1) = "#" And Not pData.Data.Columns(col).ColumnName = "Code" Then
                            Dim oValOfProperty As Object = oGeneralData.GetProperty(pData.Data.Columns(col).ColumnName)

                            If Not IsDBNull(pData.Data.Rows(row)(col)) Then
                                Dim oDataType As String = oValOfProperty.GetType().ToString()

                                If oDataType = "System.Int32" Then
                                    oGeneralData.SetProperty(pData.Data.Columns(col).ColumnName, CInt(pData.Data.Rows(row)(col)))
                                ElseIf oDataType = "System.String" Then
                                    oGeneralData.SetProperty(pData.Data.Columns(col).ColumnName, CStr(pData.Data.Rows(row)(col)))
                                Else
                                    oGeneralData.SetProperty(pData.Data.Columns(col).ColumnName, pData.Data.Rows(row)(col))
                                End If
                            End If
                        End If
                    Next

                    ' Child lines are filled before Update, so the main fields and the child lines
                    ' are saved by the same call. The main sheet needs a column named Code,
                    ' because this lookup reads it.
                    If Not pData.Childs Is Nothing Then
                        For child As Integer = 0 To UBound(pData.Childs)
                            ProcessUDO_Child(oGeneralService, oGeneralData, pData.Childs(child), pData.Data.Rows(row).Item("Code"))
                        Next
                    End If

                    oGeneralService.Update(oGeneralData)
                    pData.frmDisplay.SetRowStatus(row, frmDisplayExcelData.RowStatus.Success, "Ok")
                Catch ex As Exception
                    pData.frmDisplay.SetRowStatus(row, frmDisplayExcelData.RowStatus.Failed, ex.Message)
                End Try
            Next row
        Catch ex As Exception
            ' row still holds the last index reached, which goes into the logged message.
            LogAndShowError("Error. " & ex.Message & ". Row " & row, ex)
        End Try
    End Sub

    Private Sub ProcessUDO_Child(ByRef pGeneralService As SAPbobsCOM.GeneralService, ByRef pGeneralData As SAPbobsCOM.GeneralData, ByRef pData As udoChildVo, ByVal pCode As String)
        Dim row As Integer
        Dim childRow As Integer = -1

        Try
            ' Child-sheet rows are matched to the parent by their own Code column, in sheet order,
            ' and childRow counts only the rows that match.
            Dim oChildren As SAPbobsCOM.GeneralDataCollection = pGeneralData.Child(pData.ChildTable)

            ' The whole child sheet is scanned once per parent row, so rows for one Code need not
            ' be adjacent.
            For row = 0 To pData.Data.Rows.Count - 1
                If Not IsDBNull(pData.Data.Rows(row).Item("Code")) Then
                    If pCode = pData.Data.Rows(row).Item("Code") Then
                        Dim oChild As SAPbobsCOM.GeneralData

                        childRow += 1

                        Try
                            oChild = oChildren.Item(childRow)
                        Catch ex As Exception
                            oChild = oChildren.Add()
                        End Try

                        For col As Integer = 0 To pData.Data.Columns.Count - 1
                            ' Unlike the main loop, the null check comes before the property is
                            ' read, so an empty cell never touches the line. The same "#" and Code
                            ' skips and the same type-based conversion apply.
                            If Not IsDBNull(pData.Data.Rows(row).Item(col)) Then
                                If Not pData.Data.Columns(col).ColumnName.Substring(0, 1) = "#" Then
                                    If Not pData.Data.Columns(col).ColumnName = "Code" Then
                                        Dim oValOfProperty As Object = oChild.GetProperty(pData.Data.Columns(col).ColumnName)
                                        Dim oDataType As String = oValOfProperty.GetType().ToString()

                                        If oDataType = "System.Int32" Then
                                            oChild.SetProperty(pData.Data.Columns(col).ColumnName, CInt(pData.Data.Rows(row).Item(col)))
                                        ElseIf oDataType = "System.String" Then
                                            oChild.SetProperty(pData.Data.Columns(col).ColumnName, CStr(pData.Data.Rows(row).Item(col)))
                                        Else
                                            oChild.SetProperty(pData.Data.Columns(col).ColumnName, pData.Data.Rows(row).Item(col))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ' The error goes on to the caller, which then does not save the record.
            LogAndShowError("ProcessUdoMigration. Error. " & ex.Message & ". Row " & row, ex)
            Throw
        End Try
    End Sub

    Private Sub ListV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListV.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Delete removes only the first selected entry.
            If ListV.SelectedItems.Count > 0 Then ListV.Items.Remove(ListV.SelectedItems(0))
        End If
    End Sub

    Private Sub cmbUdo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUdo.SelectedIndexChanged
        Try
            ' Loading is skipped while no UDO is selected.
            If cmbUdo.SelectedIndex < 0 Then Exit Sub
            Dim oDataLoader As New dataLoaders

            ' The returned table's field 0 is the value that CheckBeforeAdd and AddItem compare
            ' with "None" and store as the child table name.
            Dim dt As DataTable = oDataLoader.LoadUdoChildTables(cmbUdo.SelectedItem(0))

            cmbChildTable.DataSource = dt
            cmbChildTable.DisplayMember = "TableName"

        Catch ex As Exception
            ' The previous UDO's child tables are not kept, so none of them can be mapped.
            cmbChildTable.DataSource = Nothing
            LogAndShowError("LoadData", ex)
        End Try
    End Sub
End Class
