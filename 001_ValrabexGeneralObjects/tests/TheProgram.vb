Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as its Sub Main does, on a thread of its own, and runs each test's steps on
''' that UI thread. Demo companies are made from stubs/demo-company.sql.
''' </summary>
Friend Module TheProgram

    Friend ReadOnly Workbook As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "migration.xlsx")

    Sub Ui(pSteps As Action)
        If oMainForm Is Nothing OrElse oMainForm.IsDisposed Then
            oMainForm = Nothing
            Dim oThread As New Thread(AddressOf mainForm.Main)
            oThread.SetApartmentState(ApartmentState.STA)
            oThread.IsBackground = True
            oThread.Start()
            SpinWait.SpinUntil(Function() oMainForm IsNot Nothing AndAlso oMainForm.IsHandleCreated AndAlso oMainForm.Visible, 20000)
        End If
        oMainForm.Invoke(pSteps)
    End Sub

    ''' <summary>
    ''' A new demo company, SBODEMO, in a folder of its own: the server name to connect to.
    ''' </summary>
    Function NewDemoCompany() As String
        Dim sServer As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName)
        Directory.CreateDirectory(sServer)
        Sql(sServer, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "demo-company.sql")))
        Return sServer
    End Function

    Sub Sql(pServer As String, pStatements As String)
        Using oDb As New SqliteConnection("Data Source=" & Path.Combine(pServer, "SBODEMO.sqlite"))
            oDb.Open()
            Using oCommand As SqliteCommand = oDb.CreateCommand
                oCommand.CommandText = pStatements
                oCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Main > Connect to a company, with the saved settings but for the server and database type.
    ''' </summary>
    Sub Connect(pServer As String, Optional pDbType As String = "MSSQL2014")
        Dim oForm As frmConnectToCompany = Open(Of frmConnectToCompany)(oMainForm.mnLogin)
        oForm.txtDBServer.Text = pServer
        oForm.txtDBName.Text = "SBODEMO"
        oForm.cmbDBType.SelectedItem = pDbType
        oForm.cmdLogInComp.PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks a menu item and returns the window that it opened.
    ''' </summary>
    Function Open(Of T As Form)(pItem As ToolStripMenuItem) As T
        Dim oBefore As Form() = oMainForm.MdiChildren
        pItem.PerformClick()
        Return oMainForm.MdiChildren.Except(oBefore).OfType(Of T).Single
    End Function

    ''' <summary>
    ''' Raises a control's protected On... method, as the control does when the user acts.
    ''' </summary>
    Sub Raise(pTarget As Object, pMethod As String, pArgs As EventArgs)
        pTarget.GetType.GetMethod(pMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pTarget, {pArgs})
    End Sub

    Sub ChooseWorkbook(pDialog As OpenFileDialog)
        pDialog.FileName = Workbook
        Raise(pDialog, "OnFileOk", New ComponentModel.CancelEventArgs)
    End Sub

    Sub Pick(pCombo As ComboBox, pText As String)
        pCombo.SelectedIndex = pCombo.FindStringExact(pText)
        Assert.NotEqual(-1, pCombo.SelectedIndex)
    End Sub

    Sub SelectRows(pGrid As DataGridView, pWhich As Func(Of DataGridViewRow, Boolean))
        pGrid.ClearSelection()
        For Each oRow As DataGridViewRow In pGrid.Rows
            oRow.Selected = pWhich(oRow)
        Next
    End Sub

    Function Column(pTable As Object, pColumn As String) As String()
        Return CType(pTable, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(pColumn))).ToArray
    End Function

    Function Rows(pTable As String, pColumns As String) As String()
        Dim oTable As DataTable = New dataLoaders().LoadTableData(pTable)
        Return oTable.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", pColumns.Split(","c).Select(Function(c) CStr(r(c))))).ToArray
    End Function

End Module

''' <summary>
''' Each test starts from the main window with no company connected and no window open.
''' </summary>
Public MustInherit Class ProgramTest

    Protected Sub New()
        Ui(Sub()
               oMainForm.CloseAllToolStripMenuItem.PerformClick()
               If oCompany.Connected Then oMainForm.mnLogOut.PerformClick()
               oMainForm.lblstatus.Text = ""
           End Sub)
    End Sub

End Class
