Imports SAPbobsCOM
Imports Lorsavel.ExcelConnStrings

Module mainModule

    ''' <summary>
    ''' This single connection is shared by every routine in this module and by forms such as
    ''' frmUdtViewDelete; each check and query depends on it having been connected first.
    ''' </summary>
    Public oCompany As New SAPbobsCOM.Company
    Public DbRes As New System.Resources.ResourceManager("SqlServer", GetType(mainModule).Assembly)
    Public oCmpSrv As SAPbobsCOM.CompanyService
    Public oMainForm As mainForm

    Public gLicensed As Boolean
    ''' <summary>
    ''' WithEvents lets TimerStatus_Elapsed handle Elapsed; a System.Timers.Timer raises Elapsed on
    ''' a thread-pool thread unless a SynchronizingObject is assigned.
    ''' </summary>
    Friend WithEvents TimerStatus As New Timers.Timer

    Public gExcelVer As ExcelVer = ExcelVer.Excel12

    Public Enum MsgType
        MsgError = 0
        MsgInfo = 1
        MsgOK = 2
    End Enum

#Region "Licensing"

    ''' <summary>
    ''' Reads the one license row with Code '1'. ISNULL turns null columns into empty strings, and
    ''' with no row every field stays empty from Reset. On an exception, the error is shown and the
    ''' object is returned as far as it was filled.
    ''' </summary>
    Private Function GetLicenseValues() As clsLicensesValues
        Dim oResponseValues As New clsLicensesValues
        Dim oRecordSet As SAPbobsCOM.Recordset = Nothing

        Try
            Dim strQuery As String

            oRecordSet = oCompany.GetBusinessObject(SAPbobsCOM.BoObjectTypes.BoRecordset)
            strQuery = "SELECT ISNULL(U_InstallID,'') AS U_InstallID, ISNULL(U_License,'') AS U_License, ISNULL(U_LicType,'') AS U_LicType, ISNULL(U_EndDate,'') AS U_EndDate, ISNULL(U_FCode,'') AS U_FCode, ISNULL(U_Qty,'') AS U_Qty, ISNULL(U_FCLength,'') AS U_FCLength, ISNULL(U_QtyLgth,'') AS U_QtyLgth FROM [@VALRABEX_APPTEXLIC] WHERE Code='1'"
            oRecordSet.DoQuery(strQuery)
            If oRecordSet.RecordCount > 0 Then
                oRecordSet.MoveFirst()
                With oResponseValues
                    .License = oRecordSet.Fields.Item("U_License").Value
                    ' These two values are fixed here rather than read from the table:
                    ' LicenseLength is always "10" and NLCK is always empty.
                    .LicenseLength = "10"
                    .NL = oRecordSet.Fields.Item("U_Qty").Value
                    .NLL = oRecordSet.Fields.Item("U_QtyLgth").Value
                    .NLCK = ""
                    .FC = oRecordSet.Fields.Item("U_FCode").Value
                    .FCL = oRecordSet.Fields.Item("U_FCLength").Value
                    .LT = oRecordSet.Fields.Item("U_LicType").Value
                    ' Valid takes the end date column as a string, with no parsing.
                    .Valid = oRecordSet.Fields.Item("U_EndDate").Value
                End With
            End If

        Catch ex As Exception
            LogAndShowError("Checking license - GetTotalQty", ex)
        Finally
            Util_ReleaseObject(oRecordSet)
        End Try

        Return oResponseValues

    End Function

    ''' <summary>
    ''' This function retrieves the License from database and checks that it is present
    ''' </summary>
    ''' <returns>True if a License is stored and False if not</returns>
    Public Function VerifyLicenseNew() As Boolean
        Dim oTmpLicenseValues As New clsLicensesValues

        Try
            oTmpLicenseValues = GetLicenseValues()
            ' Only presence is checked: a License that is empty or all spaces fails, and any other
            ' text passes, with no look at the end date or other fields. gLicensed is set as a
            ' side effect on every path.
            If oTmpLicenseValues.License.Trim = "" Then
                StatusBar_SetMessage("Apparel And Footwear License is missing", MsgType.MsgError)
                gLicensed = False
                Return False
            Else
                gLicensed = True
                Return True
            End If
        Catch ex As Exception
            StatusBar_SetMessage("Apparel And Footwear license is invalid, please contact Rentevio Consulting to require a valid license", MsgType.MsgError)
            gLicensed = False
            Return False
        Finally
            oTmpLicenseValues = Nothing
        End Try


    End Function

#End Region


#Region "Generic App"

    ''' <summary>
    ''' Uses the My.Forms default instance of mainForm to switch the login and logout menu items to
    ''' match the connection state.
    ''' </summary>
    Public Sub CheckCompanyStatus()

        If oCompany.Connected Then
            My.Forms.mainForm.mnLogin.Enabled = False
            My.Forms.mainForm.mnLogOut.Enabled = True
            My.Forms.mainForm.statusCompany.Text = "Connected to " & oCompany.CompanyName
        Else
            My.Forms.mainForm.mnLogin.Enabled = True
            My.Forms.mainForm.mnLogOut.Enabled = False
            My.Forms.mainForm.statusCompany.Text = "Not connected to a company"
        End If
    End Sub


    Public Function CheckCompanyIsConnected() As Boolean
        If Not oCompany.Connected Then
            StatusBar_SetMessage("Not connected to a company", MsgType.MsgError)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The status text is the source, a period and the message, e.g. "LoadData. " followed by the
    ''' exception text; if logging throws, that second error is logged in turn.
    ''' </summary>
    Public Sub LogAndShowError(pSource As String, pException As Exception)
        Try
            StatusBar_SetMessage(pSource & ". " & pException.Message, MsgType.MsgError)
            Log.LogError(pSource, pException)
        Catch ex As Exception
            Log.LogError("LogAndShowError", ex)
        End Try
    End Sub

    ''' <summary>
    ''' pTime is in milliseconds, 5000 by default; each call re-sets Interval and starts the timer,
    ''' so the label stays for pTime after the latest message.
    ''' </summary>
    Public Sub StatusBar_SetMessage(pText As String, pType As MsgType, Optional pTime As Integer = 5000)
        Try
            Dim locker As Object
            locker = New Object()
            SyncLock locker
                With oMainForm
                    ' Any other MsgType value keeps the previous background color.
                    Select Case pType
                        Case MsgType.MsgInfo
                            .lblstatus.BackColor = Color.FromArgb(159, 177, 203)
                        Case MsgType.MsgError
                            .lblstatus.BackColor = Color.Orange
                        Case MsgType.MsgOK
                            .lblstatus.BackColor = Color.FromArgb(127, 182, 123)
                    End Select

                    .lblstatus.Text = pText
                    .lblstatus.Visible = True
                    TimerStatus.Interval = pTime
                    TimerStatus.Start()
                End With
            End SyncLock
        Catch ex As Exception
            'Log No write because it's an error writing log
        End Try
    End Sub

    ''' <summary>
    ''' Clears and hides the label. Because Text was just set to empty, the check below stops the
    ''' timer, so each message triggers only one tick.
    ''' </summary>
    Private Sub TimerStatus_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles TimerStatus.Elapsed
        Try
            With oMainForm
                .lblstatus.Text = ""
                .lblstatus.Visible = False
                .lblstatus.BackColor = Color.Transparent

                If .lblstatus.Text = "" Then
                    TimerStatus.Stop()
                End If
            End With

        Catch ex As Exception
            'Log No write because it's an error writing log
        End Try
    End Sub

    ''' <summary>
    ''' Obj is ByRef, so the caller's variable is set to Nothing too. ReleaseComObject decrements
    ''' the runtime wrapper's count for COM objects, and its errors are ignored. Every call ends
    ''' with a full GC.Collect.
    ''' </summary>
    Public Sub Util_ReleaseObject(ByRef Obj As Object)
        If Obj Is Nothing Then
            Exit Sub
        End If

        Try
            If System.Runtime.InteropServices.Marshal.IsComObject(Obj) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(Obj)
            End If
        Catch ex As Exception
        End Try

        Try
            If Obj IsNot Nothing Then
                Obj = Nothing
            End If
        Catch ex As Exception
        End Try

        GC.Collect()

    End Sub

#End Region

End Module
