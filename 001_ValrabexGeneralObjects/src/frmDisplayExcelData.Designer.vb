<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplayExcelData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dataGV = New System.Windows.Forms.DataGridView()
        CType(Me.dataGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dataGV
        '
        Me.dataGV.AllowUserToAddRows = False
        Me.dataGV.AllowUserToDeleteRows = False
        Me.dataGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dataGV.Location = New System.Drawing.Point(0, 0)
        Me.dataGV.Name = "dataGV"
        Me.dataGV.ReadOnly = True
        Me.dataGV.Size = New System.Drawing.Size(479, 347)
        Me.dataGV.TabIndex = 0
        '
        'frmDisplayExcelData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 347)
        Me.Controls.Add(Me.dataGV)
        Me.Name = "frmDisplayExcelData"
        Me.Text = "Excel data"
        CType(Me.dataGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dataGV As System.Windows.Forms.DataGridView
End Class
