''' <summary>
''' Hosts the application's main MDI window. Main starts the message loop on the designer's default
''' instance, and the menu handlers open child forms inside it, arrange or close those children, and
''' disconnect oCompany. The constructor assigns the window to oMainForm before any handler can run.
''' Each child-opening handler creates a new form, makes this window its MdiParent and shows it: the
''' add and update handlers first require CheckCompanyIsConnected to return True, while the login
''' and view/delete handlers do not. Exceptions in the UDO, UDT, update and logout handlers go to
''' LogAndShowError with a label naming the action.
''' </summary>
Public Class mainForm

    Private m_ChildFormNumber As Integer

    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the My.Forms default instance, so the constructor runs for the same window that the
        ' message loop shows and oMainForm refers to it; closing this window ends Run and the
        ' program.
        Application.Run(My.Forms.mainForm)

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles ExitToolStripMenuItem.Click
        ' Closing the MDI parent also closes its child forms, and because this is the form passed
        ' to Application.Run, it ends the application.
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs)
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' MdiChildren returns an array rather than a live collection, so closing each child inside
        ' the loop does not disturb the iteration.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub mnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLogin.Click
        Dim ChildForm As New frmConnectToCompany
        ' Setting MdiParent before Show opens the form inside this window, where the Window menu's
        ' LayoutMdi calls and Close All can reach it.
        ChildForm.MdiParent = Me
        m_ChildFormNumber += 1
        ChildForm.Show()
    End Sub

    ''' <summary>
    ''' oMainForm is assigned after InitializeComponent, so code that reads it gets a window whose
    ''' controls already exist.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        oMainForm = Me
        ' The status timer raises Elapsed on this window's thread, where its label may be changed.
        TimerStatus.SynchronizingObject = Me
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub
   
    Private Sub mnLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLogOut.Click
        Try
            ' CheckCompanyStatus runs only if Disconnect returns without an exception; otherwise
            ' the exception is passed to LogAndShowError and the status check is skipped.
            oCompany.Disconnect()
            CheckCompanyStatus()
        Catch exc As Exception
            LogAndShowError("Disconnecting from Company", exc)
        End Try

    End Sub

#Region "User Defined Objects (UDO)"


    Private Sub mnUdoViewDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnUdoViewDelete.Click
        Try
            ' Opens without a connection check, unlike the Add handler below; an exception thrown
            ' while constructing or showing the form is logged instead of leaving the click
            ' handler.
            Dim ChildForm As New frmUdoViewDelete
            ChildForm.MdiParent = Me
            m_ChildFormNumber += 1
            ChildForm.Show()
        Catch exc As Exception
            LogAndShowError("mnUdoViewDelete_Click", exc)
        End Try
    End Sub

    Private Sub mnUdoAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnUdoAdd.Click
        Try
            ' A False result ends the handler before the migration form is constructed, so no
            ' child window is created or counted.
            If Not CheckCompanyIsConnected() Then Return
            Dim ChildForm As New frmUdoMigration
            ChildForm.MdiParent = Me
            m_ChildFormNumber += 1
            ChildForm.Show()
        Catch exc As Exception
            LogAndShowError("mnUdoAdd_Click", exc)
        End Try
    End Sub
#End Region

#Region "User Defined Tables (UDT)"

    Private Sub mnUdtViewDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnUdtViewDelete.Click
        Try
            ' Like the UDO view/delete handler, this opens without calling
            ' CheckCompanyIsConnected.
            Dim ChildForm As New frmUdtViewDelete
            ChildForm.MdiParent = Me
            m_ChildFormNumber += 1
            ChildForm.Show()
        Catch exc As Exception
            LogAndShowError("mnUdtViewDelete_Click", exc)
        End Try
    End Sub
    Private Sub mnUdtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnUdtAdd.Click
        Try
            If Not CheckCompanyIsConnected() Then Return
            Dim ChildForm As New frmUdtMigration
            ChildForm.MdiParent = Me
            m_ChildFormNumber += 1
            ChildForm.Show()
        Catch exc As Exception
            LogAndShowError("mnUdtAdd_Click", exc)
        End Try
    End Sub

#End Region


    Private Sub UpdateDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateDataToolStripMenuItem.Click
        Try
            ' The same guard as the UDO and UDT add handlers: the update form is created only
            ' after CheckCompanyIsConnected returns True.
            If Not CheckCompanyIsConnected() Then Return
            Dim ChildForm As New frmUdoMigrationUpdate
            ChildForm.MdiParent = Me
            m_ChildFormNumber += 1
            ChildForm.Show()
        Catch exc As Exception
            LogAndShowError("UpdateDataToolStripMenuItem_Click", exc)
        End Try
    End Sub
End Class
