Partial Class frmZoneConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CtlZoneConfig1 As ctlZoneConfig
    Friend WithEvents btnPasteZoneAttributes As Button
    Friend WithEvents lblZone As Label
    Friend WithEvents lblHVAC As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblPaste1 As Label
    Friend WithEvents lblPaste2 As Label
    Friend WithEvents chkSelectAll As CheckBox
    Friend WithEvents MainMenu1 As MainMenu
    Friend WithEvents MenuItem1 As MenuItem
    Friend WithEvents mnuUndo As MenuItem
    Friend WithEvents mnuRedo As MenuItem
    Friend WithEvents btnClose As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents ctlZonePasteAttribSel As ctlZonePasteAttribSel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmZoneConfig))
        Me.CtlZoneConfig1 = New PriraRia.ctlZoneConfig()
        Me.btnPasteZoneAttributes = New System.Windows.Forms.Button()
        Me.lblZone = New System.Windows.Forms.Label()
        Me.lblHVAC = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPaste1 = New System.Windows.Forms.Label()
        Me.lblPaste2 = New System.Windows.Forms.Label()
        Me.chkSelectAll = New System.Windows.Forms.CheckBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuUndo = New System.Windows.Forms.MenuItem()
        Me.mnuRedo = New System.Windows.Forms.MenuItem()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ctlZonePasteAttribSel = New PriraRia.ctlZonePasteAttribSel()
        Me.SuspendLayout()
        '
        'CtlZoneConfig1
        '
        Me.CtlZoneConfig1.AutoScroll = True
        Me.CtlZoneConfig1.BackColor = System.Drawing.Color.White
        Me.CtlZoneConfig1.Location = New System.Drawing.Point(8, 80)
        Me.CtlZoneConfig1.Name = "CtlZoneConfig1"
        Me.CtlZoneConfig1.Size = New System.Drawing.Size(976, 456)
        Me.CtlZoneConfig1.TabIndex = 2
        '
        'btnPasteZoneAttributes
        '
        Me.btnPasteZoneAttributes.BackColor = System.Drawing.Color.White
        Me.btnPasteZoneAttributes.Location = New System.Drawing.Point(72, 8)
        Me.btnPasteZoneAttributes.Name = "btnPasteZoneAttributes"
        Me.btnPasteZoneAttributes.Size = New System.Drawing.Size(144, 40)
        Me.btnPasteZoneAttributes.TabIndex = 0
        Me.btnPasteZoneAttributes.Text = "Paste Zone Attributes to Selected Zones"
        '
        'lblZone
        '
        Me.lblZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZone.Location = New System.Drawing.Point(32, 56)
        Me.lblZone.Name = "lblZone"
        Me.lblZone.Size = New System.Drawing.Size(48, 16)
        Me.lblZone.TabIndex = 2
        Me.lblZone.Text = "Zone"
        '
        'lblHVAC
        '
        Me.lblHVAC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHVAC.Location = New System.Drawing.Point(296, 56)
        Me.lblHVAC.Name = "lblHVAC"
        Me.lblHVAC.Size = New System.Drawing.Size(48, 16)
        Me.lblHVAC.TabIndex = 3
        Me.lblHVAC.Text = "HVAC"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(528, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "DHW"
        '
        'lblPaste1
        '
        Me.lblPaste1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPaste1.Location = New System.Drawing.Point(24, 24)
        Me.lblPaste1.Name = "lblPaste1"
        Me.lblPaste1.Size = New System.Drawing.Size(48, 2)
        Me.lblPaste1.TabIndex = 5
        Me.lblPaste1.Text = "Label2"
        '
        'lblPaste2
        '
        Me.lblPaste2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPaste2.Location = New System.Drawing.Point(24, 24)
        Me.lblPaste2.Name = "lblPaste2"
        Me.lblPaste2.Size = New System.Drawing.Size(2, 32)
        Me.lblPaste2.TabIndex = 6
        Me.lblPaste2.Text = "Label3"
        '
        'chkSelectAll
        '
        Me.chkSelectAll.Location = New System.Drawing.Point(16, 56)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(16, 24)
        Me.chkSelectAll.TabIndex = 1
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUndo, Me.mnuRedo})
        Me.MenuItem1.Text = "&Edit"
        '
        'mnuUndo
        '
        Me.mnuUndo.Index = 0
        Me.mnuUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnuUndo.Text = "&Undo"
        '
        'mnuRedo
        '
        Me.mnuRedo.Index = 1
        Me.mnuRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.mnuRedo.Text = "&Redo"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnClose.Location = New System.Drawing.Point(428, 544)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(136, 32)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "&Close"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(8, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(976, 1)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Label2"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'ctlZonePasteAttribSel
        '
        Me.ctlZonePasteAttribSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlZonePasteAttribSel.Location = New System.Drawing.Point(224, 8)
        Me.ctlZonePasteAttribSel.Name = "ctlZonePasteAttribSel"
        Me.ctlZonePasteAttribSel.Size = New System.Drawing.Size(768, 40)
        Me.ctlZonePasteAttribSel.TabIndex = 10
        '
        'frmZoneConfig
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1002, 579)
        Me.ControlBox = False
        Me.Controls.Add(Me.ctlZonePasteAttribSel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chkSelectAll)
        Me.Controls.Add(Me.lblPaste2)
        Me.Controls.Add(Me.lblPaste1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblHVAC)
        Me.Controls.Add(Me.lblZone)
        Me.Controls.Add(Me.btnPasteZoneAttributes)
        Me.Controls.Add(Me.CtlZoneConfig1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "zone_config.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmZoneConfig"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure Zone Settings"
        Me.ResumeLayout(False)

    End Sub

End Class
