''' <summary>
''' Checks the view-and-delete windows for UDOs and UDTs against a fresh demo company: the UDO and
''' child-table lists, the rows Load Data shows, and what Delete Selected removes from both the grid
''' and the company's tables. Rows re-reads a table through dataLoaders after each delete, so the
''' checks see the stored data, not only the grid. Each test starts disconnected with no window
''' open.
''' </summary>
Public Class ViewDeleteTests
    Inherits ProgramTest

    <Fact>
    Public Sub UdoViewDeleteListsLoadsAndDeletesWholeObjects()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdoViewDelete = Open(Of frmUdoViewDelete)(oMainForm.mnUdoViewDelete)
               Assert.Equal({"VALX_ITEMS"}, Column(oForm.cmbUdo.DataSource, "Code"))
               Assert.Equal({"None", "VALX_ITEMLINES"}, Column(oForm.cmbChildTable.DataSource, "TableName"))

               oForm.btnLoadData.PerformClick()
               ' A fresh demo company holds the objects I001 and I002.
               Assert.Equal({"I001", "I002"}, Column(oForm.dgv.DataSource, "Code"))

               SelectRows(oForm.dgv, Function(r) r.Cells("Code").Value = "I001")
               ' Deleting the main row removes the whole object: the grid drops I001 and
               ' VALX_ITEMLINES keeps only I002's line.
               oForm.btnDeleteSelected.PerformClick()
               Assert.Equal({"I002"}, Column(oForm.dgv.DataSource, "Code"))
               Assert.Equal({"I002|1"}, Rows("VALX_ITEMLINES", "Code,LineId"))
           End Sub)
    End Sub

    <Fact>
    Public Sub UdoViewDeleteDeletesTheChosenChildLines()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdoViewDelete = Open(Of frmUdoViewDelete)(oMainForm.mnUdoViewDelete)
               ' With the child table chosen, Load Data lists the lines of every object rather
               ' than the objects.
               Pick(oForm.cmbChildTable, "VALX_ITEMLINES")
               oForm.btnLoadData.PerformClick()
               Assert.Equal({"Small", "Large", "Size 42"}, Column(oForm.dgv.DataSource, "U_Text"))

               ' A line is picked by Code and LineId together, since LineId repeats across
               ' objects.
               SelectRows(oForm.dgv, Function(r) r.Cells("Code").Value = "I001" AndAlso r.Cells("LineId").Value = 1)
               oForm.btnDeleteSelected.PerformClick()
               Assert.Equal({"Large", "Size 42"}, Column(oForm.dgv.DataSource, "U_Text"))
               Assert.Equal({"I001|2|Large", "I002|1|Size 42"}, Rows("VALX_ITEMLINES", "Code,LineId,U_Text"))
               ' Only that one line goes; both objects remain.
               Assert.Equal({"I001", "I002"}, Rows("VALX_ITEMS", "Code"))
           End Sub)
    End Sub

    <Fact>
    Public Sub ViewWindowsOpenWithoutAConnectionAndShowTheError()
        Ui(Sub()
               ' Without a connection the window still opens, since Open would fail otherwise, and
               ' the status starts with LoadUDOs. and mentions not connected.
               Dim oForm As frmUdoViewDelete = Open(Of frmUdoViewDelete)(oMainForm.mnUdoViewDelete)
               Assert.StartsWith("LoadUDOs. ", oMainForm.lblstatus.Text)
               Assert.Contains("not connected", oMainForm.lblstatus.Text)

               Open(Of frmUdtViewDelete)(oMainForm.mnUdtViewDelete)
               Assert.StartsWith("LoadUDTs. ", oMainForm.lblstatus.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub UdtViewDeleteListsLoadsAndDeletesRows()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdtViewDelete = Open(Of frmUdtViewDelete)(oMainForm.mnUdtViewDelete)
               Assert.Equal({"VALX_NOTES"}, Column(oForm.cmbUdt.DataSource, "TableName"))

               oForm.btnLoadData.PerformClick()
               Assert.Equal({"N001", "N002"}, Column(oForm.dgv.DataSource, "Code"))

               SelectRows(oForm.dgv, Function(r) r.Cells("Code").Value = "N001")
               oForm.btnDeleteSelected.PerformClick()
               Assert.Equal({"N002"}, Column(oForm.dgv.DataSource, "Code"))
               Assert.Equal({"N002"}, Rows("VALX_NOTES", "Code"))
           End Sub)
    End Sub

    <Fact>
    Public Sub UdtDeleteReportsACodeThatIsNoLongerThere()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               Dim oForm As frmUdtViewDelete = Open(Of frmUdtViewDelete)(oMainForm.mnUdtViewDelete)
               oForm.btnLoadData.PerformClick()
               ' The row is removed straight from the SQLite file behind the program's back, so
               ' the grid still lists N002 when it is deleted.
               Sql(sServer, "DELETE FROM ""@VALX_NOTES"" WHERE Code = 'N002'")

               SelectRows(oForm.dgv, Function(r) r.Cells("Code").Value = "N002")
               oForm.btnDeleteSelected.PerformClick()
               Dim sMessage As String = "Cannot get row from UDT VALX_NOTES. Code: N002. Error: " & oCompany.GetLastErrorCode & "-" & oCompany.GetLastErrorDescription
               ' The same text goes to the status label and to the log file; afterwards the grid
               ' lists only what is left in the table.
               Assert.Equal(sMessage, oMainForm.lblstatus.Text)
               Assert.Contains(sMessage, IO.File.ReadAllText(Log.LogFile))
               Assert.Equal({"N001"}, Column(oForm.dgv.DataSource, "Code"))
           End Sub)
    End Sub

    <Fact>
    Public Sub ConnectedAsHanaTheListsAndLoadRunOnTheHanaQueries()
        Dim sServer As String = NewDemoCompany()
        ' DbRes is program state that survives across tests, so it is saved here and restored in
        ' Finally, and later tests keep the resource they had.
        Dim oDefault As Resources.ResourceManager = DbRes
        Try
            Ui(Sub()
                   Connect(sServer, "HANADB")
                   ' Connecting as HANADB switches DbRes to the Hana resource, whose LoadUdos
                   ' quotes the OUDO name.
                   Assert.Equal("Hana", DbRes.BaseName)
                   Assert.Contains("""OUDO""", DbRes.GetString("LoadUdos"))

                   Dim oForm As frmUdoViewDelete = Open(Of frmUdoViewDelete)(oMainForm.mnUdoViewDelete)
                   ' The Hana queries must give the same lists and rows from the same demo file.
                   Assert.Equal({"None", "VALX_ITEMLINES"}, Column(oForm.cmbChildTable.DataSource, "TableName"))
                   oForm.btnLoadData.PerformClick()
                   Assert.Equal({"I001", "I002"}, Column(oForm.dgv.DataSource, "Code"))

                   Dim oUdts As frmUdtViewDelete = Open(Of frmUdtViewDelete)(oMainForm.mnUdtViewDelete)
                   Assert.Equal({"VALX_NOTES"}, Column(oUdts.cmbUdt.DataSource, "TableName"))
               End Sub)
        Finally
            DbRes = oDefault
        End Try
    End Sub

End Class
