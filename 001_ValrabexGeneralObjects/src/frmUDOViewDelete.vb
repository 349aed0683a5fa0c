' Windows form for browsing and deleting records of a user-defined object through SAPbobsCOM
' general services. Choosing an object in cmbUdo fills cmbChildTable, and LoadData shows either
' the chosen child table or the object's main table in dgv. Deleting acts on the grid's selected
' rows and then reloads the grid. oSelectedUDO and oSelectedChild are set by LoadData and read by
' the delete path, so deletes target what was last loaded, not what the combo boxes show now.
Imports SAPbobsCOM

Public Class frmUdoViewDelete

    ''' <summary>
    ''' Both start empty, so a delete before any load shows the status message instead of calling
    ''' the service.
    ''' </summary>
    Dim oSelectedUDO As String = ""
    Dim oSelectedChild As String = ""


    Private Sub frmUdoViewDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadUDOs()
    End Sub

    Private Sub LoadUDOs()
        Try

            Dim dl As New dataLoaders
            Dim Table As DataTable = dl.LoadUdos
            cmbUdo.DataSource = Table
            cmbUdo.DisplayMember = "Code"

        Catch ex As Exception
            LogAndShowError("LoadUDOs", ex)
        End Try

    End Sub

    Private Sub cmbUdo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUdo.SelectedIndexChanged
        Try
            If cmbUdo.SelectedIndex < 0 Then Exit Sub

            Dim dl As New dataLoaders
            ' SelectedItem is a row of the bound table; index 0 reads its first column, the object
            ' code used to fetch that object's child tables.
            Dim Table As DataTable = dl.LoadUdoChildTables(cmbUdo.SelectedItem(0))

            cmbChildTable.DataSource = Table
            cmbChildTable.DisplayMember = "TableName"

        Catch ex As Exception
            LogAndShowError("LoadData", ex)
        End Try
    End Sub

    Private Sub btnLoadData_Click(sender As Object, e As EventArgs) Handles btnLoadData.Click
        LoadData()
    End Sub

    Private Sub LoadData()
        Dim sTableName As String

        Try
            Dim dl As New dataLoaders
            oSelectedUDO = cmbUdo.SelectedItem(0)
            oSelectedChild = cmbChildTable.SelectedItem(0)

            ' Example: object "X" with child "None" or empty loads table "X"; object "X" with
            ' child "Y" loads "Y".
            If oSelectedChild = "" And oSelectedUDO = "" Then
                StatusBar_SetMessage("Load an UDO table", MsgType.MsgError, 5000)
                Exit Sub
            ElseIf oSelectedChild <> "" And oSelectedChild <> "None" Then
                sTableName = oSelectedChild
            Else
                sTableName = oSelectedUDO
            End If

            dgv.DataSource = dl.LoadTableData(sTableName)

        Catch ex As Exception
            LogAndShowError("LoadData", ex)
        End Try
    End Sub

    Private Sub btnDeleteSelected_Click(sender As Object, e As EventArgs) Handles btnDeleteSelected.Click
        ' Delete runs first so the reload shows the table without the removed rows; Delete catches
        ' its own errors, so the reload still runs.
        Delete()
        LoadData()
    End Sub

    Private Sub Delete()
        Try

            If oSelectedChild = "" And oSelectedUDO = "" Then
                StatusBar_SetMessage("Load an UDO table", MsgType.MsgError, 5000)
                Exit Sub
            ElseIf oSelectedChild <> "" And oSelectedChild <> "None" Then
                DeleteSelectedChild()
            Else
                DeleteSelected()
            End If

        Catch ex As Exception
            LogAndShowError("Delete", ex)
        End Try
    End Sub

    Private Sub DeleteSelected()

        Try

            Dim oGeneralService As SAPbobsCOM.GeneralService
            Dim oGeneralParams As SAPbobsCOM.GeneralDataParams

            oCmpSrv = oCompany.GetCompanyService()
            oGeneralService = oCmpSrv.GetGeneralService(oSelectedUDO)
            oGeneralParams = oGeneralService.GetDataInterface(SAPbobsCOM.GeneralServiceDataInterfaces.gsGeneralDataParams)

            Dim i As Integer
            ' One params object is reused, with Code overwritten for each selected row; an
            ' exception stops the loop, and rows deleted before it stay deleted.
            For i = 0 To dgv.SelectedRows.Count - 1
                oGeneralParams.SetProperty("Code", dgv.SelectedRows(i).Cells("Code").Value)

                Call oGeneralService.Delete(oGeneralParams)
            Next

        Catch ex As Exception
            LogAndShowError("DeleteSelected", ex)
        End Try

    End Sub

    Private Sub DeleteSelectedChild()
        Dim oGeneralService As SAPbobsCOM.GeneralService = Nothing
        Dim oGeneralData As SAPbobsCOM.GeneralData = Nothing
        Dim oGeneralDataCollection As SAPbobsCOM.GeneralDataCollection
        Dim oChildGeneralData As SAPbobsCOM.GeneralData
        Dim oGeneralParams As SAPbobsCOM.GeneralDataParams = Nothing
        Dim i As Integer, j As Integer

        Try
            oGeneralService = oCmpSrv.GetGeneralService(oSelectedUDO)
            oGeneralParams = oGeneralService.GetDataInterface(SAPbobsCOM.GeneralServiceDataInterfaces.gsGeneralDataParams)

            For i = 0 To dgv.SelectedRows.Count - 1
                oGeneralParams.SetProperty("Code", dgv.SelectedRows(i).Cells("Code").Value)

                ' The whole parent record is fetched by the selected row's Code, because child
                ' lines are removed through their parent.
                oGeneralData = oGeneralService.GetByParams(oGeneralParams)

                'Gets the collection of Children
                oGeneralDataCollection = oGeneralData.Child(oSelectedChild)
                For j = 0 To oGeneralDataCollection.Count - 1

                    oChildGeneralData = oGeneralDataCollection.Item(j)

                    ' Matches the child line by the grid row's LineId; only the first match is
                    ' removed, and Exit For stops before the shrunken collection is indexed again.
                    If oChildGeneralData.GetProperty("LineId") = CInt(dgv.SelectedRows(i).Cells("LineId").Value) Then
                        oGeneralDataCollection.Remove(j)
                        Exit For
                    End If
                Next

                ' Saves the parent with its child collection; this runs even when no line matched,
                ' passing the data as it was fetched.
                oGeneralService.Update(oGeneralData)

            Next

        Catch ex As Exception
            LogAndShowError("DeleteSelectedChild", ex)
        End Try
    End Sub

End Class
