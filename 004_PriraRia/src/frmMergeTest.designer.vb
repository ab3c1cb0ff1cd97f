<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents flexAfter As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdZonesMergedCheckRepair As System.Windows.Forms.Button
    Friend WithEvents flexBefore As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnButton1 As System.Windows.Forms.Button
    Friend WithEvents flex As C1.Win.C1FlexGrid.C1FlexGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.flexAfter = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cmdZonesMergedCheckRepair = New System.Windows.Forms.Button
        Me.flexBefore = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnButton1 = New System.Windows.Forms.Button
        Me.flex = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnOK = New System.Windows.Forms.Button
        Me.tab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.flexAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.flex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(112, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'tab
        '
        Me.tab.Controls.Add(Me.TabPage1)
        Me.tab.Controls.Add(Me.TabPage2)
        Me.tab.Location = New System.Drawing.Point(8, 40)
        Me.tab.Name = "tab"
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(880, 496)
        Me.tab.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.flexAfter)
        Me.TabPage1.Controls.Add(Me.cmdZonesMergedCheckRepair)
        Me.TabPage1.Controls.Add(Me.flexBefore)
        Me.TabPage1.Controls.Add(Me.txtLog)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(872, 470)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage"
        '
        'flexAfter
        '
        Me.flexAfter.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexAfter.Location = New System.Drawing.Point(8, 344)
        Me.flexAfter.Name = "flexAfter"
        Me.flexAfter.Rows.DefaultSize = 17
        Me.flexAfter.Size = New System.Drawing.Size(856, 120)
        Me.flexAfter.TabIndex = 17
        '
        'cmdZonesMergedCheckRepair
        '
        Me.cmdZonesMergedCheckRepair.Location = New System.Drawing.Point(8, 128)
        Me.cmdZonesMergedCheckRepair.Name = "cmdZonesMergedCheckRepair"
        Me.cmdZonesMergedCheckRepair.Size = New System.Drawing.Size(856, 24)
        Me.cmdZonesMergedCheckRepair.TabIndex = 18
        Me.cmdZonesMergedCheckRepair.Text = "Check & Repair Merged Zones"
        '
        'flexBefore
        '
        Me.flexBefore.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexBefore.Location = New System.Drawing.Point(8, 8)
        Me.flexBefore.Name = "flexBefore"
        Me.flexBefore.Rows.DefaultSize = 17
        Me.flexBefore.Size = New System.Drawing.Size(856, 112)
        Me.flexBefore.TabIndex = 15
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(8, 160)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(856, 176)
        Me.txtLog.TabIndex = 16
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnButton1)
        Me.TabPage2.Controls.Add(Me.flex)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(872, 470)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.Visible = False
        '
        'btnButton1
        '
        Me.btnButton1.Location = New System.Drawing.Point(8, 8)
        Me.btnButton1.Name = "btnButton1"
        Me.btnButton1.Size = New System.Drawing.Size(856, 24)
        Me.btnButton1.TabIndex = 1
        Me.btnButton1.Text = "Button1"
        '
        'flex
        '
        Me.flex.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flex.Location = New System.Drawing.Point(8, 40)
        Me.flex.Name = "flex"
        Me.flex.Rows.DefaultSize = 17
        Me.flex.Size = New System.Drawing.Size(856, 424)
        Me.flex.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(8, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'frmMergeTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 541)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmMergeTest"
        Me.Text = "frmMergeTest"
        Me.tab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.flexAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexBefore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.flex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
