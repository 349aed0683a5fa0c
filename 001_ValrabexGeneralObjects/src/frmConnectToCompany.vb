' A login form that copies the text boxes into the shared oCompany object, connects it, and on
' success writes some of the fields back to the executable's appSettings. On load, LoadConfig
' fills the fields from appSettings, so values saved after one good login show up next time.
' SaveConfig writes back only the server, database name and company user name; the other loaded
' fields are never saved. A successful login sets oCmpSrv, runs the status and license checks,
' then closes the form. A failed login disconnects and clears oCmpSrv.
Imports System.Configuration

Public Class frmConnectToCompany

    Private Sub cmdLogInComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogInComp.Click

        Dim errNumber As Integer
        Dim PassString As String = ""
        Dim LogInError As Integer

        Try

            ' Host and port are joined with a colon, so "srv" and "30000" become "srv:30000".
            oCompany.LicenseServer = txtLicenseServer.Text & ":" & txtLicensePort.Text
            oCompany.DbUserName = txtDBUserName.Text
            oCompany.DbPassword = txtDBPassword.Text
            oCompany.Server = txtDBServer.Text
            oCompany.CompanyDB = txtDBName.Text
            oCompany.UserName = txtCompanyUserName.Text
            oCompany.Password = txtCompanyPassword.Text

            ' This is set before the type is known, so every type except HANA keeps the
            ' "SqlServer" resources. The Case Else exit also leaves it set.
            DbRes = New System.Resources.ResourceManager("SqlServer", Me.GetType.Assembly)
            Select Case cmbDBType.SelectedItem
                Case "DB_2"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_DB_2
                Case "HANADB"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_HANADB
                    ' Only HANA switches DbRes to the "Hana" resources; other types use the
                    ' "SqlServer" ones.
                    DbRes = New System.Resources.ResourceManager("Hana", Me.GetType.Assembly)
                Case "MAXDB"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_MAXDB
                Case "MSSQL"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_MSSQL
                Case "MSSQL2005"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_MSSQL2005
                Case "MSSQL2008"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_MSSQL2008
                Case "MSSQL2012"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_MSSQL2012
                Case "MSSQL2014"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_MSSQL2014
                Case "SYBASE"
                    oCompany.DbServerType = SAPbobsCOM.BoDataServerTypes.dst_SYBASE
                ' This catches no selection or an unlisted item. It returns before Connect, so no
                ' connection is attempted.
                Case Else
                    StatusBar_SetMessage("Please, select a DataBase Type", MsgType.MsgOK, 5000)
                    Me.Cursor = Cursors.Default
                    Exit Sub
            End Select


            Me.Cursor = Cursors.WaitCursor
            ' Connect returns 0 on success. On a nonzero result, GetLastError fills errNumber and
            ' PassString by reference.
            LogInError = oCompany.Connect
            StatusBar_SetMessage("Connecting to company...", MsgType.MsgInfo, 5000)

            If LogInError <> 0 Then
                oCompany.GetLastError(errNumber, PassString)
                StatusBar_SetMessage("Error. Code: " & errNumber & ". Msg: " & PassString, MsgType.MsgError, 5000)
                oCompany.Disconnect()
                oCmpSrv = Nothing
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                ' Settings are saved only after a successful connection, so a failed attempt never
                ' overwrites the stored defaults.
                SaveConfig()
                StatusBar_SetMessage("Succesfully connected to a company", MsgType.MsgOK, 5000)
                ' The company service is fetched before CheckCompanyStatus and VerifyLicenseNew
                ' run.
                oCmpSrv = oCompany.GetCompanyService()
                Me.Cursor = Cursors.Default
                CheckCompanyStatus()
                StatusBar_SetMessage("Verify License...", MsgType.MsgInfo, 5000)
                VerifyLicenseNew()
                Me.Close()

            End If

        Catch ex As Exception
            LogAndShowError("Connecting", ex)
        End Try

    End Sub


    Private Sub LogInForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadConfig()
    End Sub

    Private Sub LoadConfig()
        Try
            txtDBServer.Text = ConfigurationManager.AppSettings.Item("DbServerName")
            txtDBName.Text = ConfigurationManager.AppSettings.Item("DatabaseName")
            txtDBUserName.Text = ConfigurationManager.AppSettings.Item("DbUserName")
            txtCompanyUserName.Text = ConfigurationManager.AppSettings.Item("CompanyUserName")
            txtLicenseServer.Text = ConfigurationManager.AppSettings.Item("LicenseServer")
            txtLicensePort.Text = ConfigurationManager.AppSettings.Item("LicenseServerPort")
            Try
                ' DatabaseType is stored as an index into cmbDBType, not as a type name. A
                ' non-numeric or out-of-range value is swallowed here, which leaves the combo
                ' unselected, and login then stops at the database-type prompt.
                cmbDBType.SelectedIndex = CInt(ConfigurationManager.AppSettings.Item("DatabaseType"))
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Log.LogError("Error loading default settings from settings", ex)
        End Try

    End Sub


    Private Sub SaveConfig()
        Try
            ' Each key must already exist in the file. Settings returns Nothing for a missing key,
            ' so the assignment throws, and the Catch logs it and skips the remaining writes.
            Dim oConfiguration As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            oConfiguration.AppSettings.Settings("DbServerName").Value = txtDBServer.Text
            oConfiguration.AppSettings.Settings("DatabaseName").Value = txtDBName.Text
            oConfiguration.AppSettings.Settings("CompanyUserName").Value = txtCompanyUserName.Text
            oConfiguration.Save(ConfigurationSaveMode.Modified, True)
            ' Refreshing drops the cached section, so later ConfigurationManager.AppSettings reads
            ' in this process see the saved values.
            ConfigurationManager.RefreshSection("appSettings")
        Catch ex As Exception
            Log.LogError("Error saving settings", ex)
        End Try

    End Sub

End Class
