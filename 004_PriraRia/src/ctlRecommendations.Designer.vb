Partial Class ctlRecommendations
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpFiltering As System.Windows.Forms.GroupBox
    Friend WithEvents optFilterOnlyFromReport As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAll As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAllUser As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAllNCM As System.Windows.Forms.RadioButton
    Friend WithEvents flex As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents m_ctxFlex As System.Windows.Forms.ContextMenu
    Friend WithEvents m_flexMnuItemAddUserRec As System.Windows.Forms.MenuItem
    Friend WithEvents m_flexMnuItemDelUserRec As System.Windows.Forms.MenuItem
    Friend WithEvents lblFilterCategory As System.Windows.Forms.Label
    Friend WithEvents cmbFilterCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilterRefObjectType As System.Windows.Forms.Label
    Friend WithEvents cmbFilterRefObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFilterRefObjectName As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilterRefObjectName As System.Windows.Forms.Label
    Friend WithEvents cmdClearFilters As System.Windows.Forms.Button
    Friend WithEvents cmdAddRecUser As System.Windows.Forms.Button
    Friend WithEvents cmdEditRec As System.Windows.Forms.Button
    Friend WithEvents cmdDelRecUser As System.Windows.Forms.Button
    Friend WithEvents m_flexMnuItemEditRec As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpFiltering = New System.Windows.Forms.GroupBox
        Me.cmdClearFilters = New System.Windows.Forms.Button
        Me.cmbFilterRefObjectName = New System.Windows.Forms.ComboBox
        Me.lblFilterRefObjectName = New System.Windows.Forms.Label
        Me.cmbFilterRefObjectType = New System.Windows.Forms.ComboBox
        Me.lblFilterRefObjectType = New System.Windows.Forms.Label
        Me.cmbFilterCategory = New System.Windows.Forms.ComboBox
        Me.lblFilterCategory = New System.Windows.Forms.Label
        Me.optFilterOnlyFromReport = New System.Windows.Forms.RadioButton
        Me.optFilterAll = New System.Windows.Forms.RadioButton
        Me.optFilterAllUser = New System.Windows.Forms.RadioButton
        Me.optFilterAllNCM = New System.Windows.Forms.RadioButton
        Me.flex = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.m_ctxFlex = New System.Windows.Forms.ContextMenu
        Me.m_flexMnuItemAddUserRec = New System.Windows.Forms.MenuItem
        Me.m_flexMnuItemEditRec = New System.Windows.Forms.MenuItem
        Me.m_flexMnuItemDelUserRec = New System.Windows.Forms.MenuItem
        Me.cmdAddRecUser = New System.Windows.Forms.Button
        Me.cmdEditRec = New System.Windows.Forms.Button
        Me.cmdDelRecUser = New System.Windows.Forms.Button
        Me.grpFiltering.SuspendLayout()
        CType(Me.flex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpFiltering
        '
        Me.grpFiltering.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpFiltering.Controls.Add(Me.cmdClearFilters)
        Me.grpFiltering.Controls.Add(Me.cmbFilterRefObjectName)
        Me.grpFiltering.Controls.Add(Me.lblFilterRefObjectName)
        Me.grpFiltering.Controls.Add(Me.cmbFilterRefObjectType)
        Me.grpFiltering.Controls.Add(Me.lblFilterRefObjectType)
        Me.grpFiltering.Controls.Add(Me.cmbFilterCategory)
        Me.grpFiltering.Controls.Add(Me.lblFilterCategory)
        Me.grpFiltering.Controls.Add(Me.optFilterOnlyFromReport)
        Me.grpFiltering.Controls.Add(Me.optFilterAll)
        Me.grpFiltering.Controls.Add(Me.optFilterAllUser)
        Me.grpFiltering.Controls.Add(Me.optFilterAllNCM)
        Me.grpFiltering.Location = New System.Drawing.Point(0, 0)
        Me.grpFiltering.Name = "grpFiltering"
        Me.grpFiltering.Size = New System.Drawing.Size(912, 64)
        Me.grpFiltering.TabIndex = 0
        Me.grpFiltering.TabStop = False
        Me.grpFiltering.Text = "Show Recommendations"
        '
        'cmdClearFilters
        '
        Me.cmdClearFilters.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearFilters.Location = New System.Drawing.Point(848, 16)
        Me.cmdClearFilters.Name = "cmdClearFilters"
        Me.cmdClearFilters.Size = New System.Drawing.Size(56, 40)
        Me.cmdClearFilters.TabIndex = 10
        Me.cmdClearFilters.Text = "&Clear all filters"
        Me.cmdClearFilters.UseVisualStyleBackColor = False
        '
        'cmbFilterRefObjectName
        '
        Me.cmbFilterRefObjectName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFilterRefObjectName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilterRefObjectName.ItemHeight = 13
        Me.cmbFilterRefObjectName.Location = New System.Drawing.Point(592, 40)
        Me.cmbFilterRefObjectName.Name = "cmbFilterRefObjectName"
        Me.cmbFilterRefObjectName.Size = New System.Drawing.Size(248, 21)
        Me.cmbFilterRefObjectName.TabIndex = 9
        '
        'lblFilterRefObjectName
        '
        Me.lblFilterRefObjectName.Location = New System.Drawing.Point(592, 16)
        Me.lblFilterRefObjectName.Name = "lblFilterRefObjectName"
        Me.lblFilterRefObjectName.Size = New System.Drawing.Size(152, 16)
        Me.lblFilterRefObjectName.TabIndex = 8
        Me.lblFilterRefObjectName.Text = "Filter by Referenced Object"
        '
        'cmbFilterRefObjectType
        '
        Me.cmbFilterRefObjectType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFilterRefObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilterRefObjectType.ItemHeight = 13
        Me.cmbFilterRefObjectType.Location = New System.Drawing.Point(376, 40)
        Me.cmbFilterRefObjectType.Name = "cmbFilterRefObjectType"
        Me.cmbFilterRefObjectType.Size = New System.Drawing.Size(208, 21)
        Me.cmbFilterRefObjectType.TabIndex = 7
        '
        'lblFilterRefObjectType
        '
        Me.lblFilterRefObjectType.Location = New System.Drawing.Point(376, 16)
        Me.lblFilterRefObjectType.Name = "lblFilterRefObjectType"
        Me.lblFilterRefObjectType.Size = New System.Drawing.Size(176, 16)
        Me.lblFilterRefObjectType.TabIndex = 6
        Me.lblFilterRefObjectType.Text = "Filter by Referenced Object Type"
        '
        'cmbFilterCategory
        '
        Me.cmbFilterCategory.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFilterCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilterCategory.Location = New System.Drawing.Point(192, 38)
        Me.cmbFilterCategory.Name = "cmbFilterCategory"
        Me.cmbFilterCategory.Size = New System.Drawing.Size(176, 21)
        Me.cmbFilterCategory.TabIndex = 5
        '
        'lblFilterCategory
        '
        Me.lblFilterCategory.Location = New System.Drawing.Point(192, 16)
        Me.lblFilterCategory.Name = "lblFilterCategory"
        Me.lblFilterCategory.Size = New System.Drawing.Size(96, 16)
        Me.lblFilterCategory.TabIndex = 4
        Me.lblFilterCategory.Text = "Filter by Category"
        '
        'optFilterOnlyFromReport
        '
        Me.optFilterOnlyFromReport.Location = New System.Drawing.Point(72, 40)
        Me.optFilterOnlyFromReport.Name = "optFilterOnlyFromReport"
        Me.optFilterOnlyFromReport.Size = New System.Drawing.Size(112, 16)
        Me.optFilterOnlyFromReport.TabIndex = 3
        Me.optFilterOnlyFromReport.Text = "Only from Report"
        '
        'optFilterAll
        '
        Me.optFilterAll.Location = New System.Drawing.Point(72, 16)
        Me.optFilterAll.Name = "optFilterAll"
        Me.optFilterAll.Size = New System.Drawing.Size(40, 16)
        Me.optFilterAll.TabIndex = 2
        Me.optFilterAll.Text = "All"
        '
        'optFilterAllUser
        '
        Me.optFilterAllUser.Location = New System.Drawing.Point(8, 40)
        Me.optFilterAllUser.Name = "optFilterAllUser"
        Me.optFilterAllUser.Size = New System.Drawing.Size(64, 16)
        Me.optFilterAllUser.TabIndex = 1
        Me.optFilterAllUser.Text = "All User"
        '
        'optFilterAllNCM
        '
        Me.optFilterAllNCM.Location = New System.Drawing.Point(8, 16)
        Me.optFilterAllNCM.Name = "optFilterAllNCM"
        Me.optFilterAllNCM.Size = New System.Drawing.Size(64, 16)
        Me.optFilterAllNCM.TabIndex = 0
        Me.optFilterAllNCM.Text = "All NCM"
        '
        'flex
        '
        Me.flex.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flex.Location = New System.Drawing.Point(0, 64)
        Me.flex.Name = "flex"
        Me.flex.Rows.DefaultSize = 17
        Me.flex.Size = New System.Drawing.Size(912, 272)
        Me.flex.TabIndex = 1
        '
        'm_ctxFlex
        '
        Me.m_ctxFlex.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.m_flexMnuItemAddUserRec, Me.m_flexMnuItemEditRec, Me.m_flexMnuItemDelUserRec})
        '
        'm_flexMnuItemAddUserRec
        '
        Me.m_flexMnuItemAddUserRec.Index = 0
        Me.m_flexMnuItemAddUserRec.Text = "&Add user recommendation"
        '
        'm_flexMnuItemEditRec
        '
        Me.m_flexMnuItemEditRec.Index = 1
        Me.m_flexMnuItemEditRec.Text = "&Edit recommendation"
        '
        'm_flexMnuItemDelUserRec
        '
        Me.m_flexMnuItemDelUserRec.Index = 2
        Me.m_flexMnuItemDelUserRec.Text = "&Delete user recommendation"
        '
        'cmdAddRecUser
        '
        Me.cmdAddRecUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddRecUser.Location = New System.Drawing.Point(0, 344)
        Me.cmdAddRecUser.Name = "cmdAddRecUser"
        Me.cmdAddRecUser.Size = New System.Drawing.Size(248, 32)
        Me.cmdAddRecUser.TabIndex = 2
        Me.cmdAddRecUser.Text = "&Add user recommendation"
        Me.cmdAddRecUser.UseVisualStyleBackColor = False
        '
        'cmdEditRec
        '
        Me.cmdEditRec.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditRec.Location = New System.Drawing.Point(304, 344)
        Me.cmdEditRec.Name = "cmdEditRec"
        Me.cmdEditRec.Size = New System.Drawing.Size(264, 32)
        Me.cmdEditRec.TabIndex = 3
        Me.cmdEditRec.Text = "&Edit recommendation"
        Me.cmdEditRec.UseVisualStyleBackColor = False
        '
        'cmdDelRecUser
        '
        Me.cmdDelRecUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelRecUser.Location = New System.Drawing.Point(624, 344)
        Me.cmdDelRecUser.Name = "cmdDelRecUser"
        Me.cmdDelRecUser.Size = New System.Drawing.Size(288, 32)
        Me.cmdDelRecUser.TabIndex = 4
        Me.cmdDelRecUser.Text = "&Delete user recommendation"
        Me.cmdDelRecUser.UseVisualStyleBackColor = False
        '
        'ctlRecommendations
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.cmdDelRecUser)
        Me.Controls.Add(Me.cmdEditRec)
        Me.Controls.Add(Me.cmdAddRecUser)
        Me.Controls.Add(Me.flex)
        Me.Controls.Add(Me.grpFiltering)
        Me.Name = "ctlRecommendations"
        Me.Size = New System.Drawing.Size(912, 376)
        Me.grpFiltering.ResumeLayout(False)
        CType(Me.flex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
