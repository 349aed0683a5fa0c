Imports System.Configuration
Imports System.Threading

Public Class MainWindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartOpensTheMainWindowNotConnected()
        ' Ui starts the program on its own STA thread when no live main window exists, then runs
        ' these steps on that thread.
        Ui(Sub()
               Assert.Equal("Migration Tool", oMainForm.Text)
               Assert.True(oMainForm.Visible)
               Assert.Equal("Not connected to a company", oMainForm.statusCompany.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub ConnectLoadsTheSavedSettingsConnectsAndSavesThem()
        ' Each test gets a fresh temp folder holding its own SBODEMO.sqlite; that folder path is
        ' what goes into the server box.
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Dim oForm As frmConnectToCompany = Open(Of frmConnectToCompany)(oMainForm.mnLogin)
               ' The form opens with the values from appSettings; the database type is stored as
               ' the combo's index, hence the CInt.
               Assert.Equal(ConfigurationManager.AppSettings("DbServerName"), oForm.txtDBServer.Text)
               Assert.Equal(ConfigurationManager.AppSettings("LicenseServer"), oForm.txtLicenseServer.Text)
               Assert.Equal(CInt(ConfigurationManager.AppSettings("DatabaseType")), oForm.cmbDBType.SelectedIndex)

               ' Only the server and user name change; the database name stays as loaded, so the
               ' saved DatabaseName must come back as SBODEMO.
               oForm.txtDBServer.Text = sServer
               oForm.txtCompanyUserName.Text = "tester"
               oForm.cmdLogInComp.PerformClick()

               Assert.Equal("Connected to Demo Company", oMainForm.statusCompany.Text)
               Assert.False(oMainForm.mnLogin.Enabled)
               Assert.True(oMainForm.mnLogOut.Enabled)
               ' OpenExeConfiguration rereads the config file instead of the cached AppSettings,
               ' so these checks prove the values reached disk.
               Dim oSaved = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings
               Assert.Equal(sServer, oSaved("DbServerName").Value)
               Assert.Equal("SBODEMO", oSaved("DatabaseName").Value)
               Assert.Equal("tester", oSaved("CompanyUserName").Value)
           End Sub)
    End Sub

    <Fact>
    Public Sub ConnectAsksForADatabaseTypeAndReportsAMissingCompany()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Dim oForm As frmConnectToCompany = Open(Of frmConnectToCompany)(oMainForm.mnLogin)
               oForm.txtDBServer.Text = sServer
               oForm.cmbDBType.SelectedIndex = -1
               oForm.cmdLogInComp.PerformClick()
               Assert.Equal("Please, select a DataBase Type", oMainForm.lblstatus.Text)

               oForm.cmbDBType.SelectedItem = "MSSQL2014"
               ' Only SBODEMO.sqlite exists in the server folder, so NOCOMPANY is not found: the
               ' status shows a negative code with the message, and nothing stays connected.
               oForm.txtDBName.Text = "NOCOMPANY"
               oForm.cmdLogInComp.PerformClick()
               Assert.StartsWith("Error. Code: -", oMainForm.lblstatus.Text)
               Assert.Contains(". Msg: Company database 'NOCOMPANY' not found", oMainForm.lblstatus.Text)
               Assert.False(oCompany.Connected)
               Assert.Equal("Not connected to a company", oMainForm.statusCompany.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub TheLicenceCheckAfterConnectingReportsTheLicenceMissing()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               ' The connection itself succeeds; the licence check that follows fails on the demo
               ' company, leaving gLicensed False while the company is still connected.
               Connect(sServer)
               Assert.True(oCompany.Connected)
               Assert.Equal("Apparel And Footwear License is missing", oMainForm.lblstatus.Text)
               Assert.False(gLicensed)
           End Sub)
    End Sub

    <Fact>
    Public Sub AStatusMessageIsClearedOnTheWindowsThreadWhenItsTimeIsUp()
        Ui(Sub()
               ' While these invoked steps run the UI thread is busy, so the message must still be
               ' showing.
               StatusBar_SetMessage("Working", MsgType.MsgInfo, 1)
               Thread.Sleep(300)
               Assert.Equal("Working", oMainForm.lblstatus.Text)
           End Sub)
        ' The clear is awaited outside Ui, when the UI thread is free again; SpinUntil gives up
        ' after five seconds and the assertion then fails.
        Assert.True(SpinWait.SpinUntil(Function() oMainForm.lblstatus.Text = "", 5000))
    End Sub

    <Fact>
    Public Sub DisconnectGoesBackToNotConnected()
        Dim sServer As String = NewDemoCompany()
        Ui(Sub()
               Connect(sServer)
               oMainForm.mnLogOut.PerformClick()
               Assert.False(oCompany.Connected)
               Assert.Equal("Not connected to a company", oMainForm.statusCompany.Text)
               Assert.True(oMainForm.mnLogin.Enabled)
               Assert.False(oMainForm.mnLogOut.Enabled)
           End Sub)
    End Sub

    <Fact>
    Public Sub WindowsMenuArrangesAndClosesTheWindows()
        Ui(Sub()
               Dim oFirst As Form = Open(Of frmConnectToCompany)(oMainForm.mnLogin)
               ' The same menu item opens a second, separate window, since Open returns only the
               ' child that is new.
               Dim oSecond As Form = Open(Of frmConnectToCompany)(oMainForm.mnLogin)

               ' Cascade shifts both edges, vertical tiling sets the windows side by side on one
               ' top, and horizontal tiling stacks them on one left.
               oMainForm.CascadeToolStripMenuItem.PerformClick()
               Assert.NotEqual(oFirst.Left, oSecond.Left)
               Assert.NotEqual(oFirst.Top, oSecond.Top)

               oMainForm.TileVerticalToolStripMenuItem.PerformClick()
               Assert.NotEqual(oFirst.Left, oSecond.Left)
               Assert.Equal(oFirst.Top, oSecond.Top)

               oMainForm.TileHorizontalToolStripMenuItem.PerformClick()
               Assert.Equal(oFirst.Left, oSecond.Left)
               Assert.NotEqual(oFirst.Top, oSecond.Top)

               oMainForm.CloseAllToolStripMenuItem.PerformClick()
               Assert.Empty(oMainForm.MdiChildren)
           End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Dim oWindow As mainForm = Nothing
        Ui(Sub()
               oWindow = oMainForm
               Open(Of frmConnectToCompany)(oMainForm.mnLogin)
               oMainForm.ExitToolStripMenuItem.PerformClick()
           End Sub)
        ' Waiting outside Ui leaves the UI thread free to shut down; once the window is disposed,
        ' the next Ui call starts the program again.
        Assert.True(SpinWait.SpinUntil(Function() oWindow.IsDisposed, 10000))
    End Sub

End Class
