Option Strict On
Option Explicit On

Partial Public Class frmStartDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents optCreateNew As System.Windows.Forms.RadioButton
    Friend WithEvents optOpenExisting As System.Windows.Forms.RadioButton
    Friend WithEvents optOpenRecent As System.Windows.Forms.RadioButton
    Friend WithEvents cboRecentFiles As System.Windows.Forms.ComboBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartDialog))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.optCreateNew = New System.Windows.Forms.RadioButton
        Me.optOpenExisting = New System.Windows.Forms.RadioButton
        Me.optOpenRecent = New System.Windows.Forms.RadioButton
        Me.cboRecentFiles = New System.Windows.Forms.ComboBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(225, 168)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(401, 168)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'optCreateNew
        '
        Me.optCreateNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.optCreateNew.Checked = True
        Me.optCreateNew.Location = New System.Drawing.Point(281, 16)
        Me.optCreateNew.Name = "optCreateNew"
        Me.optCreateNew.Size = New System.Drawing.Size(152, 24)
        Me.optCreateNew.TabIndex = 0
        Me.optCreateNew.TabStop = True
        Me.optCreateNew.Text = "&Create a New Project"
        Me.optCreateNew.UseVisualStyleBackColor = False
        '
        'optOpenExisting
        '
        Me.optOpenExisting.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.optOpenExisting.Location = New System.Drawing.Point(281, 54)
        Me.optOpenExisting.Name = "optOpenExisting"
        Me.optOpenExisting.Size = New System.Drawing.Size(160, 24)
        Me.optOpenExisting.TabIndex = 1
        Me.optOpenExisting.Text = "&Open an Existing Project"
        Me.optOpenExisting.UseVisualStyleBackColor = False
        '
        'optOpenRecent
        '
        Me.optOpenRecent.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.optOpenRecent.Location = New System.Drawing.Point(281, 92)
        Me.optOpenRecent.Name = "optOpenRecent"
        Me.optOpenRecent.Size = New System.Drawing.Size(160, 24)
        Me.optOpenRecent.TabIndex = 2
        Me.optOpenRecent.Text = "&Open a Recent Project"
        Me.optOpenRecent.UseVisualStyleBackColor = False
        '
        'cboRecentFiles
        '
        Me.cboRecentFiles.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboRecentFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecentFiles.Enabled = False
        Me.cboRecentFiles.Location = New System.Drawing.Point(61, 128)
        Me.cboRecentFiles.Name = "cboRecentFiles"
        Me.cboRecentFiles.Size = New System.Drawing.Size(600, 21)
        Me.cboRecentFiles.TabIndex = 3
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmStartDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(722, 224)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboRecentFiles)
        Me.Controls.Add(Me.optOpenRecent)
        Me.Controls.Add(Me.optOpenExisting)
        Me.Controls.Add(Me.optCreateNew)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "opening_new_projects.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStartDialog"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select a Way to Start"
        Me.ResumeLayout(False)

    End Sub

End Class
