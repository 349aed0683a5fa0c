' Lets the user build a list of Excel sheets to migrate into a UDO (one main table, then any child
' tables) and then writes them through the SAPbobsCOM General Service. Each list row stores the
' file path, sheet, target UDO, a "True"/"False" child flag and the child table name. DoMigrate
' reads these rows into an importUdoVO held in oData, loading each sheet's data.
' ProcessUdoMigration then adds one General Data record per main-table row, with matching child
' rows attached by ProcessUDO_Child. Per-row results are reported on a frmDisplayExcelData form
' opened for the main table.
Imports Lorsavel

Public Class frmUdoMigration
    ''' <summary>
    ''' Rebuilt from scratch on every DoMigrate run; holds the main table data, its display form and
    ''' the array of child table entries.
    ''' </summary>
    Private oData As importUdoVO

    Private Sub frmUdoMigration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Private Sub LoadData()
        Try
            Dim oLoader As New dataLoaders
            Dim oDt As DataTable
            oDt = oLoader.LoadUdos()
            cmbUdo.DataSource = oDt
            ' Only the Code column is shown; later code reads column 0 of the selected row as the
            ' UDO code.
            cmbUdo.DisplayMember = "Code"
        Catch ex As Exception
            LogAndShowError("LoadData", ex)
        End Try
    End Sub

    Private Sub btnFindFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFile.Click
        Try
            If ListV.Items.Count > 0 Then
                ' Asks before clearing, because a new file makes the queued rows from the previous
                ' one obsolete.
                If MsgBox("List will be cleared. Continue?", vbYesNo + vbQuestion, "Open file") = vbNo Then Exit Sub
            End If
            ListV.Items.Clear()
            ' The FileOk handler does the follow-up work only when the user confirms a file.
            OpenExcelFiles.ShowDialog()
        Catch ex As Exception
            LogAndShowError("btnFindFile_Click", ex)
        End Try
    End Sub

    Private Sub OpenExcelFiles_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenExcelFiles.FileOk
        Try
            txtFile.Text = OpenExcelFiles.FileName
            LoadSheets()
        Catch ex As Exception
            LogAndShowError("OpenExcelFiles_FileOk", ex)
        End Try
    End Sub

    Private Sub LoadSheets()
        Dim oLoader As New Loaders
        Try
            Dim oDt As DataTable
            ' The version here is fixed to Excel12, while DoMigrate reads the sheets with
            ' gExcelVer.
            oDt = oLoader.GetExcelSheets(ExcelConnStrings.ExcelVer.Excel12, txtFile.Text, True).Data

            cmbSheetName.DataSource = oDt
            cmbSheetName.DisplayMember = "TABLE_NAME"

        Catch ex As Exception
            LogAndShowError("LoadSheets", ex)
        End Try
    End Sub

    Private Sub btnAddData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddData.Click
        If CheckBeforeAdd() = False Then Exit Sub
        AddItem()
    End Sub

    Private Function CheckBeforeAdd() As Boolean
        Try
            ' A first column of "None" means the main UDO table was chosen rather than a child
            ' table.
            If CStr(cmbChildTable.SelectedItem(0)) <> "None" Then 'we are selecting a child table
                ' A child table needs a main table before it, so an empty list only accepts a main
                ' table.
                If ListV.Items.Count = 0 Then
                    StatusBar_SetMessage("First item cannot be an UDO child table", MsgType.MsgError, 5000)
                    Return False
                End If
            Else 'Main UDO table
                For i = 0 To ListV.Items.Count - 1
                    ' Scans the flag column; any existing "False" row means a main table is
                    ' already queued.
                    If ListV.Items(i).SubItems(ColIsChildTable.Index).Text = "False" Then 'We already have an UDO main table migration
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
            Dim oLiv As New ListViewItem
            oLiv.Text = txtFile.Text

            ' Stores column 2 of the selected sheet row, which DoMigrate later passes to LoadExcel
            ' as the sheet name.
            oLiv.SubItems.Add(cmbSheetName.SelectedItem(2).ToString)
            oLiv.SubItems.Add(cmbUdo.SelectedItem(0))
            If CStr(cmbChildTable.SelectedItem(0)) = "None" Then
                oLiv.SubItems.Add("False")
            Else
                oLiv.SubItems.Add("True")
            End If
            ' For a main table this column holds "None"; DoMigrate only reads it for child rows.
            oLiv.SubItems.Add(cmbChildTable.SelectedItem(0))

            ListV.Items.Add(oLiv)

        Catch ex As Exception
            LogAndShowError("btnAddData_Click", ex)
        End Try
    End Sub

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        DoMigrate()
    End Sub

    Private Sub DoMigrate()
        Dim oLoader As New Loaders

        Dim i As Integer
        Try
            oData = New importUdoVO
            Dim oChildVO As udoChildVo

            For i = 0 To ListV.Items.Count - 1

                ' List order does not matter here; child rows and the main row are sorted by the
                ' flag column.
                If ListV.Items(i).SubItems(ColIsChildTable.Index).Text = "True" Then
                    If oData.Childs Is Nothing Then
                        ReDim oData.Childs(0)
                    Else
                        ' Grows the array by one per child: the first child makes Childs(0), the
                        ' second raises UBound from 0 to 1, and so on.
                        ReDim Preserve oData.Childs(UBound(oData.Childs) + 1)
                    End If
                    oData.Childs(UBound(oData.Childs)) = New udoChildVo

                    oChildVO = oData.Childs(UBound(oData.Childs))
                    oChildVO.ChildTable = ListV.Items(i).SubItems(ColChildTableName.Index).Text
                    oChildVO.FileName = ListV.Items(i).Text
                    oChildVO.SheetName = ListV.Items(i).SubItems(ColFromSheet.Index).Text

                    oChildVO.Data = oLoader.LoadExcel(gExcelVer, oChildVO.FileName, oChildVO.SheetName).Data
                    ' Only the local reference is cleared; the filled entry stays in oData.Childs.
                    oChildVO = Nothing
                Else
                    oData.UDOCode = ListV.Items(i).SubItems(ColToUDO.Index).Text
                    oData.Data = oLoader.LoadExcel(gExcelVer, ListV.Items(i).Text, ListV.Items(i).SubItems(ColFromSheet.Index).Text).Data
                    ' The display form shows the main sheet's rows, and ProcessUdoMigration
                    ' reports each row's result on it by row index.
                    oData.frmDisplay = New frmDisplayExcelData
                    oData.frmDisplay.MdiParent = MdiParent
                    oData.frmDisplay.SetDataSource(oData.Data)
                    oData.frmDisplay.Text = oData.UDOCode
                    oData.frmDisplay.Show()
                End If
            Next

            ' Runs only after every sheet has loaded, so a load failure is caught below and
            ' nothing is written.
            ProcessUdoMigration(oData)

        Catch ex As Exception
            LogAndShowError("DoMigrate", ex)
        End Try
    End Sub

    Private Sub ProcessUdoMigration(ByVal pData As importUdoVO)
        Dim oGeneralService As SAPbobsCOM.GeneralService
        Dim oGeneralData As SAPbobsCOM.GeneralData
        Dim i As Integer
        Dim c As Integer

        Try
            oCmpSrv = oCompany.GetCompanyService

            For i = 0 To pData.Data.Rows.Count - 1
                ' A fresh service and data interface are taken for each row so that each record
                ' starts empty.
                oGeneralService = oCmpSrv.GetGeneralService(pData.UDOCode)
                oGeneralData = oGeneralService.GetDataInterface(SAPbobsCOM.GeneralServiceDataInterfaces.gsGeneralData)

                For c = 0 To pData.Data.Columns.Count - 1
                    ' Columns whose names start with "#" are kept out of the UDO fields.
                    If pData.Data.Columns(c).ColumnName.Substring(0, 1) <> "#" Then
                        Dim oValue As Object = oGeneralData.GetProperty(pData.Data.Columns(c).ColumnName)
                        ' Null cells leave the field at the value GetDataInterface gave it.
                        If Not IsDBNull(pData.Data.Rows(i).Item(c)) Then
                            ' The current value of the field gives its runtime type, which picks
                            ' the conversion: Int32 and String get CInt and CStr, any other type
                            ' gets the cell value unchanged.
                            Dim typeName As String = oValue.GetType.ToString
                            If typeName = "System.Int32" Then
                                oGeneralData.SetProperty(pData.Data.Columns(c).ColumnName, CInt(pData.Data.Rows(i).Item(c)))
                            ElseIf typeName = "System.String" Then
                                oGeneralData.SetProperty(pData.Data.Columns(c).ColumnName, CStr(pData.Data.Rows(i).Item(c)))
                            Else
                                oGeneralData.SetProperty(pData.Data.Columns(c).ColumnName, pData.Data.Rows(i).Item(c))
                            End If
                        End If
                    End If
                Next

                If Not pData.Childs Is Nothing Then
                    Dim cCount As Integer
                    For cCount = 0 To UBound(pData.Childs)
                        ' Children are linked by the parent row's Code value. An error thrown here
                        ' is not caught by the inner Try, so the outer catch ends the whole loop
                        ' and later rows are not processed.
                        ProcessUDO_Child(oGeneralService, oGeneralData, pData.Childs(cCount), pData.Data.Rows(i).Item("Code"))
                    Next
                End If
                Try
                    ' A failed Add only marks that row as Failed with the error message, and the
                    ' loop goes on to the next row.
                    oGeneralService.Add(oGeneralData)
                    pData.frmDisplay.SetRowStatus(i, frmDisplayExcelData.RowStatus.Success, "Ok")
                Catch ex As Exception
                    pData.frmDisplay.SetRowStatus(i, frmDisplayExcelData.RowStatus.Failed, ex.Message)
                End Try

            Next

        Catch ex As Exception
            ' i still holds the row index reached when the loop stopped, so the message names that
            ' row.
            LogAndShowError("Error. " & ex.Message & ". Row " & i, ex)
        End Try
    End Sub

    Private Sub ProcessUDO_Child(ByRef pGeneralService As SAPbobsCOM.GeneralService, ByRef pGeneralData As SAPbobsCOM.GeneralData, ByRef pData As udoChildVo, ByVal pCode As String)
        Dim c As Integer
        Dim i As Integer
        Try
            Dim oChildren As SAPbobsCOM.GeneralDataCollection
            ' The collection belongs to the parent record, so the rows added here are written when
            ' the caller adds the parent.
            oChildren = pGeneralData.Child(pData.ChildTable)

            ' Every row of the child sheet is scanned for each parent row, so a sheet of n rows is
            ' read once per main table row.
            For i = 0 To pData.Data.Rows.Count - 1
                ' Rows with an empty Code are skipped.
                If Not IsDBNull(pData.Data.Rows(i).Item("Code")) AndAlso pCode = pData.Data.Rows(i).Item("Code") Then
                    Dim oChild As SAPbobsCOM.GeneralData = oChildren.Add()

                    For c = 0 To pData.Data.Columns.Count - 1
                        If Not IsDBNull(pData.Data.Rows(i).Item(c)) Then
                            If pData.Data.Columns(c).ColumnName.Substring(0, 1) <> "#" Then
                                ' Code only links the child row to its parent and is not written
                                ' as a child field.
                                If pData.Data.Columns(c).ColumnName <> "Code" Then
                                    Dim oValue As Object
                                    oValue = oChild.GetProperty(pData.Data.Columns(c).ColumnName)

                                    Dim typeName As String = oValue.GetType.ToString
                                    If typeName = "System.Int32" Then
                                        oChild.SetProperty(pData.Data.Columns(c).ColumnName, CInt(pData.Data.Rows(i).Item(c)))
                                    ElseIf typeName = "System.String" Then
                                        ' Child strings are trimmed, while the parent's strings in
                                        ' ProcessUdoMigration are written as read.
                                        oChild.SetProperty(pData.Data.Columns(c).ColumnName, CStr(pData.Data.Rows(i).Item(c)).Trim)
                                    Else
                                        oChild.SetProperty(pData.Data.Columns(c).ColumnName, pData.Data.Rows(i).Item(c))
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

            Next

        Catch ex As Exception
            ' The error goes on to the caller, so the parent is not added with part of its
            ' children.
            LogAndShowError("ProcessUdoMigration. Error. " & ex.Message & ". Row " & i, ex)
            Throw
        End Try
    End Sub

    Private Sub ListV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListV.KeyDown
        If e.KeyCode = Keys.Delete Then
            If ListV.SelectedItems.Count > 0 Then
                ' Only the first selected item is removed, even when several are selected.
                ListV.Items.Remove(ListV.SelectedItems(0))
            End If
        End If
    End Sub

    Private Sub cmbUdo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbUdo.SelectedIndexChanged
        Try
            ' SelectedIndex is -1 while the list is being rebound or has no rows, and then there
            ' is no UDO code to look up.
            If cmbUdo.SelectedIndex < 0 Then Exit Sub
            Dim oDataLoader As New dataLoaders
            ' Column 0 of the selected row is the UDO code, and it selects which child tables the
            ' next combo offers.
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
