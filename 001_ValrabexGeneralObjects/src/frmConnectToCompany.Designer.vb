<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectToCompany
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtLicensePort As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLicenseServer As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDBPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDBUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDBServer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdLogInComp As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbDBType As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbDBType = New System.Windows.Forms.ComboBox()
        Me.txtLicensePort = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtLicenseServer = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCompanyPassword = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCompanyUserName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDBPassword = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDBUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDBName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDBServer = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdLogInComp = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbDBType
        '
        Me.cmbDBType.BackColor = System.Drawing.Color.White
        Me.cmbDBType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDBType.Items.AddRange(New Object() {"DB_2", "HANADB", "MAXDB", "MSSQL", "MSSQL2005", "MSSQL2008", "MSSQL2012", "MSSQL2014", "SYBASE"})
        Me.cmbDBType.Location = New System.Drawing.Point(141, 153)
        Me.cmbDBType.Name = "cmbDBType"
        Me.cmbDBType.Size = New System.Drawing.Size(121, 21)
        Me.cmbDBType.TabIndex = 66
        '
        'txtLicensePort
        '
        Me.txtLicensePort.Location = New System.Drawing.Point(141, 55)
        Me.txtLicensePort.Name = "txtLicensePort"
        Me.txtLicensePort.Size = New System.Drawing.Size(121, 20)
        Me.txtLicensePort.TabIndex = 65
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(21, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 64
        Me.Label10.Text = "Port"
        '
        'txtLicenseServer
        '
        Me.txtLicenseServer.Location = New System.Drawing.Point(141, 33)
        Me.txtLicenseServer.Name = "txtLicenseServer"
        Me.txtLicenseServer.Size = New System.Drawing.Size(121, 20)
        Me.txtLicenseServer.TabIndex = 61
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(21, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "License Server"
        '
        'txtCompanyPassword
        '
        Me.txtCompanyPassword.Location = New System.Drawing.Point(141, 275)
        Me.txtCompanyPassword.Name = "txtCompanyPassword"
        Me.txtCompanyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCompanyPassword.Size = New System.Drawing.Size(121, 20)
        Me.txtCompanyPassword.TabIndex = 57
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(21, 279)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 16)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "Company Password"
        '
        'txtCompanyUserName
        '
        Me.txtCompanyUserName.Location = New System.Drawing.Point(141, 253)
        Me.txtCompanyUserName.Name = "txtCompanyUserName"
        Me.txtCompanyUserName.Size = New System.Drawing.Size(121, 20)
        Me.txtCompanyUserName.TabIndex = 55
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(21, 257)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "Company UserName"
        '
        'txtDBPassword
        '
        Me.txtDBPassword.Location = New System.Drawing.Point(141, 202)
        Me.txtDBPassword.Name = "txtDBPassword"
        Me.txtDBPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDBPassword.Size = New System.Drawing.Size(121, 20)
        Me.txtDBPassword.TabIndex = 53
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(21, 206)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "DataBase Password"
        '
        'txtDBUserName
        '
        Me.txtDBUserName.Location = New System.Drawing.Point(141, 178)
        Me.txtDBUserName.Name = "txtDBUserName"
        Me.txtDBUserName.Size = New System.Drawing.Size(121, 20)
        Me.txtDBUserName.TabIndex = 51
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(21, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 16)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "DataBase UserName"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "DataBase Type"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(141, 129)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(121, 20)
        Me.txtDBName.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(21, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "DataBase Name"
        '
        'txtDBServer
        '
        Me.txtDBServer.Location = New System.Drawing.Point(141, 106)
        Me.txtDBServer.Name = "txtDBServer"
        Me.txtDBServer.Size = New System.Drawing.Size(121, 20)
        Me.txtDBServer.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "DB Server Name"
        '
        'cmdLogInComp
        '
        Me.cmdLogInComp.Location = New System.Drawing.Point(175, 305)
        Me.cmdLogInComp.Name = "cmdLogInComp"
        Me.cmdLogInComp.Size = New System.Drawing.Size(87, 27)
        Me.cmdLogInComp.TabIndex = 68
        Me.cmdLogInComp.Text = "Log In"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "License server"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "Database settings"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 13)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "Company settings"
        '
        'frmConnectToCompany
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 347)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtLicensePort)
        Me.Controls.Add(Me.cmbDBType)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmdLogInComp)
        Me.Controls.Add(Me.txtLicenseServer)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtDBServer)
        Me.Controls.Add(Me.txtCompanyPassword)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCompanyUserName)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDBPassword)
        Me.Controls.Add(Me.txtDBUserName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectToCompany"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connect to Company"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
