''' <summary>
''' Drives the three migration windows end to end: a workbook is chosen, sheets are mapped to a
''' UDO's main and child tables or to a UDT, and Process runs. The outcome is read both from the
''' coloured result grid and from the rows then stored in the demo company. Map, Results and Marks
''' keep those steps short, and ProgramTest's constructor makes each test start disconnected with no
''' window open.
''' </summary>
Public Class MigrationTests
    Inherits ProgramTest

    ''' <summary>
    ''' Picks the sheet, then the target table, then clicks Add, the order a user follows; Pick
    ''' fails the test if either text is missing from its combo.
    ''' </summary>
    Private Shared Sub Map(pSheets As ComboBox, pSheet As String, pTargets As ComboBox, pTarget As String, pAdd As Button)
        Pick(pSheets, pSheet)
        Pick(pTargets, pTarget)
        pAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' Single throws unless exactly one result window is open, which holds because each test starts
    ''' with all windows closed.
    ''' </summary>
    Private Shared Function Results() As frmDisplayExcelData
        Return oMainForm.MdiChildren.OfType(Of frmDisplayExcelData).Single
    End Function

    ''' <summary>
    ''' One entry per data row, the grid's new-row placeholder skipped: the first cell's back colour
    ''' name, a space and the --Result-- text, e.g. "LightGreen Ok"; Convert.ToString turns an empty
    ''' cell into an empty string.
    ''' </summary>
    Private Shared Function Marks(pGrid As DataGridView) As String()
        Dim oMarks As New List(Of String)
        For Each oRow As DataGridViewRow In pGrid.Rows
            If Not oRow.IsNewRow Then oMarks.Add(oRow.Cells(0).Style.BackColor.Name & " " & Convert.ToString(oRow.Cells("--Result--").Value))
        Next
        Return oMarks.ToArray
    End Function

    <Fact>
    Public Sub UdoAddDataAddsAnObjectPerMainRowWithItsChildRows()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdoMigration = Open(Of frmUdoMigration)(oMainForm.mnUdoAdd)
               Assert.Equal({"VALX_ITEMS"}, Column(oForm.cmbUdo.DataSource, "Code"))
               Assert.Equal({"None", "VALX_ITEMLINES"}, Column(oForm.cmbChildTable.DataSource, "TableName"))
               ChooseWorkbook(oForm.OpenExcelFiles)
               ' The main table, listed as None, is mapped before any child table.
               Map(oForm.cmbSheetName, "Items", oForm.cmbChildTable, "None", oForm.btnAddData)
               Map(oForm.cmbSheetName, "Item Lines", oForm.cmbChildTable, "VALX_ITEMLINES", oForm.btnAddData)

               oForm.btnProcess.PerformClick()

               Dim sMarks As String() = Marks(Results.dataGV)
               Assert.Equal("LightGreen Ok", sMarks(0))
               ' The second mark is red and must carry some message after the colour, without
               ' fixing its text.
               Assert.StartsWith("OrangeRed ", sMarks(1))
               Assert.NotEqual("OrangeRed ", sMarks(1))
               ' I001 and I002 come with the demo company, as ViewDeleteTests loads them from a
               ' fresh one; I003 and its two lines are what Process added.
               Assert.Equal({"I001|Shirt|Cotton|10", "I002|Boot|Leather|4", "I003|Hat|Wool|5"}, Rows("VALX_ITEMS", "Code,Name,U_Text,U_Qty"))
               Assert.Equal({"I003|1|Small|1", "I003|2|Medium|2"}, Rows("VALX_ITEMLINES", "Code,LineId,U_Text,U_Qty").Where(Function(r) r.StartsWith("I003")))
           End Sub)
    End Sub

    <Fact>
    Public Sub UdoMappingsStartWithOneMainTableAndAreRemovedWithDelete()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdoMigration = Open(Of frmUdoMigration)(oMainForm.mnUdoAdd)
               ChooseWorkbook(oForm.OpenExcelFiles)

               ' A child table as the first mapping is refused and nothing is listed.
               Map(oForm.cmbSheetName, "Item Lines", oForm.cmbChildTable, "VALX_ITEMLINES", oForm.btnAddData)
               Assert.Equal("First item cannot be an UDO child table", oMainForm.lblstatus.Text)
               Assert.Equal(0, oForm.ListV.Items.Count)

               Map(oForm.cmbSheetName, "Items", oForm.cmbChildTable, "None", oForm.btnAddData)
               ' A second main-table mapping is refused, leaving the one entry: workbook path,
               ' sheet, UDO code, "False" and "None".
               Map(oForm.cmbSheetName, "Items", oForm.cmbChildTable, "None", oForm.btnAddData)
               Assert.Equal("Only one UDO main table can be migrated in a process.", oMainForm.lblstatus.Text)
               Assert.Equal(1, oForm.ListV.Items.Count)
               Assert.Equal({Workbook, "Items", "VALX_ITEMS", "False", "None"}, oForm.ListV.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))

               oForm.ListV.Items(0).Selected = True
               ' Delete is raised through OnKeyDown, as a key press would, and removes the
               ' selected mapping.
               Raise(oForm.ListV, "OnKeyDown", New KeyEventArgs(Keys.Delete))
               Assert.Equal(0, oForm.ListV.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub UdoUpdateDataChangesObjectsByCodeAndMarksTheRowsItCannotUpdate()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdoMigrationUpdate = Open(Of frmUdoMigrationUpdate)(oMainForm.UpdateDataToolStripMenuItem)
               ChooseWorkbook(oForm.OpenExcelFiles)
               Map(oForm.cmbSheetName, "Updates", oForm.cmbChildTable, "None", oForm.btnAddData)
               Map(oForm.cmbSheetName, "Update Lines", oForm.cmbChildTable, "VALX_ITEMLINES", oForm.btnAddData)

               oForm.btnProcess.PerformClick()

               Dim sMarks As String() = Marks(Results.dataGV)
               ' Updates find objects by Code: I999 has no match and is reported by its code.
               Assert.Equal("LightGreen Ok", sMarks(0))
               Assert.Equal("OrangeRed No matching records found (Code 'I999')", sMarks(1))
               ' I002's child line has a quantity that is no number: I002 is not saved at all.
               Assert.StartsWith("OrangeRed ", sMarks(2))
               Assert.NotEqual("OrangeRed ", sMarks(2))
               ' I001's header and both lines get the new values and a third line is appended,
               ' while I002 keeps every value it had.
               Assert.Equal({"I001|Shirt v2|Cotton|11", "I002|Boot|Leather|4"}, Rows("VALX_ITEMS", "Code,Name,U_Text,U_Qty"))
               Assert.Equal({"I001|1|Small v2|30", "I001|2|Large v2|70", "I001|3|XL|90", "I002|1|Size 42|4"}, Rows("VALX_ITEMLINES", "Code,LineId,U_Text,U_Qty"))
           End Sub)
    End Sub

    <Fact>
    Public Sub UdtAddDataAddsEachRowAndMarksTheRejectedOne()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdtMigration = Open(Of frmUdtMigration)(oMainForm.mnUdtAdd)
               Assert.Equal({"VALX_NOTES"}, Column(oForm.cmbUdt.DataSource, "TableName"))
               ChooseWorkbook(oForm.OpenExcelFiles)
               Map(oForm.cmbSheetName, "Notes", oForm.cmbUdt, "VALX_NOTES", oForm.btnAddData)

               oForm.btnProcess.PerformClick()

               ' The rejected row's message is built from the company's last error, so a non-zero
               ' code first shows that an error was raised on this connection.
               Assert.NotEqual(0, oCompany.GetLastErrorCode)
               Assert.Equal({"LightGreen Ok", "OrangeRed " & oCompany.GetLastErrorCode & "-" & oCompany.GetLastErrorDescription, "LightGreen Ok", "LightGreen Ok"}, Marks(Results.dataGV))
               ' N005 has no Name, N004 no U_Text: both are added with those fields empty.
               Assert.Equal({"N001|First|Hello|1", "N002|Second|World|2", "N003|Third|Foo|3", "N004|Fourth||5", "N005||Bar|6"}, Rows("VALX_NOTES", "Code,Name,U_Text,U_Qty"))
           End Sub)
    End Sub

    <Fact>
    Public Sub MigrationWindowsRefuseToOpenWithoutAConnection()
        Ui(Sub()
               For Each oItem As ToolStripMenuItem In {oMainForm.mnUdoAdd, oMainForm.UpdateDataToolStripMenuItem, oMainForm.mnUdtAdd}
                   oMainForm.lblstatus.Text = ""
                   ' The status is cleared before each click so the message checked belongs to
                   ' that click; no window may open.
                   oItem.PerformClick()
                   Assert.Equal("Not connected to a company", oMainForm.lblstatus.Text)
                   Assert.Empty(oMainForm.MdiChildren)
               Next
           End Sub)
    End Sub

End Class
